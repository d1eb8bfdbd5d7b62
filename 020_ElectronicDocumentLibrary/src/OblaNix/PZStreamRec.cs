/*
 * Holds a single TZStreamRec value in a static field shared by all callers in the process.
 */
namespace OblaNix
{
  static class PZStreamRec
  {
    public static TZStreamRec Value;
  }
}
