/*
 * Byte-order conversions, min/max, a bit-by-bit Base64 encoder and decoder, array
 * copy/fill/compare helpers, and lookups between OID byte strings and numeric algorithm codes. The
 * string-level Base64 wrappers turn text into bytes and hand the work to Base64Encode or
 * Base64Decode. Base64UnicodeDecode narrows two-byte characters to single bytes before calling
 * Base64Decode. Both codec methods build their output in a scratch array, then copy it into the
 * caller's OutBuffer only when its length already matches; otherwise they replace OutBuffer with a
 * new array of exact size. The OID-to-code lookups return 32767 when nothing matches, and the
 * code-to-OID lookups return EmptyBuffer.
 */
using System;

namespace SBUtils
{
	public partial class __Global
	{
		/// <summary>
		/// Reverses the four bytes of the value. The low byte moves to the top, bytes 1 and 2 trade
		/// places through the two masks, and the top byte comes down through an unsigned shift so
		/// no sign bits are dragged in. For example, 0x11223344 becomes 0x44332211.
		/// </summary>
		public static global::System.Int32 SwapInt32(global::System.Int32 value)
		{
			return (global::System.Int32)((global::System.Int32)((global::System.Int32)(value << 24) | (global::System.Int32)((global::System.Int32)((global::System.Int32)(value << 8) & 0xff0000) | (global::System.UInt32)((global::System.Int32)((global::System.Int32)(value >> 8) & 0x00ff00)))) | (global::System.Int32)((global::System.UInt32)value >> 24));
		}

		/// <summary>
		/// Same byte reversal as SwapInt32 for an unsigned value; here &gt;&gt; is already a
		/// logical shift.
		/// </summary>
		public static global::System.UInt32 SwapUInt32(global::System.UInt32 value)
		{
			return (global::System.UInt32)((global::System.Int32)((global::System.Int32)(value << 24) | (global::System.Int32)((global::System.Int32)((global::System.Int32)(value << 8) & 0xff0000u) | (global::System.UInt32)((global::System.Int32)((global::System.Int32)(value >> 8) & 0x00ff00u)))) | (global::System.UInt32)(value >> 24));
		}

		/// <summary>
		/// Byte-reverses each 32-bit half with SwapUInt32 and exchanges the halves, so
		/// 0x0102030405060708 becomes 0x0807060504030201. The cast to UInt32 after the arithmetic
		/// &gt;&gt; 32 keeps only the former high half, so the sign of the input does not reach the
		/// result.
		/// </summary>
		public static global::System.Int64 SwapInt64(global::System.Int64 value)
		{
			return (global::System.Int64)((global::System.UInt32)(SwapUInt32((global::System.UInt32)(value >> 32))) | (global::System.UInt64)((global::System.UInt32)(SwapUInt32((global::System.UInt32)(value & unchecked((global::System.Int64)0xffffffff))))) << 32);
		}

		/// <summary>
		/// Returns the value as big-endian bytes, using the fewest bytes that hold it. For example,
		/// 300 (0x12C) gives {0x01, 0x2C}, 70000 (0x11170) gives {0x01, 0x11, 0x70}, and zero gives
		/// {0x00}. A negative value fails every threshold test and comes back as a single byte
		/// holding only its low eight bits.
		/// </summary>
		public static global::System.Byte[] SwapSomeInt(global::System.Int32 Value)
		{

			global::System.Byte[] result;

			if (Value > 16777215)
			{
				result = new global::System.Byte[4];
				result[0] = (global::System.Byte)(Value >> 24);

				result[1] = (global::System.Byte)(Value >> 16);

				result[2] = (global::System.Byte)(Value >> 8);

				result[3] = (global::System.Byte)(Value);
			}
			else if (Value > 65535)
			{
				result = new global::System.Byte[3];
				result[0] = (global::System.Byte)(Value >> 16);

				result[1] = (global::System.Byte)(Value >> 8);

				result[2] = (global::System.Byte)(Value);
			}
			else if (Value > 255)
			{
				result = new global::System.Byte[2];
				result[0] = (global::System.Byte)(Value >> 8);

				result[1] = (global::System.Byte)(Value);
			}
			else
			{
				result = new global::System.Byte[1];
				result[0] = (global::System.Byte)(Value);
			}

			return result;
		}

		/// <summary>
		/// Returns a new array with the bytes in reverse order and leaves the input unmodified. A
		/// null input is treated as length zero and yields an empty array, because the guarded
		/// do-while loop then never runs.
		/// </summary>
		public static global::System.Byte[] RotateInteger(global::System.Byte[] Value)
		{
			global::System.Int32 l1 = (Value != null) ? ((global::System.Byte[])Value).Length : 0;

			global::System.Byte[] result = new global::System.Byte[l1];
			global::System.Int32 toEnd = l1 - 1;
			global::System.Int32 jj = 0;
			if (jj <= toEnd)
			{
				// toEnd is raised by one so the do-while stops right after writing index l1 - 1.
				toEnd++;
				do
				{
					result[jj] = Value[l1 - jj - 1];
					jj++;
				}
				while (!(jj == toEnd));
			}

			return result;
		}

