/*
 * Holds one static_tree_desc_s value in a static field shared by every caller in the process.
 */
namespace OblaNix
{
  static class static_tree_desc
  {
    public static static_tree_desc_s Value;
  }
}
