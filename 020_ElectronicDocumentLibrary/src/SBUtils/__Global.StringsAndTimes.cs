/*
 * Static helpers convert between strings, byte arrays, hex text and marshalled structures, and
 * copy, join, compare and search byte buffers. They also translate DateTime values to and from the
 * compact UTCTime and GeneralizedTime text forms. Most helpers treat a null array or string as
 * empty. Several return the shared EmptyBuffer instead of allocating when the input is empty. The
 * UTF-8 and wide-string helpers depend on the shared FStringConverter being assigned before they
 * are called. Each ...ToDateTime parser calls its matching ...ToDate and ...ToTime parsers and
 * merges their fields.
 */
using System;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using System.Drawing;
using System.Collections;
using System.Security.Cryptography;

namespace SBUtils
{
	public partial class __Global
	{
		/// <summary>
		/// Parses a signed decimal integer into V. Code is 0 on success; otherwise it is the
		/// 1-based position of the offending character, and V is reset to 0. An empty string or a
		/// lone sign gives Code 1.
		/// </summary>
		public static void Val(string S, ref int V, ref int Code)
		{
			int Len = 0, I = 0;
			int Digit = 0;
			int Base = 0;
			int Mx = 0;
			int My = 0;
			V = 0;
			Code = 0;
			Len = S.Length;
			if (Len == 0)
			{
				Code = 1;
				return;
			}
			// Mx and My bound the next step so V * 10 + Digit cannot pass 2147483647, which is
			// 214748364 * 10 + 7. A leading minus raises the last-digit limit to 8 so the
			// magnitude 2147483648 is also accepted.
			Base = 1;
			Mx = 214748364;
			My = 7;
			I = 0;
			if (S[I] == '+' || S[I] == '-') 
			{
				if (Len == 1)
				{
					Code = 1;
					return;
				}
				if (S[I] == '-')
				{
					Base = -Base;
					Mx = 214748364;
					My = 8;
				}
				I++;
			}
			while (I < Len) 
			{
				Digit = S[I] - xSEQUENCE;
				if (Digit < 0 || Digit > 9 || V > Mx || V == Mx && Digit > My)
				{
					V = 0;
					Code = I - 0 + 1;
					return;
				}
				V = V * 0xA + Digit;
				I++;
			}
			// The sign is applied only after all digits are accumulated as a positive magnitude.
			V = Base * V;
		}

		/// <summary>
		/// Builds two hex characters per byte, high nibble first, by indexing UpperAlphabet with
		/// each nibble. A null buffer yields an empty string.
		/// </summary>
		public static string BinaryToString(byte[] Buffer)
		{
			string result = "";
			int Len = 0;
			char[] Asc2 = null;
			int I = 0;
			string Hex = null;
			Len = Buffer == null ? 0 : Buffer.Length;
			Asc2 = new char[Len * 2];
			Hex = UpperAlphabet;
			{
				int stop = --Len;
				if (stop >= I)
				{
					stop++;
					do
					{
						Asc2[I * 2] = Hex[(Buffer[I] >> 4) + 0];
						Asc2[I * 2 + 1] = Hex[(Buffer[I] & 0xF) + 0];
						I++;
					} while (I != stop);
				}
			}
			result = new string(Asc2);
			return result;
		}

		/// <summary>
		/// Decodes hex text into a caller-supplied Buffer. It returns false for odd-length text.
		/// When Size is too small, it also returns false and sets Size to the required byte count,
		/// so a caller can size the buffer and call again. For example, "0A1B" needs Size of at
		/// least 2.
		/// </summary>
		public static bool StringToBinary(string S, ref byte[] Buffer, ref int Size)
		{
			bool result = false;
			int I = 0;
			if ((S == null ? 0 : S.Length % 2) == 1)
			{
				return result;
			}
			if (Size < (S == null ? 0 : S.Length) >> 1)
			{
				Size = (S == null ? 0 : S.Length) >> 1;
				return result;
			}
			Size = (S == null ? 0 : S.Length) >> 1;
			{
				int stop = Size - 1;
				if (stop >= 0)
				{
					stop++;
					do
					{
						// Each output byte combines the fo values of characters 2I and 2I+1 as
						// high and low nibble.
						Buffer[I] = (byte) (fo((byte) S[(I << 1) + 0]) << 4 | fo((byte) S[(I << 1) + 1 + 0]));
						I++;
					} while (I != stop);
				}
			}
			return true;
		}