		/// <summary>
		/// Reads four bytes starting at StartIndex as a big-endian unsigned integer, so {0x12,
		/// 0x34, 0x56, 0x78} gives 0x12345678. StartIndex + 3 must be inside the array.
		/// </summary>
		public static global::System.UInt32 SwapUInt32(global::System.Byte[] Value, global::System.Int32 StartIndex)
		{
			return (global::System.UInt32)((global::System.UInt32)(((global::System.UInt32)(Value[StartIndex]) << 24) | ((global::System.UInt32)(Value[StartIndex + 1]) << 16) | (global::System.UInt32)(Value[StartIndex + 2] << 8)) | (global::System.UInt32)(Value[StartIndex + 3]));
		}

		/// <summary>
		/// Reads eight bytes from StartIndex as a big-endian 64-bit value, both halves through
		/// SwapUInt32. The first four bytes form the high half and the next four the low half, so
		/// StartIndex + 7 must be in range.
		/// </summary>
		public static global::System.Int64 SwapInt64(global::System.Byte[] Value, global::System.Int32 StartIndex)
		{
			return (global::System.Int64)((global::System.UInt64)(SwapUInt32(Value, StartIndex + 4) | ((global::System.UInt64)(SwapUInt32(Value, StartIndex)) << 32)));
		}

		/// <summary>
		/// Swaps the two bytes of each consecutive pair in place, turning {1, 2, 3, 4} into {2, 1,
		/// 4, 3}. The pair count is Length &gt;&gt; 1, so a trailing odd byte stays where it is. A
		/// null buffer gives a count of zero and nothing happens.
		/// </summary>
		public static void SwapBigEndianWords(ref global::System.Byte[] Buf)
		{
			global::System.Int32 toEnd = ((((Buf != null) ? ((global::System.Byte[])Buf).Length : 0) >> 1) - 1);
			for (global::System.Int32 ii = 0; ii <= toEnd; ii += 1)
			{
				global::System.Byte temp = (global::System.Byte)(Buf[ii * 2]);
				Buf[ii * 2] = Buf[ii * 2 + 1];
				Buf[ii * 2 + 1] = temp;
			}
		}

		/// <summary>
		/// Reverses each consecutive group of four bytes in place, so {1, 2, 3, 4, 5} becomes {4,
		/// 3, 2, 1, 5}. Only Length &gt;&gt; 2 whole groups are touched, so one to three trailing
		/// bytes stay unchanged. A null buffer does nothing.
		/// </summary>
		public static void SwapBigEndianDWords(ref global::System.Byte[] Buf)
		{
			global::System.Int32 toEnd = ((((Buf != null) ? ((global::System.Byte[])Buf).Length : 0) >> 2) - 1);
			for (global::System.Int32 ii = 0; ii <= toEnd; ii += 1)
			{
				// jj is the first byte of the group. The outer pair (offsets 0 and 3) and the
				// inner pair (1 and 2) are swapped in turn.
				global::System.Int32 jj = ii * 4;
				global::System.Byte temp = (global::System.Byte)(Buf[jj]);
				Buf[jj] = Buf[jj + 3];
				Buf[jj + 3] = temp;
				temp = (global::System.Byte)(Buf[jj + 1]);
				Buf[jj + 1] = Buf[jj + 2];
				Buf[jj + 2] = temp;
			}
		}

		public static global::System.UInt32 Min(global::System.UInt32 A, global::System.UInt32 B)
		{
			global::System.UInt32 result;

			if (A < B)
			{
				result = A;
			}
			else
			{
				result = B;
			}

			return result;
		}

		public static global::System.Int64 Min(global::System.Int64 A, global::System.Int64 B)
		{
			global::System.Int64 result;

			if (A < B)
			{
				result = A;
			}
			else
			{
				result = B;
			}

			return result;
		}

		public static global::System.UInt32 Max(global::System.UInt32 A, global::System.UInt32 B)
		{
			global::System.UInt32 result;

			if (A > B)
			{
				result = A;
			}
			else
			{
				result = B;
			}

			return result;
		}

		public static global::System.Int64 Max(global::System.Int64 A, global::System.Int64 B)
		{
			global::System.Int64 result;

			if (A > B)
			{
				result = A;
			}
			else
			{
				result = B;
			}

			return result;
		}

