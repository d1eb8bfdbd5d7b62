// Stand-in for the SBBlockCipher unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBBlockCipher
{
    using global::SBCustomCertStorage;
    using global::SBX509;
    public partial class TElSubjectPublicKeyInfo
    {
        public TElSubjectPublicKeyInfo() { }
        public dynamic EncryptionParameters;
        public SBX509.TElEncryptionParameters FEncryptionParameters;
        public dynamic FPublicKeyAlgorithm;
        public dynamic FRawData;
        public dynamic PublicKeyAlgorithm;
    }
    public partial class TElTBSCertificate
    {
        public TElTBSCertificate() { }
        public dynamic FIssuer;
        public dynamic FIssuerUniqueID;
        public dynamic FSerialNumber;
        public SBX509.TElEncryptionParameters FSignature;
        public dynamic FSubject;
        public TElSubjectPublicKeyInfo FSubjectPublicKeyInfo;
        public dynamic FSubjectUniqueID;
        public dynamic FVersion;
        public dynamic Validity;
        public dynamic Clear() { throw Rechazo(); }
    }
}
