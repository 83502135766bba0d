using pdftron.SDF;

namespace pdftron.PDF
{
}