		/// <summary>
		/// Decodes Base64 text stored as two bytes per character. An odd byte count returns 2 at
		/// once. Otherwise the byte at every even index is collected and passed to Base64Decode,
		/// whose return code and outputs come back unchanged.
		/// </summary>
		public static global::System.Int32 Base64UnicodeDecode(global::System.Byte[] InBuffer, ref global::System.Byte[] OutBuffer, ref global::System.Int32 OutSize)
		{
			global::System.Int32 result;
			global::System.Int32 inLen = (InBuffer != null) ? ((global::System.Byte[])InBuffer).Length : 0;

			if ((inLen & 1) == 1)
			{
				result = 2;
				return result;
			}

			global::System.Int32 numCR = 0;
			global::System.Int32 toEnd = inLen >> 1;
			global::System.Int32 toIn;

			toIn = inLen - 1;
			global::System.Int32 jj = 0;
			if (jj <= toIn)
			{
				toIn++;
				do
				{
					if (((((global::System.Int32)(InBuffer[jj]) == 13)) || (((global::System.Int32)(InBuffer[jj]) == 10))) && (((global::System.Int32)(InBuffer[jj + 1]) == (0))))
					{
						numCR++;
					}

					jj++;
				}
				while (!(jj == toIn));
			}

			byte[] buf = null;
			// buf holds one byte per input character. The loop copies InBuffer[0], [2], [4] and so
			// on, which is the low byte of each character when the text is little-endian UTF-16,
			// and drops the other byte.
			SetLength(ref buf, toEnd);
			toIn = toEnd - 1;
			jj = 0;
			if (jj <= toIn)
			{
				toIn++;
				do
				{
					buf[jj] = InBuffer[jj * 2];
					jj++;
				}
				while (!(jj == toIn));
			}

			return Base64Decode(buf, ref OutBuffer, ref OutSize);
		}

		/// <summary>
		/// Decodes Base64 bytes by packing six bits per alphabet character into a zeroed output
		/// array, most significant bit first. Returns 0 on success. Returns 1 as soon as
		/// Base64CharIndex reports 255 for a character; OutBuffer is then left untouched and
		/// OutSize holds only the size estimate.
		/// </summary>
		public static global::System.Int32 Base64Decode(global::System.Byte[] InBuffer, ref global::System.Byte[] OutBuffer, ref global::System.Int32 OutSize)
		{

			// CR and LF bytes are counted here only to size the scratch array; they carry no data.
			global::System.Int32 numCR = 0;
			global::System.Int32 inLen = (InBuffer != null) ? ((global::System.Byte[])InBuffer).Length : 0;
			global::System.Int32 toEnd;
			global::System.Int32 toIn;
			toEnd = inLen - 1;
			global::System.Int32 jj = 0;
			if (jj <= toEnd)
			{
				toEnd++;
				do
				{
					if (((global::System.Int32)(InBuffer[jj]) == 13) || ((global::System.Int32)(InBuffer[jj]) == 10))
					{
						numCR++;
					}

					jj++;
				}
				while (!(jj == toEnd));
			}


			global::System.Int32 result = 0;
			// Upper bound on decoded bytes: every four non-line-break characters yield at most
			// three bytes, plus one spare. For 8 characters without breaks this is 8*3/4+1 = 7,
			// while at most 6 bytes are produced.
			OutSize = ((inLen - numCR) * 3) / 4 + 1;
			global::System.Byte[] outArr = new global::System.Byte[OutSize];
			// The array has to start at zero because the decoder only ORs bits in and never clears
			// them.
			FillChar(outArr, OutSize, (global::System.Byte)0, 0);

			// l3 is the running bit position in outArr, advanced by six for each data character;
			// ii walks the input.
			global::System.UInt32 l3 = 0;
			global::System.UInt32 ii = 0;

			while (ii < inLen)
			{
				// CR, LF and NUL bytes between characters are skipped before each character is
				// examined.
				while ((ii < inLen) && ((((global::System.Int32)(InBuffer[ii]) == 13)) || (((((global::System.Int32)(InBuffer[ii]) == 10)) || ((((global::System.Int32)(InBuffer[ii]) == 0)))))))
				{
					ii++;
				}

				if (ii == inLen)
				{
					break;
				}

				// An '=' (byte 61) is skipped together with any line breaks after it and adds no
				// bits. It does not end decoding, so characters after it are still decoded.
				if (((global::System.Int32)(InBuffer[ii]) == 61))
				{
					ii++;
					while ((ii < inLen) && (((((global::System.Int32)(InBuffer[ii]) == 13)) || (((global::System.Int32)(InBuffer[ii]) == 10)))))
					{
						ii++;
					}
				}
				else
				{
					// Base64CharIndex maps the character to its 6-bit value, with 255 meaning the
					// byte is not in the alphabet.
					global::System.Byte Base64Code = Base64CharIndex((char)InBuffer[ii]);
					if (Base64Code == 255)
					{
						result = 1;
						return result;
					}

					// The six bits of the code go, high to low, to bit positions l3 through l3 +
					// 5, where position p is bit 7 - (p % 8) of byte p >> 3. With l3 = 6, the top
					// two bits land in the low two bits of byte 0 and the remaining four in the
					// high nibble of byte 1.
					toEnd = (global::System.Int32)((l3 >> 3));
					toIn = (global::System.Int32)((l3 % 8));
					outArr[toEnd] = (global::System.Byte)(outArr[toEnd] | (global::System.Byte)(((Base64Code >> 5) & 1) << (7 - toIn)));
					toEnd = (global::System.Int32)(((l3 + 1) >> 3));
					toIn = (global::System.Int32)(((l3 + 1) % 8));
					outArr[toEnd] = (global::System.Byte)(outArr[toEnd] | (global::System.Byte)(((Base64Code >> 4) & 1) << (7 - toIn)));
					toEnd = (global::System.Int32)(((l3 + 2) >> 3));
					toIn = (global::System.Int32)(((l3 + 2) % 8));
					outArr[toEnd] = (global::System.Byte)(outArr[toEnd] | (global::System.Byte)(((Base64Code >> 3) & 1) << (7 - toIn)));
					toEnd = (global::System.Int32)(((l3 + 3) >> 3));
					toIn = (global::System.Int32)(((l3 + 3) % 8));
					outArr[toEnd] = (global::System.Byte)(outArr[toEnd] | (global::System.Byte)(((Base64Code >> 2) & 1) << (7 - toIn)));
					toEnd = (global::System.Int32)(((l3 + 4) >> 3));
					toIn = (global::System.Int32)(((l3 + 4) % 8));
					outArr[toEnd] = (global::System.Byte)(outArr[toEnd] | (global::System.Byte)(((Base64Code >> 1) & 1) << (7 - toIn)));
					toEnd = (global::System.Int32)(((l3 + 5) >> 3));
					toIn = (global::System.Int32)(((l3 + 5) % 8));
					outArr[toEnd] = (global::System.Byte)(outArr[toEnd] | (global::System.Byte)((Base64Code & 1) << (7 - toIn)));

					ii++;
					l3 += 6;

					while ((ii < inLen) && (((((global::System.Int32)(InBuffer[ii]) == 13)) || (((global::System.Int32)(InBuffer[ii]) == 10)))))
					{
						ii++;
					}
				}
			}

			// Only whole bytes count, so leftover bits from a partial final group are dropped.
			// Four characters give 24 bits and 3 bytes; two characters followed by "==" give 12
			// bits and 1 byte.
			OutSize = (global::System.Int32)((l3 >> 3));
			// The caller's array is reused only when its length already equals the decoded size;
			// otherwise OutBuffer is replaced by a new exact-size array. Callers must read
			// OutBuffer after the call rather than keep their old reference.
			if (OutSize != ((OutBuffer != null) ? ((global::System.Byte[])OutBuffer).Length : 0))
			{
				global::System.Byte[] tempArr = new global::System.Byte[OutSize];
				Move(outArr, 0, tempArr, 0, OutSize);
				OutBuffer = tempArr;
			}
			else
			{
				Move(outArr, 0, OutBuffer, 0, OutSize);
			}

			return result;
		}

