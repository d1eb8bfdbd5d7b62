/*
 * Static holder class exposing a single mutable short field named Value.
 */
namespace SBCustomCertStorage {
internal static class TSBDateLookupOption {
    public static short Value;
}
} // SBCustomCertStorage