		/// <summary>
		/// Marshals the structure into a temporary unmanaged block and copies that block out as
		/// bytes. The finally block frees the block even if marshalling throws.
		/// </summary>
		public static byte[] StructureToByteArray(object Struct)
		{
			byte[] Result = null;
			IntPtr StructPtr = Marshal.AllocHGlobal(Marshal.SizeOf(Struct.GetType()));
			try
			{
				Marshal.StructureToPtr(Struct, StructPtr, false);
				Result = new byte[Marshal.SizeOf(Struct.GetType())];
				Marshal.Copy(StructPtr, Result, 0, Result == null ? 0 : Result.Length);
			}
			finally
			{
				Marshal.FreeHGlobal(StructPtr);
			}
			return Result;
		}

		/// <summary>
		/// Reverse of StructureToByteArray: copies exactly Marshal.SizeOf(AType) bytes into
		/// unmanaged memory and marshals them into a new boxed instance. Marshal.Copy throws if
		/// Bytes is shorter than that size.
		/// </summary>
		public static object ByteArrayToStructure(byte[] Bytes, Type AType)
		{
			object result = null;
			int Size = Marshal.SizeOf(AType);
			IntPtr Ptr = Marshal.AllocHGlobal(Size);
			try
			{
				Marshal.Copy(Bytes, 0, Ptr, Size);
				result = Marshal.PtrToStructure(Ptr, AType);
			}
			finally
			{
				Marshal.FreeHGlobal(Ptr);
			}
			return result;
		}

		public static string StringOfBytes(byte[] ASrc)
		{
			return new string(ByteArrayToCharArray(ASrc));
		}

		public static string StringOfBytes(byte[] ASrc, int ALow, int ALen)
		{
			return new string(ByteArrayToCharArray(ASrc, ALow, ALen));
		}

		/// <summary>
		/// Stores the low 8 bits of each character, so characters above 255 lose their high byte. A
		/// null string gives an empty array.
		/// </summary>
		public static byte[] BytesOfString(string AStr)
		{
			byte[] result = new byte[AStr == null ? 0 : AStr.Length];
			int I = 0;
			{
				int stop = (result == null ? 0 : result.Length) - 1;
				if (stop >= I)
				{
					stop++;
					do
					{
						result[I] = (byte) AStr[I];
						I++;
					} while (I != stop);
				}
			}
			return result;
		}

		/// <summary>
		/// Encodes with the platform default code page; null or empty input returns the shared
		/// EmptyBuffer rather than a new array.
		/// </summary>
		public static byte[] StrToDefEncoding(string AStr)
		{
			byte[] result;
			if (AStr != null && AStr != "")
				result = Encoding.Default.GetBytes(AStr);
			else
				result = EmptyBuffer;
			return result;
		}

		public static string DefEncodingToStr(byte[] ASrc)
		{
			string result;
			if (ASrc != null && (ASrc == null ? 0 : ASrc.Length) > 0)
				result = Encoding.Default.GetString(ASrc);
			else
				result = "";
			return result;
		}

		public static byte[] GetByteArrayFromByte(byte Value)
		{
			byte[] result = {0};
			result[0] = Value;
			return result;
		}

		/// <summary>
		/// Produces little-endian order: low byte first.
		/// </summary>
		public static byte[] GetByteArrayFromWord(ushort Value)
		{
			byte[] result = {0, 0};
			result[0] = (byte) (Value & 0xFF);
			result[1] = (byte) (Value >> 8);
			return result;
		}

		/// <summary>
		/// Unlike the word version, indexes 1 to 3 hold bits 16-23, 8-15 and 0-7, most significant
		/// first. Index 0 takes the value shifted right by HoursPerDay.
		/// </summary>
		public static byte[] GetByteArrayFromDWord(uint Value)
		{
			byte[] result = {0, 0, 0, 0};
			result[0] = (byte) (Value >> HoursPerDay);
			result[1] = (byte) (Value >> 16 & 0xFF);
			result[2] = (byte) (Value >> 8 & 0xFF);
			result[3] = (byte) (Value & 0xFF);
			return result;
		}

		/// <summary>
		/// Case-sensitive comparison through String.Compare, which uses the current culture.
		/// </summary>
		public static int CompareStr(string S1, string S2)
		{
			return String.Compare(S1, S2, false);
		}

