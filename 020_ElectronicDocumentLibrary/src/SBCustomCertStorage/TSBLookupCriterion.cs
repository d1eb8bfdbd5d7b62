/*
 * Static class whose only member is a mutable int named Value.
 */
namespace SBCustomCertStorage {
internal static class TSBLookupCriterion {
    public static int Value;
}
} // SBCustomCertStorage
