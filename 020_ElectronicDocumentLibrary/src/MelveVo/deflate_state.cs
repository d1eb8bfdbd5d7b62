/*
 * Stores one internal_state_s value in a static field that every caller reads and writes in
 * common.
 */
namespace MelveVo
{
  static class deflate_state
  {
    public static internal_state_s Value;
  }
}
