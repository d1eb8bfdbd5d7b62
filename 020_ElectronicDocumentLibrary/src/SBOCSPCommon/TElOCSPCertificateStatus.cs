/*
 * Static holder class with one mutable short field called Value.
 */
namespace SBOCSPCommon {
internal static class TElOCSPCertificateStatus {
    public static short Value;
}
} // SBOCSPCommon
