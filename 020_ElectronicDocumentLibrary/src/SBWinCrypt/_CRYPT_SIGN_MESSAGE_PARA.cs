/*
 * Managed layout of the CryptoAPI CRYPT_SIGN_MESSAGE_PARA record. It is a class with sequential
 * layout, so the fields keep their declared order in native calls. Each count field is paired with
 * the array pointer that follows it.
 */
using System;
using System.Runtime.InteropServices;

namespace SBWinCrypt
{
    [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Auto)]
    public class _CRYPT_SIGN_MESSAGE_PARA
    {
        public uint cbSize;
        public uint dwMsgEncodingType;
        public IntPtr pSigningCert;
        public CRYPT_ALGORITHM_IDENTIFIER HashAlgorithm;
        public IntPtr pvHashAuxInfo;
        public uint cMsgCert;
        public IntPtr rgpMsgCert;
        public uint cMsgCrl;
        public IntPtr rgpMsgCrl;
        public uint cAuthAttr;
        public IntPtr rgAuthAttr;
        public uint cUnauthAttr;
        public IntPtr rgUnauthAttr;
        public uint dwFlags;
        public uint dwInnerContentType;
        public CRYPT_ALGORITHM_IDENTIFIER HashEncryptionAlgorithm;
        public IntPtr pvHashEncryptionAuxInfo;
    }
}
