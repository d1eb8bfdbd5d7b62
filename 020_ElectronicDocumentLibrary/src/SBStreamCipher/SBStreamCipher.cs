/*
 * Direction and block mode choices for a stream cipher, either ECB or CBC.
 */
using SBUtils;
using SBSymmetricCrypto;

using SBStreamCipher;

namespace SBStreamCipher
{
    public enum TSBStreamCipherDirection
    {
        scdEncrypt,
        scdDecrypt
    }

    public enum TSBStreamCipherMode
    {
        scmECB,
        scmCBC
    }
}