		/// <summary>
		/// Encodes InBuffer to Base64 bytes by reading its bits six at a time, most significant
		/// first, and mapping each 6-bit value through EncArr. Bits past the end of the input read
		/// as zero, and '=' characters are appended until the character count is a multiple of
		/// four. Always returns true. A null or empty input produces OutSize 0.
		/// </summary>
		public static global::System.Boolean Base64Encode(global::System.Byte[] InBuffer, ref global::System.Byte[] OutBuffer, ref global::System.Int32 OutSize, [global::System.Runtime.InteropServices.DefaultParameterValue(true)] global::System.Boolean WrapLines)
		{
			global::System.Int32 inLen = (InBuffer != null) ? ((global::System.Byte[])InBuffer).Length : 0;

			// Capacity estimate: four output characters per three input bytes, plus four for
			// padding, plus one byte per 32 for line feeds when wrapping. For 48 input bytes this
			// is 68, grown to 70 with wrapping.
			OutSize = inLen * 4 / 3 + 4;
			if (WrapLines)
			{
				OutSize = OutSize + (OutSize >> 5);
			}

			global::System.Byte[] dest = new global::System.Byte[OutSize];
			global::System.UInt32 ii = 0;
			// toEnd is the input length in bits; ii advances six bits per output character.
			global::System.UInt32 toEnd = (global::System.UInt32)(inLen << 3);
			global::System.Int32 jj = 0;
			global::System.Boolean result = true;
			global::System.Byte outputted = 0;

			while (ii < toEnd)
			{
				global::System.Int32 toIn = (global::System.Int32)((ii >> 3));
				global::System.Int32 l4 = (global::System.Int32)((ii % 8));
				if (toIn >= inLen)
				{
					break;
				}

				// Each of the six bits is taken only if its byte index is still inside the input,
				// so the final partial group is filled with zero bits. A single input byte gives 8
				// bits, read at ii = 0 and ii = 6, so two characters are output; the second is
				// built from two real bits and four zeros.
				global::System.Byte val1 = (global::System.Byte)(((InBuffer[toIn] >> (7 - l4)) & 1) << 5);
				toIn = (global::System.Int32)(((ii + 1) >> 3));
				l4 = (global::System.Int32)(((ii + 1) % 8));
				if (toIn < inLen)
				{
					val1 = (global::System.Byte)(val1 | (global::System.Byte)(((InBuffer[toIn] >> (7 - l4)) & 1) << 4));
				}

				toIn = (global::System.Int32)(((ii + 2) >> 3));
				l4 = (global::System.Int32)(((ii + 2) % 8));
				if (toIn < inLen)
				{
					val1 = (global::System.Byte)(val1 | (global::System.Byte)(((InBuffer[toIn] >> (7 - l4)) & 1) << 3));
				}

				toIn = (global::System.Int32)(((ii + 3) >> 3));
				l4 = (global::System.Int32)(((ii + 3) % 8));
				if (toIn < inLen)
				{
					val1 = (global::System.Byte)(val1 | (global::System.Byte)(((InBuffer[toIn] >> (7 - l4)) & 1) << 2));
				}

				toIn = (global::System.Int32)(((ii + 4) >> 3));
				l4 = (global::System.Int32)(((ii + 4) % 8));
				if (toIn < inLen)
				{
					val1 = (global::System.Byte)(val1 | (global::System.Byte)(((InBuffer[toIn] >> (7 - l4)) & 1) << 1));
				}

				toIn = (global::System.Int32)(((ii + 5) >> 3));
				l4 = (global::System.Int32)(((ii + 5) % 8));
				if (toIn < inLen)
				{
					val1 = (global::System.Byte)(val1 | (global::System.Byte)((InBuffer[toIn] >> (7 - l4)) & 1));
				}

				// EncArr maps the 6-bit value 0..63 to the output character.
				dest[jj] = (global::System.Byte)EncArr[val1];

				ii += 6;
				jj++;
				outputted++;

				// After every 64 characters a line feed (byte 10) is inserted, but only when more
				// input bits remain, so no line feed follows the last line. 64 is a multiple of
				// four, so resetting outputted here does not upset the padding count below.
				if ((WrapLines) && (ii < toEnd) && (outputted == 64))
				{
					dest[jj] = 10;
					outputted = 0;
					jj++;
				}
			}

			// Pads the last group to four characters: 1 input byte gives 2 characters and "==",
			// and 2 bytes give 3 characters and "=". Without wrapping, outputted is a byte that
			// wraps at 256, which is also a multiple of four, so the remainder stays correct.
			while (outputted % 4 != 0)
			{
				dest[jj] = 61;
				jj++;
				outputted++;
			}

			OutSize = jj;
			// Same reuse-or-replace rule for OutBuffer as in Base64Decode.
			if (OutSize != ((OutBuffer != null) ? ((global::System.Byte[])OutBuffer).Length : 0))
			{
				global::System.Byte[] temp = new global::System.Byte[OutSize];
				Move(dest, 0, temp, 0, OutSize);
				OutBuffer = temp;
			}
			else
			{
				Move(dest, 0, OutBuffer, 0, OutSize);
			}

			return result;
		}

