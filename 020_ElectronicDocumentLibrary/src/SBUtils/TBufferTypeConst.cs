/*
 * A byte-buffer value type that converts to and from strings, single bytes, chars and byte arrays,
 * and joins buffers with +. Characters become bytes by keeping their low byte, except in the
 * string constructor, which uses ASCII encoding. Null input maps to __Global.EmptyBuffer in the
 * string and byte[] conversions, and + treats a null Data as length 0.
 */
namespace SBUtils
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Text;

    public struct TBufferTypeConst
    {
        /// <summary>
        /// Null for default(TBufferTypeConst). The + operator and the byte[] conversion handle that
        /// case, while Length and the indexers read Data directly.
        /// </summary>
        public byte[] Data;

        /// <summary>
        /// One byte a value, its low byte (the OID parts written as numbers).
        /// </summary>
        public TBufferTypeConst(params ushort[] Values)
        {
            this.Data = new byte[Values.Length];
            for (int i = 0; i < Values.Length; i++)
                this.Data[i] = (byte)Values[i];
        }

        public int Length()
        {
            return this.Data.Length;
        }

        /// <summary>
        /// Each char becomes its low byte, e.g. "Añ" gives 0x41, 0xF1; a char above U+00FF loses
        /// its high byte.
        /// </summary>
        public static implicit operator TBufferTypeConst(string Value)
        {
            TBufferTypeConst @const;
            if (Value != null)
            {
                int length = Value.Length;
                @const.Data = new byte[length];
                int num1 = 0;
                // The loop copies from the last index down to 0. For "" the index starts at -1,
                // the loop is skipped and Data is an empty array.
                length += -1;
                if (length >= num1)
                {
                    int index = num1 - 1;
                    do
                    {
                        @const.Data[length] = (byte) Value[length];
                        --length;
                    }
                    while (length != index);
                }
            }
            else
            {
                @const.Data = __Global.EmptyBuffer;
            }
            return @const;
        }

        public static implicit operator TBufferTypeConst(byte Value)
        {
            TBufferTypeConst @const;
            @const.Data = new byte[1];
            @const.Data[0] = Value;
            return @const;
        }

        public static implicit operator TBufferTypeConst(char Value)
        {
            TBufferTypeConst @const;
            @const.Data = new byte[1];
            @const.Data[0] = (byte) Value;
            return @const;
        }

        /// <summary>
        /// A null Data becomes __Global.EmptyBuffer, so callers get an array rather than null.
        /// </summary>
        public static implicit operator byte[](TBufferTypeConst Value)
        {
            if (Value.Data != null)
            {
                return Value.Data;
            }
            return __Global.EmptyBuffer;
        }

        public static implicit operator string(TBufferTypeConst Value)
        {
            char[] data = __Global.ByteArrayToCharArray(Value.Data);
            return new string(data);
        }

        /// <summary>
        /// Data comes from __Global.CloneBuffer, as in the byte[] constructor.
        /// </summary>
        public static implicit operator TBufferTypeConst(byte[] Value)
        {
            TBufferTypeConst @const;
            @const.Data = __Global.CloneBuffer(Value);
            return @const;
        }

        public static TBufferTypeConst operator +(TBufferTypeConst Left, TBufferTypeConst Right)
        {
            TBufferTypeConst @const;
            @const.Data = __Global.EmptyBuffer;
            TBufferTypeConst operand = Left;
            byte[] data = operand.Data;
            // A null side counts as length 0, so null and empty buffers join the same way.
            int num2 = (data != null) ? data.Length : 0;
            int dstOffset = num2;
            operand = Right;
            byte[] buffer2 = operand.Data;
            int num4 = (buffer2 != null) ? buffer2.Length : 0;
            int count = num4;
            // When both sides are empty, the result keeps __Global.EmptyBuffer. Otherwise Data is
            // sized to the sum, Left is copied at 0 and Right at offset Left's length. For
            // example, "ab" + "c" gives three bytes with 'c' at index 2.
            if ((count > 0) || (dstOffset > 0))
            {
                __Global.SetLength(ref @const.Data, dstOffset + count);
                if (dstOffset > 0)
                {
                    operand = Left;
                    Buffer.BlockCopy(operand.Data, 0, @const.Data, 0, dstOffset);
                }
                if (count > 0)
                {
                    operand = Right;
                    Buffer.BlockCopy(operand.Data, 0, @const.Data, dstOffset, count);
                }
            }
            return @const;
        }

        public static TBufferTypeConst operator +(TBufferTypeConst Left, string Right)
        {
            // The string side goes through the low-byte conversion above, not through the ASCII
            // constructor.
            return (Left + (TBufferTypeConst) Right);
        }

        public static TBufferTypeConst operator +(string Left, TBufferTypeConst Right)
        {
            return ((TBufferTypeConst) Left + Right);
        }

        /// <summary>
        /// Builds a new array one byte longer than Left and puts the char's low byte last.
        /// </summary>
        public static TBufferTypeConst operator +(TBufferTypeConst Left, char Right)
        {
            TBufferTypeConst left = Left;
            int length = left.Length();
            TBufferTypeConst @const = new TBufferTypeConst {
                Data = new byte[length + 1]
            };
            left = Left;
            Buffer.BlockCopy(left.Data, 0, @const.Data, 0, length);
            @const.Data[length] = (byte) Right;
            return @const;
        }

        public static TBufferTypeConst operator +(TBufferTypeConst Left, byte[] Right)
        {
            return (Left + (TBufferTypeConst) Right);
        }

        public static TBufferTypeConst operator +(byte[] Left, TBufferTypeConst Right)
        {
            return ((TBufferTypeConst) Left + Right);
        }

        /// <summary>
        /// Exposed under the name Chars. Each char maps to one byte, so set keeps only the low byte
        /// of value.
        /// </summary>
        [IndexerName("Chars")]
        public char this[int index]
        {
            get
            {
                return this.get_Char(index);
            }
            set
            {
                this.set_Char(index, value);
            }
        }

        [SpecialName]
        public byte get_Bytes(int index)
        {
            return this.get_Byte(index);
        }

        [SpecialName]
        public void set_Bytes(int index, byte value)
        {
            this.set_Byte(index, value);
        }

        private byte get_Byte(int index)
        {
            return this.Data[index];
        }

        private void set_Byte(int index, byte value)
        {
            this.Data[index] = value;
        }

        private byte get_AnsiChar(int index)
        {
            return this.Data[index];
        }

        private void set_AnsiChar(int index, byte value)
        {
            this.Data[index] = value;
        }

        private char get_Char(int index)
        {
            return (char) this.Data[index];
        }

        private void set_Char(int index, char value)
        {
            this.Data[index] = (byte) value;
        }

        /// <summary>
        /// Encoding.ASCII turns each char above 0x7F into '?', so "é" gives 0x3F here but 0xE9
        /// through the implicit conversion.
        /// </summary>
        public TBufferTypeConst(string AData)
        {
            this.Data = Encoding.ASCII.GetBytes(AData);
        }

        public TBufferTypeConst(byte[] AData)
        {
            this.Data = __Global.CloneBuffer(AData);
        }

        /// <summary>
        /// Allocates a buffer of ALength zero bytes.
        /// </summary>
        public TBufferTypeConst(int ALength)
        {
            this.Data = new byte[ALength];
        }
    }
}
