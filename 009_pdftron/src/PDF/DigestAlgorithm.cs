/*
 * Declares a sealed class whose nested enum names digest hash algorithms, plus a final value for
 * an unrecognized one.
 */
using System;

using pdftron;
using pdftron.Common;

namespace pdftron.PDF
{
    public sealed class DigestAlgorithm
    {
        public enum Type
        {
            e_sha1,
            e_sha256,
            e_sha384,
            e_sha512,
            e_ripemd160,
            e_unknown_digest_algorithm
        }
    }
}
