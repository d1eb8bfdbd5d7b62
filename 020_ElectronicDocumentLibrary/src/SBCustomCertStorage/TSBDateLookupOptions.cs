/*
 * Static holder class with one mutable short field called Value.
 */
namespace SBCustomCertStorage {
internal static class TSBDateLookupOptions {
    public static short Value;
}
} // SBCustomCertStorage
