// Stand-in for the wrapper's embedded browser: it renders nothing; it records the addresses it is sent to and the
// scripts it runs, tells its handler of each main-frame request, and passes on what the page sends to its bound object.
using System;
using System.Collections.Generic;

namespace SolidWorks.Interop.swcefcomwrapper
{
    public class SWCEFComBrowser
    {
        /// <summary>Every browser made in this process, oldest first.</summary>
        public static readonly List<SWCEFComBrowser> Browsers = new List<SWCEFComBrowser>();

        readonly ISWCEFComBrowserHandler _handler;
        string _url;

        public SWCEFComBrowser(string url, string boundObjectName, ISWCEFComBrowserHandler handler, long parentHandle)
        {
            _handler = handler;
            lock (Browsers)
                Browsers.Add(this);
            _handler?.BrowserCreatedNotify();
            URL = url;
        }

        public List<string> Urls { get; } = new List<string>();
        public List<string> Scripts { get; } = new List<string>();

        /// <summary>What the page sends through its bound object: boundObjectName.sendString(message).</summary>
        public event EventHandler<string> BoundObjectMessage;

        public string URL
        {
            get { return _url; }
            set
            {
                string url = value, type = "MainFrame";
                _url = url;
                Urls.Add(url);
                _handler?.BeforeResourceLoadNotify(ref url, ref type);
            }
        }

        /// <summary>Nothing is drawn, so there is nothing to lay out.</summary>
        public void ResizeBrowser(double width, double height)
        {
        }

        public void ExecuteJS(string script)
        {
            Scripts.Add(script);
        }

        /// <summary>The page calls the bound object.</summary>
        public void SendString(string message)
        {
            BoundObjectMessage?.Invoke(this, message);
        }
    }
}
