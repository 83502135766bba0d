/*
 * Shows a properties editor page in a browser that fills the form, and listens to the messages
 * MyCefHelper relays from it. The constructor attaches a relay handler that forwards each message
 * to SPdscef and detaches it when the form closes. It then creates the browser with no callback
 * handler. SPdscef ignores the init, data and OK operation messages, and answers onClose by ending
 * the dialog with Cancel.
 */
using System;
using System.Windows.Forms;
using System.Diagnostics;
using SolidWorks.Interop.swcefcomwrapper;
using CefHelper;

namespace MySessionController3Dx
{
    public class ShowPropertiesForm : Form
    {
        const string _DSCEF = "dscef";
        SPdscef _spdscef;
        string _modifiedAttributes;
        public string ModifiedAttributes { get { return _modifiedAttributes; } }
        string _spaceURL;
        /// <summary>
        /// Returns the phid given to the constructor.
        /// </summary>
        public string selectedPHID { get { return _phid; } }
        string _phid;
        private System.ComponentModel.IContainer components;
        private Panel pCef;

        public ShowPropertiesForm(string spaceURL, string phid, string tenant)
        {
            _phid = phid;
            _spaceURL = spaceURL;

            // Must run before pCef.Handle is read below.
            InitializeComponent();

            var path = $"{_spaceURL}/webapps/EditPropWintop/EditPropWintop.html?addinmode=catiav5&readonly=false&tenant={tenant}";

            _spdscef = new SPdscef(this);

            var cefHelper = MyCefHelper.GetInstance();
            EventHandler<string> relayMessage = (sender, e) => _spdscef.sendString(e);
            cefHelper.RelayMessage += relayMessage;
            // Removing the same delegate instance on FormClosed stops the shared helper from
            // calling SPdscef after the form has closed.
            FormClosed += (sender, e) => cefHelper.RelayMessage -= relayMessage;
            cefHelper.InitBrowser(path, _DSCEF, null, pCef.Handle.ToInt64());
        }

        public void bCancel()
        {
            DialogResult = DialogResult.Cancel;
        }

        /// <summary>
        /// ModifiedAttributes is set only here, before DialogResult closes the dialog.
        /// </summary>
        public void bOK(string modifiedAttributes)
        {
            _modifiedAttributes = modifiedAttributes;
            DialogResult = DialogResult.OK;
        }

        protected override void Dispose(bool disposing)
        {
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
            this.pCef.BackColor = System.Drawing.SystemColors.Control;
            this.pCef.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pCef.Location = new System.Drawing.Point(0, 0);
            this.pCef.Margin = new System.Windows.Forms.Padding(0);
            this.pCef.Name = "pCef";
            this.pCef.Size = new System.Drawing.Size(474, 645);
            this.pCef.TabIndex = 3;
            // 
            // ShowPropertiesForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(474, 645);
            this.Controls.Add(this.pCef);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ShowPropertiesForm";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.Text = "Properties";
            this.ResumeLayout(false);
        }
    }

    class SPdscef
    {
        ShowPropertiesForm _parentForm;
        public SPdscef(ShowPropertiesForm frm)
        {
            _parentForm = frm;
        }

        public void sendString(string arg)
        {
            Trace.WriteLine("[WEB->C# from Properties] " + arg);
            // Init, data-loaded, getData and onOk messages are consumed without any action.
            if (arg.StartsWith(@"{""operation"":""readyForInit"",""operationVersion"":""1.0""") || arg.Equals("DataLoaded"))
            {
                return;
            }
            if (arg.StartsWith(@"{""operation"":""getData"",""operationVersion"":""1.0"",""attributes"":[") && arg.EndsWith("]}"))
            {
                return;
            }
            if (arg.StartsWith(@"{""operation"":""onOk"",""operationVersion"":""1.0"",""attributes"":[") && arg.EndsWith("]}"))
            {
                return;
            }
            // onClose cancels the dialog on the form's UI thread; BeginInvoke needs the form's
            // window handle to exist.
            if (arg.StartsWith(@"{""operation"":""onClose"",""operationVersion"""))
            {
                _parentForm.BeginInvoke(new Action(() => _parentForm.bCancel()));
                return;
            }
        }
    }
}
