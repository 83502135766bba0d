/*
 * Names digest algorithms by fixed codes 0 to 4, with 5 meaning an unknown algorithm.
 */
using System;
using System.Runtime.CompilerServices;

namespace pdftron
{
namespace Crypto
{
public sealed class DigestAlgorithm
{
	public enum Type
	{
    e_sha1 = 0,
    e_sha256 = 1,
    e_sha384 = 2,
    e_sha512 = 3,
    e_ripemd160 = 4,
    e_unknown_digest_algorithm = 5,
	}
}
}
}
