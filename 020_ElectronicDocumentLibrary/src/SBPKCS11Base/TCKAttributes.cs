/*
 * Static holder class with a single mutable TPKCS11Attribute array field, Value.
 */
namespace SBPKCS11Base {
internal static class TCKAttributes {
    public static SBPKCS11Common.TPKCS11Attribute[] Value;
}
} // SBPKCS11Base
