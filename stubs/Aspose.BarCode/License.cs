// Stand-in for Aspose.BarCode's licence class: no licence ships and none is made, so every licence is refused.
using System;
using System.IO;

namespace Aspose.BarCode
{
    public class License
    {
        public void SetLicense(Stream stream)
        {
            throw new InvalidOperationException("Aspose.BarCode licence refused: this stand-in accepts no licence.");
        }
    }
}
