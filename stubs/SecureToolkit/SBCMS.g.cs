// Stand-in for the SBCMS unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBCMS
{
    using global::ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines;
    using global::ElectronicDocumentLibrary.Manage;
    using global::Org.Mentalis.Security.Certificates;
    using global::SBCryptoProvBuiltInSym;
    using global::SBWinCertStorage;
    public partial class EElCMSError : Exception
    {
        public EElCMSError() { }
        public EElCMSError(dynamic a0) : base(Convert.ToString((object)a0)) { }
    }
    public partial class TElCMSCRLValidatedID
    {
        public TElCMSCRLValidatedID() { }
        public dynamic CRLMatches(dynamic a0) { throw Rechazo(); }
        public dynamic Import(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic LoadFromTag(dynamic a0) { throw Rechazo(); }
        public dynamic SaveToTag(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElCMSContent
    {
        public TElCMSContent() { }
        public TElCMSContent(dynamic a0) { }
        public dynamic Size;
        public dynamic Read<T0>(ref T0 a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
    }
    public partial class TElCMSProperty
    {
        public TElCMSProperty() { }
        protected const int SB_ASN1_SEQUENCE = 48;
        public dynamic FDisposed;
        public dynamic Included;
        public dynamic Signed;
        public dynamic fj;
        internal protected virtual byte[] GetObjectID() { throw Rechazo(); }
        internal protected virtual byte[] GetValue() { throw Rechazo(); }
        internal protected virtual void SetValue(byte[] Value) { }
        protected virtual void Dispose (bool Disposing) { }
    }
    public partial class TElCMSRevocationValues
    {
        public TElCMSRevocationValues() { }
        public dynamic CRLCount;
        public dynamic FOtherRevType;
        public dynamic Included;
        public dynamic OCSPResponseCount;
        public dynamic this[dynamic index] { get { throw Rechazo(); } set { throw Rechazo(); } }
        public dynamic AddCRL() { throw Rechazo(); }
        public dynamic AddOCSPResponse() { throw Rechazo(); }
        public dynamic Clear() { throw Rechazo(); }
        public dynamic GetCRLCount() { throw Rechazo(); }
        public dynamic GetOCSPResponseCount() { throw Rechazo(); }
        public dynamic GetValue() { throw Rechazo(); }
        public dynamic SetValue(dynamic a0) { throw Rechazo(); }
        public dynamic get_OCSPResponses(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElCMSSignaturePolicy
    {
        public TElCMSSignaturePolicy() { }
        public dynamic Included;
        public dynamic Signed;
        public dynamic GetValue() { throw Rechazo(); }
        public dynamic SetValue(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElCMSSignerIdentifier
    {
        public TElCMSSignerIdentifier() { }
        public dynamic FHash;
        public dynamic FIssuer;
        public dynamic FSerialNumber;
        public dynamic SignerIdentifierType;
        public dynamic Import(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic Load(dynamic a0) { throw Rechazo(); }
        public dynamic Save() { throw Rechazo(); }
    }
    public partial class TElCMSSigningCertificate
    {
        public TElCMSSigningCertificate() { }
        public dynamic Included;
        public dynamic this[dynamic index] { get { throw Rechazo(); } set { throw Rechazo(); } }
        public dynamic AddCertID() { throw Rechazo(); }
        public dynamic Clear() { throw Rechazo(); }
        public dynamic GetValue() { throw Rechazo(); }
        public dynamic SetValue(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElCMSTimestamp
    {
        public TElCMSTimestamp() { }
        public TElCMSTimestamp(dynamic a0, dynamic a1) { }
        public dynamic Certificates;
        public dynamic FCertificates;
        public dynamic FInfo;
        public dynamic FSubject;
        public dynamic FTSTInfo;
        public dynamic FTimestampType;
        public dynamic SignatureCount;
        public dynamic TimestampType;
        public dynamic this[dynamic index] { get { throw Rechazo(); } set { throw Rechazo(); } }
        public dynamic BeforeSave() { throw Rechazo(); }
        public dynamic Save() { throw Rechazo(); }
        public dynamic Validate() { throw Rechazo(); }
    }
}
