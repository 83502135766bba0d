// Stand-in for Aspose.Words's licence class: no licence ships and none is made, so every licence is refused.
using System;
using System.IO;

namespace Aspose.Words
{
    public class License
    {
        public void SetLicense(Stream stream)
        {
            throw new InvalidOperationException("Aspose.Words licence refused: this stand-in accepts no licence.");
        }
    }
}
