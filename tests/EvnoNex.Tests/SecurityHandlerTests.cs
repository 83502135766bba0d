/*
 * Checks that cloning a standard security handler gives a separate object whose modified flag can
 * be set while the original's flag stays unset.
 */
using pdftron.SDF;
using Xunit;

namespace EvnoNex.Tests
{
    /// <summary>The PDF library's standard security handler.</summary>
    public class SecurityHandlerTests
    {
        [Fact]
        public void Clone_IsACopy_ThatChangesWithoutTheOriginal()
        {
            var handler = new StdSecurityHandler();
            SecurityHandler clone = handler.Clone();

            clone.SetModified();

            Assert.NotSame(handler, clone);
            Assert.True(clone.IsModified());
            Assert.False(handler.IsModified());
        }
    }
}
