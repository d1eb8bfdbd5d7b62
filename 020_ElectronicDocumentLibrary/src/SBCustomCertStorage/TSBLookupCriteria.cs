/*
 * Static holder class with one mutable static int field, Value.
 */
namespace SBCustomCertStorage {
internal static class TSBLookupCriteria {
    public static int Value;
}
} // SBCustomCertStorage
