/*
 * Declares a certificate policy extension type that gets all its behavior from TElNetscapeString.
 */
namespace SBX509Ext
{
    [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
    public class TElNetscapeCAPolicy : TElNetscapeString
    {
        public TElNetscapeCAPolicy()
        {
        }
    }
}
