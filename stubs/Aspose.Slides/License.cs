// Stand-in for Aspose.Slides's licence class: no licence ships and none is made, so every licence is refused.
using System;
using System.IO;

namespace Aspose.Slides
{
    public class License
    {
        public void SetLicense(Stream stream)
        {
            throw new InvalidOperationException("Aspose.Slides licence refused: this stand-in accepts no licence.");
        }
    }
}
