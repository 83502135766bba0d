// Stand-in for IXControls.IXPaths of the maker's shared library: the suite's folders under the user's application data.
using System;
using System.IO;

namespace IXControls
{
    public static class IXPaths
    {
        /// <summary>The suite's folder under the user's application data.</summary>
        public static string GetApplicationDataFolder()
        {
            return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "IX");
        }

        /// <summary>The folder that holds the Excel templates, under the application data folder.</summary>
        public static string GetTemplatesFolder()
        {
            return Path.Combine(GetApplicationDataFolder(), "Templates");
        }
    }
}
