// Stand-in for the SBCustomCertStorage unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBCustomCertStorage
{
    using global::SBBlockCipher;
    public partial class TElCertificateLookup
    {
        public TElCertificateLookup() { }
        public TElCertificateLookup(dynamic a0) { }
        public dynamic Criteria;
        public dynamic FLastIndex;
        public dynamic IssuerRDN;
        public dynamic Options;
        public dynamic PublicKeyHash;
        public dynamic PublicKeyHashAlgorithm;
        public dynamic SerialNumber;
        public dynamic SubjectKeyIdentifier;
        public dynamic SubjectRDN;
        public dynamic FindNext(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElMemoryCertStorage : SBCustomCertStorage.TElCustomCertStorage
    {
        public TElMemoryCertStorage() { }
        public TElMemoryCertStorage(dynamic a0) { }
        public dynamic ChainCount;
        public dynamic Count;
        public dynamic Add(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic Clear() { throw Rechazo(); }
        public dynamic ExportTo(dynamic a0) { throw Rechazo(); }
        public dynamic FindFirst(dynamic a0) { throw Rechazo(); }
        public dynamic GetIssuerCertificate(dynamic a0) { throw Rechazo(); }
        public dynamic IndexOf(dynamic a0) { throw Rechazo(); }
        public dynamic Remove(dynamic a0) { throw Rechazo(); }
        public dynamic get_Chains(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElTBSCertificate : SBBlockCipher.TElTBSCertificate
    {
        public TElTBSCertificate() { }
    }
    public partial class TSBSearchOptions
    {
        public TSBSearchOptions() { }
        public static dynamic soNotAfter;
        public static dynamic soNotBefore;
    }
}
