/*
 * Static helpers and RSA key-format constants for the built-in PKI provider; the private
 * constructor prevents instances.
 */
namespace SBCryptoProvBuiltInPKI {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
public sealed class __Global {
    private __Global () {
    }

    /// <summary>
    /// Drops leading zero bytes but never returns an empty array. For example, {0,0,5,7} gives
    /// {5,7}, while an empty or all-zero input gives the single byte {0}.
    /// </summary>
    internal static byte[] TrimParam (byte[] Par) {
        int start = 0;
        int parLength;
        while (true) {
            parLength = Par != null ? ((System.Array)Par).Length : 0;
            if (!(start < parLength && Par[start] == 0)) break;
            start = start + 1;
        }
        byte[] b = SBUtils.__Global.Copy(Par, start, parLength - start);
        int resultLength;
        if (b != null) {
            resultLength = ((System.Array)b).Length;
        } else {
            resultLength = 0;
        }
        if (resultLength == 0) {
            SBUtils.__Global.SetLength(ref b, 1);
            b[0] = 0;
        }

        return b;
    }
    /// <summary>
    /// Readable tag strings, one for each RSA key format named by its constant.
    /// </summary>
    internal static readonly SBUtils.TBufferTypeConst SB_KEYPROP_RSA_KEYFORMAT_PKCS1 = (SBUtils.TBufferTypeConst)"pkcs#1";
    internal static readonly SBUtils.TBufferTypeConst SB_KEYPROP_RSA_KEYFORMAT_OAEP = (SBUtils.TBufferTypeConst)"oaep";
    internal static readonly SBUtils.TBufferTypeConst SB_KEYPROP_RSA_KEYFORMAT_PSS = (SBUtils.TBufferTypeConst)"pss";
}
} // SBCryptoProvBuiltInPKI
