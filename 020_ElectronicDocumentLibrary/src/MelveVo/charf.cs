/*
 * Holds one process-wide byte array in a static field, which stays null until some code assigns
 * it.
 */
namespace MelveVo
{
  static class charf
  {
    public static byte[] Value;
  }
}
