/*
 * Static holder class whose only member is a mutable uint named Value.
 */
namespace SBPKCS11Base {
internal static class TElPKCS11KeyType {
    public static uint Value;
}
} // SBPKCS11Base
