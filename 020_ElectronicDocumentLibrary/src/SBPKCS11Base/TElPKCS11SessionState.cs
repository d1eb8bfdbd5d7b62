/*
 * Static holder class exposing a single mutable short field named Value.
 */
namespace SBPKCS11Base {
internal static class TElPKCS11SessionState {
    public static short Value;
}
} // SBPKCS11Base