		/// <summary>
		/// Lexicographic byte comparison returning -1, 0 or 1, with null treated as empty. When one
		/// array is a prefix of the other, the shorter one sorts first, so [1,2] against [1,2,0]
		/// gives -1.
		/// </summary>
		public static int CompareArr(byte[] S1, byte[] S2)
		{
			int result = 0;
			int Index = 0;
			int Len = Math.Min(S1 == null ? 0 : S1.Length, S2 == null ? 0 : S2.Length);
			for (Index = 0; Index < Len; Index++)
			{
				if (S1[Index] < S2[Index])
				{
					result = -1;
					return result;
				}
				else if (S2[Index] < S1[Index])
				{
					result = 1;
					return result;
				}
			}
			if ((S2 == null ? 0 : S2.Length) > (S1 == null ? 0 : S1.Length))
				result = -1;
			else if ((S1 == null ? 0 : S1.Length) > (S2 == null ? 0 : S2.Length))
				result = 1;
			return result;
		}

		/// <summary>
		/// Pads with leading zeros up to Digits but never truncates. Convert.ToString gives
		/// lowercase digits, so IntToHex(255, 4) is "00ff". A negative value gives its 8-digit
		/// two's-complement form, such as "ffffffff" for -1.
		/// </summary>
		public static string IntToHex(int Value, int Digits)
		{
			string result = Convert.ToString(Value, 16);
			while ((result == null ? 0 : result.Length) < Digits)
				result = "0" + result;
			return result;
		}

		/// <summary>
		/// This and the next three converters only forward to FStringConverter and throw
		/// EUnicodeError when it has not been assigned.
		/// </summary>
		public static byte[] StrToUTF8(string AStr)
		{
			byte[] result;
			if (FStringConverter != null)
				result = FStringConverter.StrToUtf8(AStr);
			else
				throw new EUnicodeError(SUnicodeNotInitialized);
			return result;
		}

		public static string UTF8ToStr(byte[] ASrc)
		{
			string result;
			if (FStringConverter != null)
				result = FStringConverter.Utf8ToStr(ASrc);
			else
				throw new EUnicodeError(SUnicodeNotInitialized);
			return result;
		}

		public static byte[] StrToWideStr(string AStr)
		{
			byte[] result;
			if (FStringConverter != null)
				result = FStringConverter.StrToWideStr(AStr);
			else
				throw new EUnicodeError(SUnicodeNotInitialized);
			return result;
		}

		public static string WideStrToStr(byte[] ASrc)
		{
			string result;
			if (FStringConverter != null)
				result = FStringConverter.WideStrToStr(ASrc);
			else
				throw new EUnicodeError(SUnicodeNotInitialized);
			return result;
		}

		/// <summary>
		/// Swaps the bytes of each 2-byte unit, so [0x41,0x00] becomes [0x00,0x41]. With an odd
		/// length, the loop stops before the last byte and never copies it into the result.
		/// </summary>
		public static byte[] LittleEndianToBigEndianUnicode(byte[] Data)
		{
			byte[] result = null;
			int i = 0;
			SetLength(ref result, Data == null ? 0 : Data.Length);
			while (i < (Data == null ? 0 : Data.Length) - 1)
			{
				result[i] = Data[i + 1];
				result[i + 1] = Data[i];
				i = i + 2;
			}
			return result;
		}

		/// <summary>
		/// Uses AnsiEncoding; empty or null input returns the shared EmptyBuffer.
		/// </summary>
		public static byte[] BytesOf(string Val)
		{
			byte[] result;
			if ((Val == null ? 0 : Val.Length) > 0)
				result = AnsiEncoding.GetBytes(Val);
			else
				result = EmptyBuffer;
			return result;
		}

		/// <summary>
		/// Returns a copy through CloneBuffer, so empty input also yields the shared EmptyBuffer.
		/// </summary>
		public static byte[] BytesOf(byte[] Val)
		{
			byte[] result;
			result = CloneBuffer(Val);
			return result;
		}

		public static byte[] BytesOf(char Val)
		{
			return BytesOf(new string(Val, 1));
		}

		public static byte[] BytesOf(byte Val)
		{
			byte[] result = {0};
			result[0] = Val;
			return result;
		}

