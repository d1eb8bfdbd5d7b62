/*
 * Static holder class exposing a single mutable short field, Value.
 */
namespace SBPKCS10 {
internal static class TSBCertificateRequestOptions {
    public static short Value;
}
} // SBPKCS10