		/// <summary>
		/// Returns "" for null or empty text. Otherwise it converts the text with BytesOfString,
		/// encodes it, and turns the encoded bytes back into a string with StringOfBytes.
		/// </summary>
		public static global::System.String Base64EncodeString(global::System.String InText, [global::System.Runtime.InteropServices.DefaultParameterValue(true)] global::System.Boolean WrapLines)
		{
			if ((InText == null) || (((global::System.String)(InText)).Length == 0))
			{
				return "";
			}

			// This pre-sized buffer is replaced inside Base64Encode whenever its length differs
			// from the encoded size, and OutSize is overwritten there too.
			global::System.Int32 OutSize = (global::System.Int32)((((global::System.String)(InText)).Length * 2));
			global::System.Byte[] OutBuf = null;
			SetLength(ref OutBuf, OutSize);

			Base64Encode(BytesOfString(InText), ref OutBuf, ref OutSize, WrapLines);
			return StringOfBytes(OutBuf);
		}

		/// <summary>
		/// Returns "" for null or empty text. Otherwise it decodes the bytes of the text and turns
		/// the result back into a string. The return code of Base64Decode is not examined here;
		/// when decoding stops at a character outside the alphabet, OutBuf is still null when
		/// passed to StringOfBytes.
		/// </summary>
		public static global::System.String Base64DecodeString(global::System.String InText)
		{
			if ((InText == null) || (((global::System.String)(InText)).Length == 0))
			{
				return "";
			}

			global::System.Int32 OutSize = ((global::System.String)(InText)).Length;
			global::System.Byte[] OutBuf = null;

			Base64Decode(BytesOfString(InText), ref OutBuf, ref OutSize);

			return StringOfBytes(OutBuf);
		}

		/// <summary>
		/// Copies with Buffer.BlockCopy, so offsets and Size are byte counts, not element counts,
		/// and both arrays must have primitive element types. A null source or destination, or a
		/// zero Size, makes the call do nothing.
		/// </summary>
		public static void Move(global::System.Array Src, global::System.Int32 SrcOffset, global::System.Array Dst, global::System.Int32 DstOffset, global::System.Int32 Size)
		{
			if (((Src == null) || (Dst == null)) || (Size == 0))
			{
				return;
			}

			System.Buffer.BlockCopy(Src, SrcOffset, Dst, DstOffset, Size);
		}

