/*
 * Exposes to COM a class holding one constant identifier string.
 */
using System.Runtime.InteropServices;

namespace _3DExperience
{
    [ComVisible(true)]
    public class GlobalVar
    {
        public const string GUID_OF_CLASS = "F7C73EEB-EFEE-4159-AFAB-0DD6222B39C9";
    }
}
