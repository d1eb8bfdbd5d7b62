using System.Runtime.InteropServices;


namespace NormeNix
{
    /// <summary>
    /// Pack = 1 keeps each entry at exactly four bytes, with op at offset 0, bits at 1 and val at
    /// 2.
    /// </summary>
    [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, Pack = 1)]
    public struct code
    {
        public byte op;     /* operation, extra bits, table bits */
        public byte bits;   /* bits in this part of the code */
        public ushort val;  /* offset in table or code value */

        public code(byte aOP, byte aBits, ushort aVal)
        {
            op = aOP;
            bits = aBits;
            val = aVal;
        }
    }
}