		/// <summary>
		/// Resets Count elements from StartIndex to their default value, which is zero for numeric
		/// arrays.
		/// </summary>
		public static void ZeroMemory(global::System.Array X, global::System.Int32 StartIndex, global::System.Int32 Count)
		{
			global::System.Array.Clear(X, StartIndex, Count);
		}

		/// <summary>
		/// X must not be null, since its Length is read to clear the whole array.
		/// </summary>
		public static void ZeroMemory(global::System.Array X)
		{
			global::System.Array.Clear(X, 0, X.Length);
		}

		/// <summary>
		/// Writes Value into elements FirstIndex through FirstIndex + Count - 1 via Array.SetValue,
		/// so Value must suit the element type. The byte and UInt32 overloads below do the same
		/// with direct stores.
		/// </summary>
		public static void FillChar(global::System.Array X, global::System.Int32 Count, global::System.Object Value, [global::System.Runtime.InteropServices.DefaultParameterValue(0)] global::System.Int32 FirstIndex)
		{


			for (global::System.Int32 ii = FirstIndex; ii < FirstIndex + Count; ii += 1)
			{
				X.SetValue(Value, ii);
			}
		}

		public static void FillChar(global::System.Byte[] X, global::System.Int32 Count, global::System.Byte Value, global::System.Int32 FirstIndex = 0)
		{


			for (global::System.Int32 ii = FirstIndex; ii < FirstIndex + Count; ii += 1)
			{
				X[ii] = Value;
			}
		}

		public static void FillChar(global::System.UInt32[] X, global::System.Int32 Count, global::System.UInt32 Value, [global::System.Runtime.InteropServices.DefaultParameterValue(0)] global::System.Int32 FirstIndex)
		{


			for (global::System.Int32 ii = FirstIndex; ii < FirstIndex + Count; ii += 1)
			{
				X[ii] = Value;
			}
		}

		/// <summary>
		/// True when both arrays have the same length and the same bytes. Null counts as length
		/// zero, so null compares equal to an empty array.
		/// </summary>
		public static global::System.Boolean CompareMem(global::System.Byte[] Mem1, global::System.Byte[] Mem2)
		{
			global::System.Int32 len1 = (Mem1 != null) ? ((global::System.Byte[])Mem1).Length : 0;
			global::System.Int32 len2 = (Mem2 != null) ? ((global::System.Byte[])Mem2).Length : 0;

			if (len1 != len2)
			{
				return false;
			}

			for (global::System.Int32 ii = 0; ii < len1; ii += 1)
			{
				if ((global::System.Int32)(Mem1[ii]) != (global::System.Int32)(Mem2[ii]))
				{
					return false;
				}
			}

			return true;
		}

		/// <summary>
		/// Compares the tail of Mem1 from Offset1 with the tail of Mem2 from Offset2; the tails
		/// must be of equal length to match. For example, {9, 1, 2} from offset 1 equals {1, 2}
		/// from offset 0.
		/// </summary>
		public static global::System.Boolean CompareMem(global::System.Byte[] Mem1, global::System.Int32 Offset1, global::System.Byte[] Mem2, global::System.Int32 Offset2)
		{
			global::System.Int32 len1 = (Mem1 != null) ? ((global::System.Byte[])Mem1).Length : 0;
			global::System.Int32 len2 = (Mem2 != null) ? ((global::System.Byte[])Mem2).Length : 0;

			if ((len1 - Offset1) != (len2 - Offset2))
			{
				return false;
			}

			global::System.Int32 toEnd;
			global::System.Int32 toIn;
			for (toEnd = Offset1; toEnd < len1; toEnd += 1)
			{
				toIn = toEnd - Offset1 + Offset2;
				if ((global::System.Int32)(Mem1[toEnd]) != (global::System.Int32)(Mem2[toIn]))
				{
					return false;
				}
			}

			return true;
		}

		/// <summary>
		/// Compares exactly Size bytes starting at each offset; bytes beyond that window are
		/// ignored. Returns false when either array has fewer than Size bytes after its offset.
		/// </summary>
		public static global::System.Boolean CompareMem(global::System.Byte[] Mem1, global::System.Int32 Offset1, global::System.Byte[] Mem2, global::System.Int32 Offset2, global::System.Int32 Size)
		{
			global::System.Int32 toIn;


			if ((((Mem1 != null) ? ((global::System.Byte[])Mem1).Length : 0) - Offset1) < Size)
			{
				return false;
			}

			if ((((Mem2 != null) ? ((global::System.Byte[])Mem2).Length : 0) - Offset2) < Size)
			{
				return false;
			}

			for (global::System.Int32 ii = Offset1; ii < Offset1 + Size; ii += 1)
			{
				toIn = ii - Offset1 + Offset2;
				if (Mem1[ii] != Mem2[toIn])
				{
					return false;
				}
			}

			return true;
		}