		public static string StringOf(byte[] Bytes)
		{
			string result;
			if ((Bytes == null ? 0 : Bytes.Length) > 0)
				result = AnsiEncoding.GetString(Bytes, 0, Bytes == null ? 0 : Bytes.Length);
			else
				result = "";
			return result;
		}

		public static string WideStringOf(byte[] Value)
		{
			string result;
			if ((Value == null ? 0 : Value.Length) > 0)
				result = Encoding.Unicode.GetString(Value);
			else
				result = "";
			return result;
		}

		public static byte[] WideBytesOf(string Value)
		{
			byte[] result;
			if ((Value == null ? 0 : Value.Length) > 0)
				result = Encoding.Unicode.GetBytes(Value);
			else
				result = EmptyBuffer;
			return result;
		}

		/// <summary>
		/// Trims the list from the end or pads it with null entries until Count equals NewSize. For
		/// example, Count 3 and NewSize 5 appends two nulls.
		/// </summary>
		public static void SetArrayListSize(ArrayList Arr, int NewSize)
		{
			if (Arr.Count > NewSize)
				Arr.RemoveRange(NewSize, Arr.Count - NewSize);
			else
			{
				int stop = NewSize - 1;
				int I = Arr.Count;
				if (I <= stop)
				{
					stop++;
					do
					{
						Arr.Add(null);
						I++;
					} while (I != stop);
				}
			}
		}

		/// <summary>
		/// Always allocates a new array of the combined length; a null part contributes zero bytes
		/// at its position.
		/// </summary>
		public static byte[] SBConcatBuffers(byte[] Buf1, byte[] Buf2)
		{
			byte[] result;
			result = new byte[(Buf1 == null ? 0 : Buf1.Length) + (Buf2 == null ? 0 : Buf2.Length)];
			Move((Buf1 as Array), 0, (result as Array), 0, Buf1 == null ? 0 : Buf1.Length);
			Move((Buf2 as Array), 0, (result as Array), Buf1 == null ? 0 : Buf1.Length, Buf2 == null ? 0 : Buf2.Length);
			return result;
		}

		/// <summary>
		/// Appends a single byte, so the result is always one longer than Buf1.
		/// </summary>
		public static byte[] SBConcatBuffers(byte[] Buf1, byte Buf2)
		{
			int len = Buf1 == null ? 0 : Buf1.Length;
			byte[] result = new byte[len + 1];
			if (len > 0)
				Buffer.BlockCopy(Buf1 as Array, 0, result as Array, 0, len);
			result[len] = Buf2;
			return result;
		}

		public static byte[] SBConcatBuffers(byte[] Buf1, byte[] Buf2, byte[] Buf3)
		{
			int len1 = Buf1 == null ? 0 : Buf1.Length;
			int len2 = Buf2 == null ? 0 : Buf2.Length;
			int len3 = Buf3 == null ? 0 : Buf3.Length;
			byte[] result = new byte[len1 + len2 + len3];
			if (len1 > 0)
				Buffer.BlockCopy(Buf1 as Array, 0, result as Array, 0, len1);
			if (len2 > 0)
				Buffer.BlockCopy(Buf2 as Array, 0, result as Array, len1, len2);
			if (len3 > 0)
				Buffer.BlockCopy(Buf3 as Array, 0, result as Array, len1 + len2, len3);
			return result;
		}

		/// <summary>
		/// Makes two passes: the first sums all lengths to size the result once, and the second
		/// copies each buffer at the running offset Pos. Null entries count as zero length in both
		/// passes.
		/// </summary>
		public static byte[] SBConcatMultipleBuffers(byte[][] Buffers)
		{
			byte[] result = null;
			int Size = 0;
			int Pos = 0;
			int I = 0;
			{
				int stop = (Buffers == null ? 0 : Buffers.Length) - 1;
				if (stop >= I)
				{
					stop++;
					do
					{
						Size = Size + (Buffers[I] == null ? 0 : Buffers[I].Length);
						I++;
					} while (I != stop);
				}
			}
			result = new byte[Size];
			I = 0;
			{
				int stop = (Buffers == null ? 0 : Buffers.Length) - 1;
				if (stop >= I)
				{
					stop++;
					do
					{
						Size = (Buffers[I] == null ? 0 : Buffers[I].Length);
						Move((Buffers[I] as Array), 0, (result as Array), Pos, Size);
						Pos += Size;
						I++;
					} while (I != stop);
				}
			}
			return result;
		}

