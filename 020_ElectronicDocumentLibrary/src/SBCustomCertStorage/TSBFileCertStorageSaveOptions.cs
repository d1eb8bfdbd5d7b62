/*
 * Static class whose only member is a mutable short named Value.
 */
namespace SBCustomCertStorage {
internal static class TSBFileCertStorageSaveOptions {
    public static short Value;
}
} // SBCustomCertStorage
