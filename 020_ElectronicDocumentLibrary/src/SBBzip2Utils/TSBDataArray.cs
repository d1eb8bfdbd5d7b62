/*
 * Wraps a fixed-length array of long values with index-checked access. It is the base for typed
 * wrappers such as TSBUInt16Array.
 */
using System;
using System.Runtime.InteropServices;

namespace SBBzip2Utils
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TSBDataArray
    {
        private Array Data_Array;
        private int Data_Length;

        public TSBDataArray(int Len)
        {
            this.Data_Array = Array.CreateInstance(typeof(long), Len);
            this.Data_Length = Len;
            // Same zero-fill loop as the byte version: indexes 0 through Len - 1 are each set to
            // 0L, and Len 0 skips the loop.
            int num1 = Len - 1;
            int number = 0;
            if (number <= num1)
            {
                int num2 = num1 + 1;
                do
                {
                    this.SetArrayData(0L, number);
                    ++number;
                }
                while (number != num2);
            }
        }

        public long GetArrayData(int Index)
        {
            // An index outside 0 to Data_Length - 1 returns 0 without reading the array.
            if (Index >= this.Data_Length || Index < 0)
            {
                new ERangeError("Out of index!");
                return 0;
            }
            return (long) this.Data_Array.GetValue(Index);
        }

        public void SetArrayData(long Data, int Index)
        {
            if (Index >= this.Data_Length || Index < 0)
                new ERangeError("Out of index!");
            else
                this.Data_Array.SetValue((object) Data, Index);
        }
    }
}
