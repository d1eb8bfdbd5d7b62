/*
 * Stores another internal_state_s value in a separate static field, shared by all code in the
 * process.
 */
namespace MelveVo
{
  static class internal_state_p
  {
    public static internal_state_s Value;
  }
}
