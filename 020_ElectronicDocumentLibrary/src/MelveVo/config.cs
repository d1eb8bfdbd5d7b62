/*
 * Keeps one shared config_s value in a static field; it holds the type's default until assigned.
 */
namespace MelveVo
{
  static class config
  {
    public static config_s Value;
  }
}
