// Stand-in for the Org.Mentalis.Security.Certificates unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace Org.Mentalis.Security.Certificates
{
    using global::ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines;
    using global::ElectronicDocumentLibrary.Manage;
    using global::SBCMS;
    public partial class TElASN1DirectoryString
    {
        public TElASN1DirectoryString() { }
        public dynamic FValue;
        public dynamic Decode(dynamic a0) { throw Rechazo(); }
        public dynamic Encode() { throw Rechazo(); }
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
}