		/// <summary>
		/// Two digests are equal when all four 32-bit words match.
		/// </summary>
		public static global::System.Boolean CompareMD128(TMessageDigest128 M1, TMessageDigest128 M2)
		{
			return ((((global::System.UInt32)(M1.A) == (global::System.UInt32)(M2.A)) && ((global::System.UInt32)(M1.B) == (global::System.UInt32)(M2.B))) && ((global::System.UInt32)(M1.C) == (global::System.UInt32)(M2.C))) && ((global::System.UInt32)(M1.D) == (global::System.UInt32)(M2.D));
		}

		/// <summary>
		/// Two digests are equal when all five 32-bit words match.
		/// </summary>
		public static global::System.Boolean CompareMD160(TMessageDigest160 M1, TMessageDigest160 M2)
		{
			return (((((global::System.UInt32)(M1.A) == (global::System.UInt32)(M2.A)) && ((global::System.UInt32)(M1.B) == (global::System.UInt32)(M2.B))) && ((global::System.UInt32)(M1.C) == (global::System.UInt32)(M2.C))) && ((global::System.UInt32)(M1.D) == (global::System.UInt32)(M2.D))) && ((global::System.UInt32)(M1.E) == (global::System.UInt32)(M2.E));
		}

		/// <summary>
		/// Sets the caller's variable to null before calling Dispose, so the variable is cleared
		/// even if Dispose throws. An object that is not IDisposable is only dropped, and a null
		/// variable is left as it is.
		/// </summary>
		public static void FreeAndNil(ref global::System.Object Obj)
		{
			global::System.Object tempObj = Obj;
			if (tempObj == null)
			{
				return;
			}

			Obj = null;

			if (tempObj is global::System.IDisposable)
			{
				(tempObj as global::System.IDisposable).Dispose();
			}
		}

