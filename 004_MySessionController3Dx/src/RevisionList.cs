/*
 * Modal revision picker. The form hosts a browser in panel pCef that loads a lifecycle web page,
 * with widget options packed into its query string. It talks to the page through messages relayed
 * by MyCefHelper. GetData hands each message to RLdscef, which seeds the page with the space URL
 * and starting object once loading is reported. RLdscef also remembers the first object id chosen
 * with OK, and on ClosePanel ends the dialog through bOK or bCancel. Callers read selectedRevision
 * after an OK result.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Json;
using System.Text;
using System.Windows.Forms;
using System.Diagnostics;
using System.IO;
using SolidWorks.Interop.swcefcomwrapper;
using CefHelper;
using MySessionController3Dx.rlBrowserHandler;

namespace MySessionController3Dx
{
    /// <summary>
    /// Only objectIds is mapped; the "action" member and any other member in the JSON are ignored
    /// by the serializer.
    /// </summary>
    [DataContract]
    class JsRevisionMenuClickOK
    {
        [DataMember(Name = "objectIds", IsRequired = false)]
        public List<string> objectIds { get; set; }
    }

    public partial class RevisionList : Form
    {
        const string _DSCEF = "dscef";
        /// <summary>
        /// Created at the end of the constructor, after the browser exists; GetData forwards every
        /// relayed message to it.
        /// </summary>
        RLdscef _rldscef;

        string _selectedRevision;
        public string selectedRevision { get { return _selectedRevision; }}
        string _spaceURL;
        public string spaceURL { get { return _spaceURL; } }
        SWCEFComBrowser _swcefRevisionListBrowser;

        private System.ComponentModel.IContainer components;
        private Panel pCef;

        public RevisionList(string spaceURL, string phid, string name, string rev, string tenant)
        {
            // Must run first: pCef has to exist before its handle is used as the browser's parent.
            InitializeComponent();

            _spaceURL = spaceURL;
            // Every option below is appended with '?' as separator, the same way enoviatenant
            // follows the page address here.
            var url = $"{spaceURL}/webapps/ENOBaseLifeCycleWintop/ENOBaseLifeCycleWintop.html?enoviatenant={tenant}?widgetoption_NoGlobalStorage=true";
            var widget = $"?widget=DS/LifecycleWebInWinSelectorWidget/LifecycleWebInWinSelectorWidget".Replace(@"/", @"#47;");
            var serverUrl = $"?serverurl={spaceURL}".Replace(@"/", @"#47;");
            var widgetOptions = "?widgetoption_OnOkFireCommand=OK" + "?widgetoption_OnCancelFireCommand=Cancel" +
                "?widgetoption_ActiveObjectSelectable=false" + "?widgetoption_SelectAnyRevison=true" +
                "?widgetoption_Multiselect=false" + "?widgetoption_client_app_domain=SOLIDWORKSInspection" +
                "?widgetoption_client_app_name=ENOUINC_AP";
            var fullUrl = url + widget + serverUrl + widgetOptions;

            Trace.WriteLine($"[RevisionList] load url at init={url}");
            cefHelper = CefHelper.MyCefHelper.GetInstance();

            var rlBrowserHandler = new RLBrowserHandler(this);
            // Attached before the browser is created, so messages from the page already reach
            // GetData.
            cefHelper.RelayMessage += GetData;
            _swcefRevisionListBrowser = cefHelper.InitBrowser(fullUrl, _DSCEF, rlBrowserHandler, pCef.Handle.ToInt64());
            // The browser starts at the panel's current size; OnResize keeps the two matched
            // afterwards.
            _swcefRevisionListBrowser.ResizeBrowser(pCef.Width, pCef.Height);

            var objInfo = new Tuple<string, string, string>(phid, name, rev);

            // The (phid, name, rev) triple is what RLdscef sends to the page through addItem.
            _rldscef = new RLdscef(_swcefRevisionListBrowser, this, objInfo);
        }

        public void GetData(Object sender, string e)
        {
            _rldscef.sendString(e);
        }

        /// <summary>
        /// The panel and browser are sized to the form size minus 40 wide and minus 63 high, e.g.
        /// 600×500 gives 560×437. The null check covers resizes raised before the browser exists,
        /// such as when InitializeComponent sets ClientSize.
        /// </summary>
        protected override void OnResize(EventArgs e)
        {
            if (_swcefRevisionListBrowser != null)
            {
                int nWidth = this.Width - 40;
                int nHeight = this.Height - 40 - 23;
                pCef.Invalidate();
                pCef.Size = new Size(nWidth, nHeight);
                _swcefRevisionListBrowser.ResizeBrowser(nWidth, nHeight);
            }
        }

        public void bCancel()
        {
            // Setting DialogResult on a form shown with ShowDialog closes it.
            DialogResult = DialogResult.Cancel;
        }

        public void bOK(string phid)
        {
            // The id is stored before DialogResult closes the dialog, so the caller can read it
            // afterwards.
            _selectedRevision = phid;
            DialogResult = DialogResult.OK;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && cefHelper != null)
            {
                // Detaches GetData so the shared helper no longer calls into this disposed form.
                cefHelper.RelayMessage -= GetData;
            }
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.pCef = new System.Windows.Forms.Panel();
            this.SuspendLayout();
            // 
            // pCef
            // 
            this.pCef.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.pCef.Location = new System.Drawing.Point(12, 12);
            this.pCef.Name = "pCef";
            this.pCef.Size = new System.Drawing.Size(552, 442);
            this.pCef.TabIndex = 2;
            // 
            // RevisionList
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.ClientSize = new System.Drawing.Size(576, 466);
            this.Controls.Add(this.pCef);
            this.Name = "RevisionList";
            this.Text = "RevisionList";
            this.ResumeLayout(false);
        }
    }

    /// <summary>
    /// Interprets the text messages the revision page sends, drives the page through ExecuteJS, and
    /// closes the owning form.
    /// </summary>
    class RLdscef
    {
        private Tuple<string, string, string> _obj;

        public RLdscef(SWCEFComBrowser swcefBrowser, RevisionList frm, Tuple<string,string,string> obj)
        {
            _swcefbrowser = swcefBrowser;
            _parentForm = frm;
            _spaceURL = frm.spaceURL;
            _obj = obj;
        }

        /// <summary>
        /// Only arg1 decides what happens; arg2 is only written to the trace. Messages matching no
        /// pattern are ignored.
        /// </summary>
        public void sendString(string arg1, string arg2 = null)
        {
            Trace.WriteLine("[WEB->C#] arg1=" + arg1 + " arg2=" + arg2);

            if (arg1.Equals("notifText=pageLoaded"))
            {
                string script1 = @"InitMap('" + JsString(_spaceURL) + @"');";
                Trace.WriteLine("[RevisionList] script1=" + script1);
                string script2 = @"addItem('" + JsString(_obj.Item1) + "', 'component " + JsString(_obj.Item2) + " " + JsString(_obj.Item3) + @"');";
                Trace.WriteLine("[RevisionList] script2=" + script2);
                _swcefbrowser.ExecuteJS(script1 + script2);
                return;
            }

            // An OK click must start with this prefix and end with "]}". Its JSON after
            // "onCtxMenuClick=" is deserialized, and the first id is kept; an empty list keeps any
            // earlier selection.
            if (arg1.StartsWith(@"onCtxMenuClick={""action"":""OK"",""objectIds"":["))
            {
                if (arg1.EndsWith(@"]}"))
                {
                    var jsonRevisionMenuClickOK = arg1.Substring(@"onCtxMenuClick=".Length);
                    var data = (JsRevisionMenuClickOK)new DataContractJsonSerializer(typeof(JsRevisionMenuClickOK)).ReadObject(new MemoryStream(Encoding.UTF8.GetBytes(jsonRevisionMenuClickOK)));
                    if (data.objectIds.Count > 0)
                        _selectedphid = data.objectIds[0];
                    Trace.WriteLine("Selected=" + _selectedphid);
                }
                return;
            }

            // A Cancel click is only consumed here; whether the dialog ends with OK or Cancel is
            // decided when ClosePanel arrives.
            if (arg1.StartsWith(@"onCtxMenuClick={""action"":""Cancel"",""objectIds"":["))
            {
                if (arg1.EndsWith(@"]}"))
                {
                    return;
                }
            }

            if (arg1.Equals("ClosePanel=ClosePanel"))
            {
                // With no id recorded, the dialog is cancelled; otherwise it ends with OK and that
                // id.
                if (_selectedphid == null)
                {
                    // BeginInvoke needs a window handle and runs the call on the form's UI thread;
                    // without a handle the method is called directly.
                    if(_parentForm.IsHandleCreated)
                    {
                        _parentForm.BeginInvoke(new Action(() => _parentForm.bCancel()));
                    }
                    else
                    {
                        _parentForm.bCancel();
                    }
                }
                else
                {
                    if (_parentForm.IsHandleCreated)
                    {
                        _parentForm.BeginInvoke(new Action(() => _parentForm.bOK(_selectedphid)));
                    }
                    else
                    {
                        _parentForm.bOK(_selectedphid);
                    }
                }
                return;
            }
        }

        private static string JsString(string s)
        {
            if (s == null)
                return string.Empty;
            var sb = new StringBuilder(s.Length);
            foreach (char c in s)
            {
                if (c == '\\' || c == '\'' || c == '"' || c < 0x20 || c == '<' || c == '>' || c == '\u2028' || c == '\u2029')
                    sb.AppendFormat("\\u{0:x4}", (int)c);
                else
                    sb.Append(c);
            }
            return sb.ToString();
        }

        private RevisionList _parentForm;
        private SWCEFComBrowser _swcefbrowser;
        /// <summary>
        /// Null until an OK click supplies an id; ClosePanel uses it to choose between bOK and
        /// bCancel.
        /// </summary>
        private string _selectedphid;
        string _spaceURL;
    }
}