		/// <summary>
		/// Null or empty input returns the shared EmptyBuffer instance instead of a fresh array.
		/// </summary>
		public static byte[] CloneBuffer(byte[] Arr)
		{
			byte[] result;
			if (Arr == null || (Arr == null ? 0 : Arr.Length) == 0)
				result = EmptyBuffer;
			else
			{
				result = new byte[Arr == null ? 0 : Arr.Length];
				if ((Arr == null ? 0 : Arr.Length) > 0)
					Move((Arr as Array), 0, (result as Array), 0, Arr == null ? 0 : Arr.Length);
			}
			return result;
		}

		/// <summary>
		/// Copies Count bytes starting at StartIndex; a null source or zero Count returns
		/// EmptyBuffer.
		/// </summary>
		public static byte[] CloneBuffer(byte[] Arr, int StartIndex, int Count)
		{
			byte[] result;
			if (Arr == null || Count == 0)
				result = EmptyBuffer;
			else
			{
				result = new byte[Count];
				if (Count > 0)
					Move((Arr as Array), StartIndex, (result as Array), 0, Count);
			}
			return result;
		}

		/// <summary>
		/// Copies Size bytes from unmanaged memory at Arr into a new managed array.
		/// </summary>
		public static byte[] CloneBuffer(IntPtr Arr, int Size)
		{
			byte[] result = null;
			SetLength(ref result, Size);
			if (Size > 0)
				Marshal.Copy(Arr, result, 0, Size);
			return result;
		}

		public static byte[] CloneArray(byte[] Arr)
		{
			byte[] result;
			result = CloneBuffer(Arr);
			return result;
		}

		/// <summary>
		/// Reads the date part of YYMMDD... text. Input shorter than 6 characters returns
		/// DateTime(0). Two-digit years 50 to 99 add 1900, and 00 to 49 add 2000. Month and day are
		/// passed to StrToIntDef with 1 as the fallback argument.
		/// </summary>
		public static System.DateTime UTCTimeToDate(string UTCTime)
		{
			System.DateTime result = default(System.DateTime);
			ushort Year = 0, Month = 0, Day = 0;
			string Str = null;
			if ((UTCTime == null ? 0 : UTCTime.Length) < 6)
			{
				result = new System.DateTime(0);
				return result;
			}
			Str = UTCTime.Substring(0, 2);
			Year = (ushort) (0+StrToIntDef(Str, 0));
			if (Year >= 50)
				Year = (ushort) (1900 + Year);
			else
				Year = (ushort) (2000 + Year);
			Str = UTCTime.Substring(2, 2);
			Month = (ushort)StrToIntDef(Str, 1);
			Str = UTCTime.Substring(4, 2);
			Day = (ushort)StrToIntDef(Str, 1);
			result = new System.DateTime(Year, Month, Day);
			return result;
		}

		/// <summary>
		/// Reads hhmmss from offsets 6, 8 and 10. Each field that the string is too short to
		/// contain is parsed from empty text with fallback 0. The date part of the result is day
		/// one of year one, and only its time fields are used.
		/// </summary>
		public static System.DateTime UTCTimeToTime(string UTCTime)
		{
			System.DateTime result = default(System.DateTime);
			ushort Hours = 0, Minutes = 0, Seconds = 0;
			string Str = null;
			if ((UTCTime == null ? 0 : UTCTime.Length) >= 8)
				Str = UTCTime.Substring(6, 2);
			else
				Str = "";
			Hours = (ushort)StrToIntDef(Str, 0);
			if ((UTCTime == null ? 0 : UTCTime.Length) >= 10)
				Str = UTCTime.Substring(8, 2);
			else
				Str = "";
			Minutes = (ushort)StrToIntDef(Str, 0);
			if ((UTCTime == null ? 0 : UTCTime.Length) >= 12)
				Str = UTCTime.Substring(10, 2);
			else
				Str = "";
			Seconds = (ushort)StrToIntDef(Str, 0);
			result = new System.DateTime(1, 1, 1, Hours, Minutes, Seconds, 0);
			return result;
		}

		/// <summary>
		/// Merges the date from UTCTimeToDate with the hour, minute and second from UTCTimeToTime.
		/// Text shorter than 6 characters gets the DateTime(0) date.
		/// </summary>
		public static System.DateTime UTCTimeToDateTime(string UTCTime)
		{
			System.DateTime result = default(System.DateTime);
			System.DateTime D = default(System.DateTime), T = default(System.DateTime);
			D = UTCTimeToDate(UTCTime);
			T = UTCTimeToTime(UTCTime);
			result = new System.DateTime(D.Year, D.Month, D.Day, T.Hour, T.Minute, T.Second, T.Millisecond);
			return result;
		}

