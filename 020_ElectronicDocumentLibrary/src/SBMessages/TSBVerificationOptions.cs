/*
 * Static class exposing a single mutable short field named Value.
 */
namespace SBMessages {
internal static class TSBVerificationOptions {
    public static short Value;
}
} // SBMessages
