/*
 * Supplies the JKS error codes 1 through 9 and small helpers for dates, big-endian integers and
 * two-byte character buffers. The class is sealed and has a private constructor, so its members
 * are only used statically.
 */
namespace SBJKS
{
	using System;

	public sealed class __Global
	{
		private __Global() : base()
		{
		}

		public const int E_JKS_FORMAT_ERROR = 1;
		public const int E_JKS_READ_ERROR = 2;
		public const int E_JKS_WRITE_ERROR = 3;
		public const int E_JKS_VERSION_ERROR = 4;
		public const int E_JKS_KEY_FORMAT_ERROR = 5;
		public const int E_JKS_UNKNOWN_CERT = 6;
		public const int E_JKS_CHECKSUM = 7;
		public const int E_JKS_SIGNATURE = 8;
		public const int E_JKS_NO_SPACE = 9;

		internal static DateTime IncDay(DateTime ADate, int Delta)
		{
			DateTime Result = default(DateTime);
			Result = ADate.AddDays(Delta);
			return Result;
		}
		
		internal static DateTime IncMilliSecond(DateTime ATime, int Delta)
		{
			DateTime Result = default(DateTime);
			Result = ATime.AddMilliseconds(Delta);
			return Result;
		}
		
		/// <summary>
		/// TimeSpan.Days drops the partial day and Abs removes the order, so dates 1.5 days apart
		/// give 1 whichever comes first.
		/// </summary>
		internal static int DaysBetween(DateTime ADate1, DateTime ADate2)
		{
			int Result = 0;
			Result = System.Math.Abs((ADate1 - ADate2).Days);
			return Result;
		}
		
		/// <summary>
		/// Ticks since midnight divided by 10,000 ticks per millisecond, so the result lies between
		/// 0 and 86,399,999.
		/// </summary>
		internal static int MilliSecondOfTheDay(DateTime ADate)
		{
			int Result = 0;
			Result = (int)(ADate.TimeOfDay.Ticks / TimeSpan.TicksPerMillisecond);
			return Result;
		}
		
		/// <summary>
		/// Only lengths 1, 2 and 4 are read, with the first byte most significant, and any other
		/// Len yields 0. For example, {0x01, 0x02} with Len 2 gives 258.
		/// </summary>
		internal static uint BEData2Int(byte[] Buffer, int Len)
		{
			uint Result = 0;
			switch (Len)
			{
				case 1:
					Result = Buffer[0];
					break;
				case 2:
					Result = ((uint)Buffer[0] << 8) + Buffer[1];
					break;
				case 4:
					Result = ((uint)Buffer[0] << 24) + ((uint)Buffer[1] << 16) + ((uint)Buffer[2] << 8) + Buffer[3];
					break;
				default:
					Result = 0;
					break;
			}
			return Result;
		}
		
		/// <summary>
		/// Fills Buffer from index Len-1 back to 0, writing the low byte each time. So 258 with Len
		/// 2 yields {0x01, 0x02}, bytes above Len are dropped, and Buffer needs at least Len
		/// entries.
		/// </summary>
		internal static void Int2BEData(uint Data, ref byte[] Buffer, int Len)
		{
			for (int Counter = Len; Counter >= 1; Counter--)
			{
				Buffer[Counter - 1] = (byte)((int)(Data & 0xFF));
				Data >>= 8;
			}
		}
		
		/// <summary>
		/// Emits two bytes per input byte: a byte up to 0x7F becomes that byte then 0, and a higher
		/// byte becomes 0xC0 plus its top bits, then 0x80 plus its low six bits. For example, 0xE9
		/// gives 0xC3, 0xA9.
		/// </summary>
		internal static byte[] StringToWide(string St)
		{
			byte[] Result = {};
			byte[] Tmp = SBUtils.__Global.BytesOfString(St);
			Result = new byte[(Tmp != null ? Tmp.Length : 0) * 2];
			for (int I = 1; I <= (Tmp != null ? Tmp.Length : 0); I++)
			{
				if (Tmp[I - 1] <= 0x0000007F)
				{
					Result[(I - 1) * 2] = Tmp[I - 1];
					Result[(I - 1) * 2 + 1] = 0;
				}
				else
				{
					Result[(I - 1) * 2] = (byte)((int)192 | ((int)31 & ((int)Tmp[I - 1] >> 6)));
					Result[(I - 1) * 2 + 1] = (byte)((int)128 | ((int)63 & (int)Tmp[I - 1]));
				}
			}
			return Result;
		}
		
		/// <summary>
		/// Swaps the two bytes of each of the first St.Length pairs, so 'A' goes from 0x41, 0x00 to
		/// 0x00, 0x41.
		/// </summary>
		internal static byte[] StringToUniBe(string St)
		{
			byte[] Result = {};
			Result = StringToWide(St);
			for (int I = 1; I <= (St != null ? St.Length : 0); I++)
			{
				byte Bt = Result[(I - 1) * 2];
				Result[(I - 1) * 2] = Result[(I - 1) * 2 + 1];
				Result[(I - 1) * 2 + 1] = Bt;
			}
			return Result;
		}
	}
}
