/*
 * Declares an empty sealed class with no fields or members here.
 */
namespace pdftron.PDF
{
    public sealed class OCRModule
    {
    }
}
