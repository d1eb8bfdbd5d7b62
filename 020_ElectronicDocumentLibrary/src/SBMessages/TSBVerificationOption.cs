/*
 * Static holder class whose only member is a mutable short, Value.
 */
namespace SBMessages {
internal static class TSBVerificationOption {
    public static short Value;
}
} // SBMessages
