// Stand-in for the SBX509 unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBX509
{
    using global::SBASN1Tree;
    public partial class TElDHEncryptionParameters : SBX509.TElEncryptionParameters
    {
        public TElDHEncryptionParameters() { }
        public dynamic G;
        public dynamic P;
        public dynamic Q;
        public dynamic Y;
    }
    public partial class TElDSAEncryptionParameters : SBX509.TElEncryptionParameters
    {
        public TElDSAEncryptionParameters() { }
        public dynamic FG;
        public dynamic FP;
        public dynamic FQ;
        public dynamic FY;
        public dynamic G;
        public dynamic P;
        public dynamic Q;
        public dynamic Y;
    }
    public partial class TElEncryptionParameters
    {
        public TElEncryptionParameters() { }
        public dynamic Algorithm;
        public dynamic FAlgorithm;
        public dynamic LoadPublicKey(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElRSAEncryptionParameters : SBX509.TElEncryptionParameters
    {
        public TElRSAEncryptionParameters() { }
        public dynamic FPublicExponent;
        public dynamic FPublicModulus;
    }
    public partial class TElRSAOAEPEncryptionParameters : SBX509.TElEncryptionParameters
    {
        public TElRSAOAEPEncryptionParameters() { }
        public dynamic FHashAlgorithm;
        public dynamic FMGF;
        public dynamic FMGFHashAlgorithm;
        public dynamic FStrLabel;
        public dynamic HashAlgorithm;
        public dynamic MGFHashAlgorithm;
        public dynamic StrLabel;
        public dynamic Assign(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElRSAPSSSignParameters : SBX509.TElEncryptionParameters
    {
        public TElRSAPSSSignParameters() { }
        public dynamic FHashAlgorithm;
        public dynamic FMGF;
        public dynamic FMGFHashAlgorithm;
        public dynamic FSaltSize;
        public dynamic FTrailerField;
        public dynamic HashAlgorithm;
        public dynamic MGF;
        public dynamic SaltSize;
        public dynamic TrailerField;
        public dynamic Assign(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElX509Certificate
    {
        private const int SB_ASN1_INTEGER = 2;
        private const int SB_ASN1_SEQUENCE = 48;
        public dynamic EncryptPVKData<T1>(dynamic a0, ref T1 a1) { throw Rechazo(); }
        public dynamic GeneratePVKSalt() { throw Rechazo(); }
        public dynamic LoadFromBufferPEM(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public int LoadFromBufferPEM(byte[] Buffer, int StartIndex, int Count, string PassPhrase) { throw Rechazo(); }
        public dynamic LoadFromStream(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic LoadFromStreamPEM(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic LoadFromStreamPFX(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic LoadFromStreamSPC(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic LoadKeyFromBuffer(dynamic a0) { throw Rechazo(); }
        public dynamic LoadKeyFromStream(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic LoadKeyFromStreamNET(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic LoadKeyFromStreamPEM(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic LoadKeyFromStreamPVK(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic vj(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic vk(dynamic a0) { throw Rechazo(); }
    }
}
