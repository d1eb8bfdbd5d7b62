/*
 * Stores an internal_state_s value in its own static field, distinct from the other fields of that
 * type.
 */
namespace MelveVo
{
  static class internal_state
  {
    public static internal_state_s Value;
  }
}
