// Stand-in for Aspose.Cells's licence class: no licence ships and none is made, so every licence is refused.
using System;
using System.IO;

namespace Aspose.Cells
{
    public class License
    {
        public void SetLicense(Stream stream)
        {
            throw new InvalidOperationException("Aspose.Cells licence refused: this stand-in accepts no licence.");
        }
    }
}
