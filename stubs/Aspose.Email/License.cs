// Stand-in for Aspose.Email's licence class: no licence ships and none is made, so every licence is refused.
using System;
using System.IO;

namespace Aspose.Email
{
    public class License
    {
        public void SetLicense(Stream stream)
        {
            throw new InvalidOperationException("Aspose.Email licence refused: this stand-in accepts no licence.");
        }
    }
}
