namespace SBWinCrypt
{
    using System.Runtime.CompilerServices;

    /// <summary>
    /// Mirrors the CryptoAPI CRL_INFO layout. rgCRLEntry and rgExtension are declared here as
    /// single inline structs, not as pointers.
    /// </summary>
    public struct CRL_INFO
    {
        public uint dwVersion;
        public CRYPT_ALGORITHM_IDENTIFIER SignatureAlgorithm;
        public CRYPTOAPI_BLOB Issuer;
        public _FILETIME ThisUpdate;
        public _FILETIME NextUpdate;
        public uint cCRLEntry;
        public CRL_ENTRY rgCRLEntry;
        public uint cExtension;
        public CERT_EXTENSION rgExtension;
    }
}
