/*
 * Static class whose only member is a mutable short named Value.
 */
namespace SBOCSPCommon {
internal static class TElOCSPServerError {
    public static short Value;
}
} // SBOCSPCommon
