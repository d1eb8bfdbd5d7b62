/*
 * Holds one mutable static reference to a TElBuiltInSymmetricCrypto meta class.
 */
namespace SBCryptoProvBuiltInSym {
internal static class TElBuiltInSymmetricCryptoClass {
    public static TElBuiltInSymmetricCrypto.MetaClass Value;
}
} // SBCryptoProvBuiltInSym
