/*
 * Holds one 8-byte record in which Freq and Code share the first four bytes and Dad and Len share
 * the next four, so each pair gives two names for one integer.
 */
namespace OblaNix
{
    [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Explicit, Pack = 1)]//数据包按1Byte对齐
    public struct ct_data_s
    {
        [System.Runtime.InteropServices.FieldOffset(0)]
        public int Freq;

        [System.Runtime.InteropServices.FieldOffset(0)]
        public int Code;

        [System.Runtime.InteropServices.FieldOffset(4)]
        public int Dad;

        [System.Runtime.InteropServices.FieldOffset(4)]
        public int Len;

        /// <summary>
        /// Code and Len overlap the other two fields, so new ct_data_s(5, 3) also reads back Freq 5
        /// and Dad 3.
        /// </summary>
        public ct_data_s(int Value1, int Value2)
            : this()
        {
            Code = Value1;
            Len = Value2;
        }

    }
}
