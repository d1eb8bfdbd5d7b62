// Stand-in for the SBCustomCrypto unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBCustomCrypto
{
    using global::ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines;
    using global::ElectronicDocumentLibrary.Manage;
    public partial class TElCustomCrypto
    {
        public TElCustomCrypto() { }
        protected virtual void Dispose(bool Disposing) { }
    }
    public partial class TElKeyMaterial
    {
        public TElKeyMaterial() { }
        protected virtual int GetBits() { throw Rechazo(); }
        protected virtual void Dispose(bool Disposing) { }
        public virtual void Generate(int Bits) { }
        public virtual void Load(Stream Stream, [DefaultParameterValue(0)]int Count) { }
        public virtual void Save(Stream Stream) { }
    }
}
