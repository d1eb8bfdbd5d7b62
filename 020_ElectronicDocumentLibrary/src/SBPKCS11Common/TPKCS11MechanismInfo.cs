/*
 * Key size limits and flags for a PKCS #11 mechanism, packed without padding.
 */
namespace SBPKCS11Common
{
    using System.Runtime.InteropServices;

    [StructLayout(LayoutKind.Sequential, Pack=1)]
    public struct TPKCS11MechanismInfo
    {
        public uint ulMinKeySize;
        public uint ulMaxKeySize;
        public uint flags;
    }
}