		/// <summary>
		/// Reads a four-digit year, then month and day at offsets 4 and 6. Missing month or day
		/// parts fall back to 1 through StrToIntDef.
		/// </summary>
		public static System.DateTime GeneralizedTimeToDate(string GenTime)
		{
			System.DateTime result = default(System.DateTime);
			ushort Year = 0, Month = 0, Day = 0;
			string Str = null;
			if ((GenTime == null ? 0 : GenTime.Length) >= 4)
				Str = GenTime.Substring(0, 4);
			else
				Str = GenTime;
			Year = (ushort) (0+StrToIntDef(Str, 0));
			if ((GenTime == null ? 0 : GenTime.Length) >= 6)
				Str = GenTime.Substring(4, 2);
			else
				Str = "";
			Month = (ushort)StrToIntDef(Str, 1);
			if ((GenTime == null ? 0 : GenTime.Length) >= 8)
				Str = GenTime.Substring(6, 2);
			else
				Str = "";
			Day = (ushort)StrToIntDef(Str, 1);
			result = new System.DateTime(Year, Month, Day);
			return result;
		}

		/// <summary>
		/// Reads hour, minute and second from offsets 8, 10 and 12; missing parts give 0.
		/// </summary>
		public static System.DateTime GeneralizedTimeToTime(string GenTime)
		{
			System.DateTime result = default(System.DateTime);
			ushort Hours = 0, Minutes = 0, Seconds = 0, Msecs = 0;
			string Str = null;
			if ((GenTime == null ? 0 : GenTime.Length) >= 10)
				Str = GenTime.Substring(8, 2);
			else
				Str = "";
			Hours = (ushort)StrToIntDef(Str, 0);
			if ((GenTime == null ? 0 : GenTime.Length) >= 12)
				Str = GenTime.Substring(10, 2);
			else
				Str = "";
			Minutes = (ushort)StrToIntDef(Str, 0);
			if ((GenTime == null ? 0 : GenTime.Length) >= SB_CERT_ALGORITHM_ID_ELGAMAL)
				Str = GenTime.Substring(12, 2);
			else
				Str = "";
			Seconds = (ushort)StrToIntDef(Str, 0);
			// Milliseconds are read from the three characters at offset 15 only when the text has
			// at least 18 characters and a '.' at index SB_CERT_ALGORITHM_ID_ELGAMAL. In all other
			// cases they stay 0.
			if ((GenTime == null ? 0 : GenTime.Length) >= 18 && GenTime[SB_CERT_ALGORITHM_ID_ELGAMAL] == '.')
			{
				Str = GenTime.Substring(15, 3);
				Msecs = (ushort)StrToIntDef(Str, 0);
			}
			else
				Msecs = 0;
			result = new System.DateTime(1, 1, 1, Hours, Minutes, Seconds, Msecs);
			return result;
		}

		/// <summary>
		/// Combines the date from GeneralizedTimeToDate with the time, including milliseconds, from
		/// GeneralizedTimeToTime.
		/// </summary>
		public static System.DateTime GeneralizedTimeToDateTime(string GenTime)
		{
			System.DateTime result = default(System.DateTime);
			System.DateTime D = default(System.DateTime), T = default(System.DateTime);
			D = GeneralizedTimeToDate(GenTime);
			T = GeneralizedTimeToTime(GenTime);
			result = new System.DateTime(D.Year, D.Month, D.Day, T.Hour, T.Minute, T.Second, T.Millisecond);
			return result;
		}

