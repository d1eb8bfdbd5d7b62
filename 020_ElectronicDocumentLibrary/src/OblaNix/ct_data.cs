/*
 * Stores one ct_data_s value in a static field; readers see whatever was last assigned.
 */
namespace OblaNix
{
  static class ct_data
  {
    public static ct_data_s Value;
  }
}