		/// <summary>
		/// Maps an encoded OID to a numeric password-based encryption code by testing the known
		/// OIDs in turn with CompareContent. An unknown OID gives 32767. Each code returned here
		/// maps back to the same OID in GetOIDByPBEAlgorithm.
		/// </summary>
		public static int GetPBEAlgorithmByOID(byte[] OID)
		{
			int result;
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBE_SHA1_3DES.Data))
			{
				result = 29187;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBE_SHA1_RC4_128.Data))
			{
				result = 29185;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBE_SHA1_RC4_40.Data))
			{
				result = 29186;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBE_SHA1_RC2_128.Data))
			{
				result = 29188;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBE_SHA1_RC2_40.Data))
			{
				result = 29189;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBE_MD2_DES.Data))
			{
				result = 29217;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBE_MD2_RC2.Data))
			{
				result = 29218;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBE_MD5_DES.Data))
			{
				result = 29219;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBE_MD5_RC2.Data))
			{
				result = 29220;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBE_SHA1_DES.Data))
			{
				result = 29221;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBE_SHA1_RC2.Data))
			{
				result = 29222;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBES2.Data))
			{
				result = 29250;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_PBKDF2.Data))
			{
				result = 29266;
				return result;
			}
			result = 32767;
			return result;
		}

		/// <summary>
		/// Reverse of GetPBEAlgorithmByOID for its thirteen codes; any other code returns
		/// EmptyBuffer.
		/// </summary>
		public static byte[] GetOIDByPBEAlgorithm(int Algorithm)
		{
			int num = Algorithm;
			byte[] result;
			if (num != 29187)
			{
				if (num != 29185)
				{
					if (num != 29186)
					{
						if (num != 29188)
						{
							if (num != 29189)
							{
								if (num != 29217)
								{
									if (num != 29218)
									{
										if (num != 29219)
										{
											if (num != 29220)
											{
												if (num != 29221)
												{
													if (num != 29222)
													{
														if (num != 29250)
														{
															if (num != 29266)
															{
																result = EmptyBuffer;
															}
															else
															{
																result = (byte[])SBConstants.__Global.SB_OID_PBKDF2;
															}
														}
														else
														{
															result = (byte[])SBConstants.__Global.SB_OID_PBES2;
														}
													}
													else
													{
														result = (byte[])SBConstants.__Global.SB_OID_PBE_SHA1_RC2;
													}
												}
												else
												{
													result = (byte[])SBConstants.__Global.SB_OID_PBE_SHA1_DES;
												}
											}
											else
											{
												result = (byte[])SBConstants.__Global.SB_OID_PBE_MD5_RC2;
											}
										}
										else
										{
											result = (byte[])SBConstants.__Global.SB_OID_PBE_MD5_DES;
										}
									}
									else
									{
										result = (byte[])SBConstants.__Global.SB_OID_PBE_MD2_RC2;
									}
								}
								else
								{
									result = (byte[])SBConstants.__Global.SB_OID_PBE_MD2_DES;
								}
							}
							else
							{
								result = (byte[])SBConstants.__Global.SB_OID_PBE_SHA1_RC2_40;
							}
						}
						else
						{
							result = (byte[])SBConstants.__Global.SB_OID_PBE_SHA1_RC2_128;
						}
					}
					else
					{
						result = (byte[])SBConstants.__Global.SB_OID_PBE_SHA1_RC4_40;
					}
				}
				else
				{
					result = (byte[])SBConstants.__Global.SB_OID_PBE_SHA1_RC4_128;
				}
			}
			else
			{
				result = (byte[])SBConstants.__Global.SB_OID_PBE_SHA1_3DES;
			}
			return result;
		}

		/// <summary>
		/// Maps a public-key algorithm OID to a code. Both RSA OIDs give 0, either DSA OID gives 4,
		/// DH gives 6, RSAPSS 11, RSAOAEP 12, and anything else 32767.
		/// </summary>
		public static int GetPKAlgorithmByOID(byte[] OID)
		{
			int result;
			if (CompareContent(OID, SBConstants.__Global.SB_OID_RSAENCRYPTION.Data) || CompareContent(OID, SBConstants.__Global.SB_OID_EA_RSA.Data))
			{
				result = 0;
			}
			else if (!(CompareContent(OID, SBConstants.__Global.SB_OID_DSA.Data) || CompareContent(OID, SBConstants.__Global.SB_OID_DSA_ALT.Data)))
			{
				if (CompareContent(OID, SBConstants.__Global.SB_OID_DH.Data))
				{
					result = 6;
				}
				else if (CompareContent(OID, SBConstants.__Global.SB_OID_RSAPSS.Data))
				{
					result = 11;
				}
				else if (CompareContent(OID, SBConstants.__Global.SB_OID_RSAOAEP.Data))
				{
					result = 12;
				}
				else
				{
					result = 32767;
				}
			}
			else
			{
				result = 4;
			}
			return result;
		}

		/// <summary>
		/// Reverse lookup that also accepts 29697, 29698 and 29703 as aliases for 0, 4 and 6;
		/// unknown codes return EmptyBuffer. Round trips through GetPKAlgorithmByOID are not exact
		/// for the alternate OIDs: EA_RSA maps to 0 and comes back as RSAENCRYPTION, and DSA_ALT
		/// comes back as DSA.
		/// </summary>
		public static byte[] GetOIDByPKAlgorithm(int Algorithm)
		{
			byte[] result;
			if (Algorithm != 0 && Algorithm != 29697)
			{
				if (Algorithm != 4 && Algorithm != 29698)
				{
					if (Algorithm != 6 && Algorithm != 29703)
					{
						if (Algorithm != 11)
						{
							if (Algorithm != 12)
							{
								result = EmptyBuffer;
							}
							else
							{
								result = (byte[])SBConstants.__Global.SB_OID_RSAOAEP;
							}
						}
						else
						{
							result = (byte[])SBConstants.__Global.SB_OID_RSAPSS;
						}
					}
					else
					{
						result = (byte[])SBConstants.__Global.SB_OID_DH;
					}
				}
				else
				{
					result = (byte[])SBConstants.__Global.SB_OID_DSA;
				}
			}
			else
			{
				result = (byte[])SBConstants.__Global.SB_OID_RSAENCRYPTION;
			}
			return result;
		}

		/// <summary>
		/// Maps a signature algorithm OID to a code, testing in order and returning on the first
		/// match. Two SHA-1 RSA OIDs share code 3 and two SHA-1 DSA OIDs share code 5. The plain
		/// RSAENCRYPTION OID gives 0, and an unmatched OID gives 32767.
		/// </summary>
		public static int GetSigAlgorithmByOID(byte[] OID)
		{
			int result;
			if (CompareContent(OID, SBConstants.__Global.SB_OID_RSAENCRYPTION.Data))
			{
				result = 0;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_MD2_RSAENCRYPTION.Data))
			{
				result = 1;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_MD5_RSAENCRYPTION.Data))
			{
				result = 2;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA1_RSAENCRYPTION.Data))
			{
				result = 3;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA1_RSAENCRYPTION2.Data))
			{
				result = 3;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_RSAPSS.Data))
			{
				result = 11;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA1_DSA.Data) || CompareContent(OID, SBConstants.__Global.SB_OID_DSA_SHA1_ALT.Data))
			{
				result = 5;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_DSA.Data))
			{
				result = 4;
				return result;
			}
			// The SHA-2 RSA OIDs come from SB_CERT_OID_ fields reached without the SBConstants
			// prefix; they give codes 7 through 10 in order of digest size.
			if (CompareContent(OID, SB_CERT_OID_SHA224_RSAENCRYPTION.Data))
			{
				result = 7;
				return result;
			}
			if (CompareContent(OID, SB_CERT_OID_SHA256_RSAENCRYPTION.Data))
			{
				result = 8;
				return result;
			}
			if (CompareContent(OID, SB_CERT_OID_SHA384_RSAENCRYPTION.Data))
			{
				result = 9;
				return result;
			}
			if (CompareContent(OID, SB_CERT_OID_SHA512_RSAENCRYPTION.Data))
			{
				result = 10;
				return result;
			}
			if (CompareContent(OID, SBConstants.__Global.SB_OID_RSASIGNATURE_RIPEMD160.Data))
			{
				result = 13;
				return result;
			}
			result = 32767;
			return result;
		}
	}
}
