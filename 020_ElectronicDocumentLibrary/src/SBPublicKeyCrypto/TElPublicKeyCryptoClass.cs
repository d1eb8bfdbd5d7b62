/*
 * Holds one mutable static reference to a TElPublicKeyCrypto meta class.
 */
namespace SBPublicKeyCrypto {
internal static class TElPublicKeyCryptoClass {
    public static TElPublicKeyCrypto.MetaClass Value;
}
} // SBPublicKeyCrypto
