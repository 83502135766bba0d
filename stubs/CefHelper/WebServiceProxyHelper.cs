// Stand-in for the CAD program's proxy helper: there is no proxy on this machine, so it knows no proxy user or
// password and prompts no one.
namespace CefHelper
{
    public static class WebServiceProxyHelper
    {
        public static bool s_HasProxy;

        public static void Reset(string url)
        {
            s_HasProxy = false;
        }

        public static string GetProxyUsername(string url)
        {
            return string.Empty;
        }

        public static string GetProxyPassword(string url)
        {
            return string.Empty;
        }

        public static void PromptForWindowsCredentials(string url, out string username, out string password)
        {
            username = string.Empty;
            password = string.Empty;
        }
    }
}
