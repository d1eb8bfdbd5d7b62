/*
 * Holds shared line-ending strings: a single newline and a double newline that yields one blank
 * line.
 */
namespace Shared
{
    public static class Constants
    {
        /// <summary>
        /// Const values are copied into calling code at compile time, so code that uses them must
        /// be recompiled after any change.
        /// </summary>
        public const string EOL = "\n";
        public const string EOL2 = "\n\n";
    }
}
