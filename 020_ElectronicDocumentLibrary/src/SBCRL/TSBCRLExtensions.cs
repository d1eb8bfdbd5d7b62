/*
 * Static holder class with one mutable static int field named Value.
 */
namespace SBCRL {
internal static class TSBCRLExtensions {
    public static int Value;
}
} // SBCRL
