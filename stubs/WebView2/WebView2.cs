// Stand-in for the WebView2 WinForms control: a plain control that renders nothing. Setting Source navigates:
// the core fetches each hop over HTTP, and the result is raised on the control's thread.
using Microsoft.Web.WebView2.Core;
using System;
using System.ComponentModel;
using System.Drawing;
using System.Net.Http;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace Microsoft.Web.WebView2.WinForms
{
    public class CoreWebView2CreationProperties
    {
    }

    public class WebView2 : Control, ISupportInitialize
    {
        private Uri m_Source;

        public bool AllowExternalDrop { get; set; }
        public CoreWebView2CreationProperties CreationProperties { get; set; }
        public Color DefaultBackgroundColor { get; set; }
        public double ZoomFactor { get; set; } = 1;
        public CoreWebView2 CoreWebView2 { get; private set; }

        public event EventHandler<CoreWebView2NavigationCompletedEventArgs> NavigationCompleted;

        public void BeginInit() { }

        public void EndInit() { }

        public Task EnsureCoreWebView2Async(CoreWebView2Environment environment = null)
        {
            // Completes at once with a core made here, whereas WebView2 starts a browser process
            // and finishes asynchronously; the environment of any later call is ignored.
            if (CoreWebView2 == null)
                CoreWebView2 = new CoreWebView2(environment?.UserDataFolder);
            return Task.CompletedTask;
        }

        public Uri Source
        {
            get { return m_Source; }
            set
            {
                m_Source = value;
                EnsureCoreWebView2Async();
                Task.Run(() => Navigate(value));
            }
        }

        /// <summary>
        /// Follows redirects, one NavigationStarting per hop; a host that cannot be reached ends the
        /// navigation unsuccessful.
        /// </summary>
        private async Task Navigate(Uri uri)
        {
            bool success = false;
            try
            {
                for (int hop = 0; hop < 20; hop++)
                {
                    string hopUri = uri.AbsoluteUri;
                    OnControlThread(() => CoreWebView2.OnNavigationStarting(hopUri));
                    using (HttpResponseMessage answer = await CoreWebView2.FetchAsync(uri).ConfigureAwait(false))
                    {
                        if ((int)answer.StatusCode / 100 != 3 || answer.Headers.Location == null)
                        {
                            success = answer.IsSuccessStatusCode;
                            break;
                        }
                        uri = new Uri(uri, answer.Headers.Location);
                    }
                }
            }
            catch (Exception ex) when (ex is HttpRequestException || ex is TaskCanceledException)
            {
            }
            OnControlThread(() =>
            {
                m_Source = uri;
                NavigationCompleted?.Invoke(this, new CoreWebView2NavigationCompletedEventArgs(success));
            });
        }

        private void OnControlThread(Action action)
        {
            if (IsHandleCreated)
                BeginInvoke(action);
            else
                action();
        }
    }
}
