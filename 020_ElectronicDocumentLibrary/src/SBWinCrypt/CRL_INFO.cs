namespace SBWinCrypt
{
    using System;
    using System.Runtime.CompilerServices;

    /// <summary>
    /// Mirrors the CryptoAPI CRL_INFO layout. rgCRLEntry and rgExtension are pointers to the
    /// entry and extension arrays.
    /// </summary>
    public struct CRL_INFO
    {
        public uint dwVersion;
        public CRYPT_ALGORITHM_IDENTIFIER SignatureAlgorithm;
        public CRYPTOAPI_BLOB Issuer;
        public _FILETIME ThisUpdate;
        public _FILETIME NextUpdate;
        public uint cCRLEntry;
        public IntPtr rgCRLEntry;
        public uint cExtension;
        public IntPtr rgExtension;
    }
}