		/// <summary>
		/// Emits YYMMDDhhmmss followed by "Z", with each field zero-padded to two digits. The year
		/// is taken modulo 100, so two years with the same last two digits produce the same text.
		/// Milliseconds and DateTime.Kind are not used.
		/// </summary>
		public static string DateTimeToUTCTime(System.DateTime ADateTime)
		{
			string result = null;
			ushort Year = 0, Month = 0, Day = 0, Hours = 0, Minutes = 0, Seconds = 0;
			string S = null, SD = null, SM = null;
			Year = (ushort) (ADateTime.Year);
			Month = (ushort) (ADateTime.Month);
			Day = (ushort) (ADateTime.Day);
			Year = (ushort) (Year % 100);
			Month = (ushort) (Month % 100);
			Day = (ushort) (Day % 100);
			S = Year.ToString();
			SD = Month.ToString();
			result = Day.ToString();
			if ((S == null ? 0 : S.Length) == 1)
				S = "0" + S;
			if ((SD == null ? 0 : SD.Length) == 1)
				SD = "0" + SD;
			if ((result == null ? 0 : result.Length) == 1)
				result = "0" + result;
			S = S + SD + result;
			Hours = (ushort) (ADateTime.Hour);
			Minutes = (ushort) (ADateTime.Minute);
			Seconds = (ushort) (ADateTime.Second);
			SD = Hours.ToString();
			SM = Minutes.ToString();
			result = Seconds.ToString();
			if ((SD == null ? 0 : SD.Length) == 1)
				SD = "0" + SD;
			if ((SM == null ? 0 : SM.Length) == 1)
				SM = "0" + SM;
			if ((result == null ? 0 : result.Length) == 1)
				result = "0" + result;
			result = S + SD + SM + result + "Z";
			return result;
		}

		/// <summary>
		/// Same layout as DateTimeToUTCTime but with the full year left-padded to four digits, so
		/// year 5 becomes "0005". Milliseconds are dropped.
		/// </summary>
		public static string DateTimeToGeneralizedTime(System.DateTime ADateTime)
		{
			string result = null;
			ushort Year = 0, Month = 0, Day = 0, Hours = 0, Minutes = 0, Seconds = 0;
			string S = null, SD = null, SM = null;
			Year = (ushort) (ADateTime.Year);
			Month = (ushort) (ADateTime.Month);
			Day = (ushort) (ADateTime.Day);
			Month = (ushort) (Month % 100);
			Day = (ushort) (Day % 100);
			S = Year.ToString();
			SD = Month.ToString();
			result = Day.ToString();
			while ((S == null ? 0 : S.Length) < 4)
				S = "0" + S;
			if ((SD == null ? 0 : SD.Length) == 1)
				SD = "0" + SD;
			if ((result == null ? 0 : result.Length) == 1)
				result = "0" + result;
			S = S + SD + result;
			Hours = (ushort) (ADateTime.Hour);
			Minutes = (ushort) (ADateTime.Minute);
			Seconds = (ushort) (ADateTime.Second);
			SD = Hours.ToString();
			SM = Minutes.ToString();
			result = Seconds.ToString();
			if ((SD == null ? 0 : SD.Length) == 1)
				SD = "0" + SD;
			if ((SM == null ? 0 : SM.Length) == 1)
				SM = "0" + SM;
			if ((result == null ? 0 : result.Length) == 1)
				result = "0" + result;
			result = S + SD + SM + result + "Z";
			return result;
		}

		/// <summary>
		/// Naive search for SubP in P from StartPos, returning the 0-based match index or -1. Every
		/// start position up to slen - sublen is tried in turn. For example, [2,3] in [1,2,3] fails
		/// at 0 and matches at 1. An empty SubP matches at StartPos whenever StartPos is at most
		/// slen.
		/// </summary>
		public static int SBPos(byte[] SubP, byte[] P, int StartPos = 0)
		{
			int result = -1;
			int slen = P == null ? 0 : P.Length;
			int sublen = SubP == null ? 0 : SubP.Length;
			int i = StartPos;
			int stop = slen - sublen;
			if (i <= stop)
			{
				stop++;
				do
				{
					bool tmpBool;
					tmpBool = true;
					int stop1 = sublen - 1;
					int j = 0;
					if (j <= stop1)
					{
						stop1++;
						do
						{
							if (P[i + j] != SubP[j])
							{
								tmpBool = false;
								break;
							}
							j++;
						} while (j != stop1);
					}
					if (tmpBool)
					{
						result = i;
						return result;
					}
					i++;
				} while (i != stop);
			}
			return result;
		}

