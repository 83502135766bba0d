/*
 * Declares a contract that returns an implementer's cookies, keyed by string.
 */
using System.Collections.Generic;

namespace _3DExperience
{
    public interface ICookieHelper
    {
        Dictionary<string, System.Net.Cookie> getAllCookies();
    }
}
