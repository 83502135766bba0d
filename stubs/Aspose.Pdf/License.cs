// Stand-in for Aspose.Pdf's licence class: no licence ships and none is made, so every licence is refused.
using System;
using System.IO;

namespace Aspose.Pdf
{
    public class License
    {
        public void SetLicense(Stream stream)
        {
            throw new InvalidOperationException("Aspose.Pdf licence refused: this stand-in accepts no licence.");
        }
    }
}
