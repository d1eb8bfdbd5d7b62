/*
 * Keeps a ptr_table_s value in a static field, holding the type's default until set.
 */
namespace OblaNix
{
  static class ptr_table
  {
    public static ptr_table_s Value;
  }
}
