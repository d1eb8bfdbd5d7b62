/*
 * Static holder class exposing a single mutable short field, Value.
 */
namespace SBCustomCertStorage {
internal static class TSBKeyUsageLookupOptions {
    public static short Value;
}
} // SBCustomCertStorage
