using System.Drawing.Imaging;
using pdftron.Common;
using pdftron.SDF;

namespace pdftron.PDF
{
}
