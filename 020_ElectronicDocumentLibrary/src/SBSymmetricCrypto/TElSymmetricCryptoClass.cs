/*
 * Holds one mutable static reference to a TElSymmetricCrypto meta class.
 */
namespace SBSymmetricCrypto {
internal static class TElSymmetricCryptoClass {
    public static TElSymmetricCrypto.MetaClass Value;
}
} // SBSymmetricCrypto
