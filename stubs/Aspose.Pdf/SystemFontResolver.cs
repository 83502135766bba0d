// Part of the Aspose.Pdf stand-in: finds the fonts that PDFsharp 6.2.4 draws with among the machine's font files.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using PdfSharp.Fonts;

namespace Aspose.Pdf
{
    /// <summary>
    /// Resolves a family name to a TrueType file of the machine (Debian's DejaVu fonts here). The
    /// PDF core fonts map to DejaVu faces; other names are looked up by file name; anything not
    /// found falls back to DejaVu Sans.
    /// </summary>
    internal class SystemFontResolver : IFontResolver
    {
        static readonly object Lock = new object();

        static readonly Dictionary<string, string> CoreFonts = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "courier", "DejaVuSansMono" },
            { "times roman", "DejaVuSerif" },
            { "timesroman", "DejaVuSerif" },
            { "times new roman", "DejaVuSerif" },
            { "helvetica", "DejaVuSans" },
            { "arial", "DejaVuSans" }
        };

        Dictionary<string, string> _files;

        /// <summary>
        /// Installs the resolver unless another part of the process has set one already.
        /// </summary>
        internal static void Register()
        {
            lock (Lock)
            {
                if (GlobalFontSettings.FontResolver == null)
                    GlobalFontSettings.FontResolver = new SystemFontResolver();
            }
        }

        Dictionary<string, string> Files
        {
            get
            {
                if (_files == null)
                {
                    var dirs = new[] { Environment.GetFolderPath(Environment.SpecialFolder.Fonts), "/usr/share/fonts", "/usr/local/share/fonts" };
                    _files = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                    foreach (var dir in dirs.Where(d => !string.IsNullOrEmpty(d) && Directory.Exists(d)))
                        foreach (var file in Directory.GetFiles(dir, "*.ttf", SearchOption.AllDirectories))
                            if (!_files.ContainsKey(Path.GetFileNameWithoutExtension(file)))
                                _files.Add(Path.GetFileNameWithoutExtension(file), file);
                }
                return _files;
            }
        }

        public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic)
        {
            string face;
            if (!CoreFonts.TryGetValue(familyName.Trim(), out face))
                face = familyName.Replace(" ", "");
            if (!Files.ContainsKey(face))
                face = "DejaVuSans";

            var slant = face.StartsWith("DejaVuSerif") ? "Italic" : "Oblique";
            var styled = face + (bold || italic ? "-" : "") + (bold ? "Bold" : "") + (italic ? slant : "");
            if (Files.ContainsKey(styled))
                return new FontResolverInfo(styled);
            return new FontResolverInfo(face, bold, italic);
        }

        public byte[] GetFont(string faceName)
        {
            string file;
            if (!Files.TryGetValue(faceName, out file))
                throw new FileNotFoundException("No font file for " + faceName + ".");
            return File.ReadAllBytes(file);
        }
    }
}
