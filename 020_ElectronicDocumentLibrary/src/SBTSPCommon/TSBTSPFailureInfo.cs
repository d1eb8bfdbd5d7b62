/*
 * Static holder class with one mutable short field called Value.
 */
namespace SBTSPCommon {
internal static class TSBTSPFailureInfo {
    public static short Value;
}
} // SBTSPCommon
