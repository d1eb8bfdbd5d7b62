/*
 * Static holder class exposing a single mutable short field named Value.
 */
namespace SBMessages {
internal static class TSBEncryptionOptions {
    public static short Value;
}
} // SBMessages
