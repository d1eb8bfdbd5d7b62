/*
 * Stores a tree_desc_s value in a static field; each assignment replaces the value for all
 * readers.
 */
namespace OblaNix
{
  static class tree_desc
  {
    public static tree_desc_s Value;
  }
}
