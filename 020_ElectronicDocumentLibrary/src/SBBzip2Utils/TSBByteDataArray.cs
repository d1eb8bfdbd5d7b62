/*
 * Wraps a fixed-length byte array with get and set methods that check the index. The length is set
 * once in the constructor, and Data_Length records it for the range checks.
 */
using System;
using System.Runtime.InteropServices;

namespace SBBzip2Utils
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TSBByteDataArray
    {
        private Array Data_Array;
        private int Data_Length;

        public TSBByteDataArray(int Len)
        {
            this.Data_Array = Array.CreateInstance(typeof(byte), Len);
            this.Data_Length = Len;
            // num1 is the last index. For Len 0 it is -1, the guard fails and the loop is skipped.
            // For Len 3 the loop writes zero at 0, 1 and 2, then stops when number reaches 3.
            int num1 = Len - 1;
            int number = 0;
            if (number <= num1)
            {
                int num2 = num1 + 1;
                do
                {
                    this.SetArrayData((byte)0, number);
                    ++number;
                }
                while (number != num2);
            }
        }

        public byte GetArrayData(int Index)
        {
            // Valid indexes run from 0 to Data_Length - 1; outside that range the getter returns
            // 0.
            if (Index >= this.Data_Length || Index < 0)
            {
                new ERangeError("Out of index!");
                return 0;
            }
            return (byte) this.Data_Array.GetValue(Index);
        }

        public void SetArrayData(byte Data, int Index)
        {
            if (Index >= this.Data_Length || Index < 0)
                new ERangeError("Out of index!");
            else
                this.Data_Array.SetValue((object) Data, Index);
        }
    }
}
