/*
 * Static class holding one mutable short field called Value.
 */
namespace SBMessages {
internal static class TSBSigningOption {
    public static short Value;
}
} // SBMessages
