using pdftron.SDF;
using pdftron.Common;

namespace pdftron.PDF
{
}
