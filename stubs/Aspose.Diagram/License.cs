// Stand-in for Aspose.Diagram's licence class: no licence ships and none is made, so every licence is refused.
using System;
using System.IO;

namespace Aspose.Diagram
{
    public class License
    {
        public void SetLicense(Stream stream)
        {
            throw new InvalidOperationException("Aspose.Diagram licence refused: this stand-in accepts no licence.");
        }
    }
}
