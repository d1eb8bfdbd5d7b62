/*
 * Keeps one inflate_state_s value in a static field, at the type's default until something assigns
 * it.
 */
namespace NormeNix
{
  static class inflate_state
  {
    public static inflate_state_s Value;
  }
}