		/// <summary>
		/// Same search, comparing each byte numerically with the character code of the matching
		/// SubP character.
		/// </summary>
		public static int SBPos(string SubP, byte[] P, int StartPos = 0)
		{
			int result = -1;
			int slen, sublen;
			int i;

			i = StartPos;
			slen = P == null ? 0 : P.Length;
			sublen = SubP == null ? 0 : SubP.Length;
			int stop = slen - sublen;
			if (i <= stop)
			{
				stop++;
				do
				{
					bool tmpBool;
					tmpBool = true;
					int stop1 = sublen - 1;
					int j = 0;
					if (j <= stop1)
					{
						stop1++;
						do
						{
							if (P[i + j] != SubP[j])
							{
								tmpBool = false;
								break;
							}
							j++;
						} while (j != stop1);
					}
					if (tmpBool)
					{
						result = i;
						return result;
					}
					i++;
				} while (i != stop);
			}
			return result;
		}

		/// <summary>
		/// Returns the first index of subch in str, or -1 for no match or an empty array.
		/// </summary>
		public static int SBPos(byte subch, byte[] str)
		{
			int result = 0;
			int len = str == null ? 0 : str.Length;
			int i = 0;
			result = -1;
			if (len == 0)
				return result;
			{
				int stop = len - 1;
				if (i <= stop)
				{
					stop++;
					do
					{
						if (str[i] == subch)
						{
							result = i;
							return result;
						}
						i++;
					} while (i != stop);
				}
			}
			return result;
		}

		/// <summary>
		/// Searches bytes within a string. The first byte acts as a quick filter before the
		/// remaining bytes are compared. Each character is reduced to its low 8 bits before
		/// comparison. Unlike the byte-array overload, an empty pattern or empty string returns -1.
		/// </summary>
		public static int SBPos(byte[] substr, string str)
		{
			int result = 0;
			int cnt, len;
			byte ch;
			int i;

			result = -1;
			len = substr.Length;
			cnt = str.Length;
			if (cnt == 0 || len == 0)
				return result;
			ch = substr[0];
			int stop = cnt - len;
			i = 0;
			if (i <= stop)
			{
				stop++;
				do
				{
					if ((((byte) str[i])&0xFF) == ch)
					{
						if (len == 1)
						{
							result = i;
							return result;
						}
						else
						{
							int stop1 = len - 1;
							int j = 1;
							if (j <= stop1)
							{
								stop1++;
								do
								{
									if ((((byte) str[i + j])&0xFF) != substr[j])
										break;
									// Reaching the last pattern index without a mismatch means all
									// len bytes matched at i.
									if (j == len - 1)
									{
										result = i;
										return result;
									}
									j++;
								} while (j != stop1);
							}
						}
					}
					i++;
				} while (i != stop);
			}
			return result;
		}

		/// <summary>
		/// Forwards to the string-in-bytes overload using the buffer's Data, starting at 0.
		/// </summary>
		public static int SBPos(string substr, TBufferTypeConst str)
		{
			string arg1 = substr;
			TBufferTypeConst tmpRef = str;
			int result = SBPos(arg1, tmpRef.Data, 0);
			return result;
		}

		public static int SBPos(TBufferTypeConst substr, string str)
		{
			TBufferTypeConst tmpRef = substr;
			int result = SBPos(tmpRef.Data, str);
			return result;
		}

		/// <summary>
		/// Returns a 1-based position with 0 meaning not found, so Pos("b", "abc") is 2. Either
		/// string being empty also gives 0. IndexOf(string) here compares using the current
		/// culture.
		/// </summary>
		public static int Pos(string substr, string str)
		{
			int result = 0;
			if ((str == null ? 0 : str.Length) == 0 || (substr == null ? 0 : substr.Length) == 0)
				result = 0;
			else
				result = str.IndexOf(substr) + 1;
			return result;
		}

		/// <summary>
		/// 1-based substring that clamps instead of throwing. An Index1 of 0 or less starts at the
		/// first character, and Count is cut to what remains. An Index1 past the end or a Count of
		/// 0 or less gives "". For example, Copy("hello", 4, 10) starts at offset 3, clips Count to
		/// 2 and returns "lo".
		/// </summary>
		public static string Copy(string S, int Index1, int Count)
		{
			string result = "";
			int Len = 0, Index2 = 0;
			if (Count <= 0)
				return result;
			Len = S == null ? 0 : S.Length;
			if (Len <= 0 || Index1 > Len)
				return result;
			if (Index1 <= 0)
				Index2 = 0;
			else
				Index2 = Index1 - 1;
			if (Count > Len - Index2)
				Count = Len - Index2;
			if (Count > 0)
				result = S.Substring(Index2, Count);
			return result;
		}
	}
}
