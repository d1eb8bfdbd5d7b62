using System;
using System.Runtime;
using System.Runtime.InteropServices;

namespace SBASN1Tree
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class __Global 
    {
        /// <summary>
        /// ASN.1 identifier tag id for the 'Boolean' type. 
        /// </summary>
        public const int SB_ASN1_BOOLEAN = 1;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Integer' type. 
        /// </summary>
        public const int SB_ASN1_INTEGER = 2;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Bit string' type. 
        /// </summary>
        public const int SB_ASN1_BITSTRING = 3;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Octet string' type. 
        /// </summary>
        public const int SB_ASN1_OCTETSTRING = 4;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Null' type. 
        /// </summary>
        public const int SB_ASN1_NULL = 5;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Object identificator' type. 
        /// </summary>
        public const int SB_ASN1_OBJECT = 6;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Real' type. 
        /// </summary>
        public const int SB_ASN1_REAL = 9;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Enumerated' type. 
        /// </summary>
        public const int SB_ASN1_ENUMERATED = 10;

        /// <summary>
        /// ASN.1 identifier tag id for the 'UTF8 string' type. 
        /// </summary>
        public const int SB_ASN1_UTF8STRING = 12;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Numeric string' type. 
        /// </summary>
        public const int SB_ASN1_NUMERICSTR = 18;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Printable string' type. 
        /// </summary>
        public const int SB_ASN1_PRINTABLESTRING = 19;

        /// <summary>
        /// ASN.1 identifier tag id for the 'T-61 string' type. 
        /// </summary>
        public const int SB_ASN1_T61STRING = 20;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Teletex string' type. 
        /// </summary>
        public const int SB_ASN1_TELETEXSTRING = 20;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Videotext string' type. 
        /// </summary>
        public const int SB_ASN1_VIDEOTEXSTRING = 21;

        /// <summary>
        /// ASN.1 identifier tag id for the 'IA5 string' type.
        /// </summary>
        public const int SB_ASN1_IA5STRING = 22;

        /// <summary>
        /// ASN.1 identifier tag id for the 'UTC time' type.
        /// </summary>
        public const int SB_ASN1_UTCTIME = 23;

        /// <summary>
        /// ASN.1 identifier tag id for the 'generalized time' type.
        /// </summary>
        public const int SB_ASN1_GENERALIZEDTIME = 24;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Graphic string' type.
        /// </summary>
        public const int SB_ASN1_GRAPHICSTRING = 25;

        /// <summary>
        /// ASN.1 identifier tag id for the 'Visible string' type.
        /// </summary>
        public const int SB_ASN1_VISIBLESTRING = 26;

        /// <summary>
        /// ASN.1 identifier tag id for the 'General string' type.
        /// </summary>
        public const int SB_ASN1_GENERALSTRING = 27;
        
        /// <summary>
        /// ASN.1 identifier tag id for the 'Universal string' type.
        /// </summary>
        public const int SB_ASN1_UNIVERSALSTRING = 28;

        /// <summary>
        /// ASN.1 identifier tag id for the 'BMP string' type.
        /// </summary>
        public const int SB_ASN1_BMPSTRING = 30;

        /// <summary>
        /// ASN.1 identifier tag id for the 'sequence' type.
        /// </summary>
        public const int SB_ASN1_SEQUENCE = 48;

        /// <summary>
        /// ASN.1 identifier tag id for the 'set' type.
        /// </summary>
        public const int SB_ASN1_SET = 49;

        /// <summary>
        /// Class A0, indicates the primitive string ('classA0_PRIMITIVE' type).
        /// </summary>
        public const int SB_ASN1_A0_PRIMITIVE = 128;

        /// <summary>
        /// Class A0, indicates the constructed string ('classA0' type).
        /// </summary>
        public const int SB_ASN1_A0 = 160;

        /// <summary>
        /// Class A1, indicates the primitive string ('classA1_PRIMITIVE' type).
        /// </summary>
        public const int SB_ASN1_A1_PRIMITIVE = 129;

        /// <summary>
        /// Class A1, indicates the constructed string ('classA1' type).
        /// </summary>
        public const int SB_ASN1_A1 = 161;

        /// <summary>
        /// Class A2, indicates the primitive string ('classA2_PRIMITIVE' type).
        /// </summary>
        public const int SB_ASN1_A2_PRIMITIVE = 130;

        /// <summary>
        /// Class A2, indicates the constructed string ('classA2' type).
        /// </summary>
        public const int SB_ASN1_A2 = 162;

        /// <summary>
        /// Class A3, indicates the primitive string ('classA3_PRIMITIVE' type).
        /// </summary>
        public const int SB_ASN1_A3_PRIMITIVE = 131;

        /// <summary>
        /// Class A3, indicates the constructed string ('classA3' type).
        /// </summary>
        public const int SB_ASN1_A3 = 163;

        /// <summary>
        /// Class A4, indicates the primitive string ('classA4_PRIMITIVE' type).
        /// </summary>
        public const int SB_ASN1_A4_PRIMITIVE = 132;

        /// <summary>
        /// Class A4, indicates the constructed string ('classA4' type).
        /// </summary>
        public const int SB_ASN1_A4 = 164;

        /// <summary>
        /// Class A5, indicates the primitive string ('classA5_PRIMITIVE' type).
        /// </summary>
        public const int SB_ASN1_A5_PRIMITIVE = 133;

        /// <summary>
        /// Class A5, indicates the constructed string ('classA5' type).
        /// </summary>
        public const int SB_ASN1_A5 = 165;

        /// <summary>
        /// Class A6, indicates the primitive string ('classA6_PRIMITIVE' type).
        /// </summary>
        public const int SB_ASN1_A6_PRIMITIVE = 134;

        /// <summary>
        /// Class A6, indicates the constructed string ('classA6' type).
        /// </summary>
        public const int SB_ASN1_A6 = 166;

        /// <summary>
        /// Class A7, indicates the primitive string ('classA7_PRIMITIVE' type).
        /// </summary>
        public const int SB_ASN1_A7_PRIMITIVE = 135;

        /// <summary>
        /// Class A7, indicates the constructed string ('classA7' type).
        /// </summary>
        public const int SB_ASN1_A7 = 167;

        /// <summary>
        /// Class A8, indicates the primitive string ('classA8_PRIMITIVE' type).
        /// </summary>
        public const int SB_ASN1_A8_PRIMITIVE = 136;

        /// <summary>
        /// Class A8, indicates the constructed string ('classA8' type).
        /// </summary>
        public const int SB_ASN1_A8 = 168;

        /// <summary>
        /// The constrained flag.
        /// </summary>
        public const int SB_ASN1_CONSTRAINED_FLAG = 0x20;

        internal const string SEndOfStream = "End of stream reached";

        public static void asymWriteInteger(TElASN1SimpleTag Tag, byte[] Buffer) 
        {
            byte[] TmpBuffer;
            // A leading byte of 0x80 or more would make the integer read as negative. A zero byte
            // is put in front so it stays non-negative, e.g. {0x80} becomes {0x00, 0x80}.
            if (Buffer[0] >= 0x80) 
            {
                // The new array is one longer and the copy starts at index 1, so index 0 keeps its
                // default zero.
                TmpBuffer = new byte[(Buffer != null ? ((System.Array)Buffer).Length: 0) + 1];
                SBUtils.__Global.Move((System.Array)(object)Buffer, 
                    0, 
                    (System.Array)(object)TmpBuffer, 
                    1, 
                    (Buffer != null ? ((System.Array)Buffer).Length: 0));
            }
            else 
            {
                // With the high bit clear, the content is a straight copy, so later changes to the
                // caller's array do not reach the tag.
                TmpBuffer = new byte[(Buffer != null ? ((System.Array)Buffer).Length: 0)];
                SBUtils.__Global.Move((System.Array)(object)Buffer, 
                    0, 
                    (System.Array)(object)TmpBuffer, 
                    0, 
                    (Buffer != null ? ((System.Array)Buffer).Length: 0));
            }
            Tag.TagId = SB_ASN1_INTEGER;
            Tag.Content = TmpBuffer;
        }

        /// <summary>
        /// Reads the content as big-endian, taking at most five bytes from the end. Empty or null
        /// content gives 0.
        /// </summary>
        public static int ASN1ReadInteger(TElASN1SimpleTag Tag)
        {
            byte[] ACont = Tag.Content;
            int APos = (ACont != null ? ((System.Array)ACont).Length: 0);
            int I = 0;
            int Result = 0;
            while (APos > 0 && I < 5) 
            {
                // There is no sign extension: content {0xFF} gives 255.
                Result |= ACont[APos - 1] << I * 8;
                APos--;
                I++;
            }
            return Result;
        }

        /// <summary>
        /// Writes Value as the shortest big-endian form. For example, 200 becomes 00 00 00 C8, then
        /// C8, then 00 C8 after the sign guard.
        /// </summary>
        public static void ASN1WriteInteger(TElASN1SimpleTag Tag, int Value) 
        {
            Tag.TagId = SB_ASN1_INTEGER;
            byte[] Buffer = new byte[4];
            Buffer[0] = (byte)(Value>>(3*8) & 0xFF);
            Buffer[1] = (byte)(Value>>2*8 & 0xFF);
            Buffer[2] = (byte)(Value>>8 & 0xFF);
            Buffer[3] = (byte)(Value & 0xFF);
            // Strips leading zero bytes one at a time. For Value 0 this empties the buffer
            // entirely.
            while (((System.Array)Buffer).Length > 0 && Buffer[0] == 0) 
            {
                Buffer = SBUtils.__Global.CloneBuffer(Buffer, 1, ((System.Array)Buffer).Length - 1);
            }
            // A zero value must still have one content byte, so an emptied buffer becomes a single
            // 0x00.
            if (((System.Array)Buffer).Length == 0)
                Buffer = new byte[1];
            else if (Buffer[0] >= 0x80) 
            {
                // Grows by one and shifts every byte right, so a high-bit first byte does not read
                // as negative.
                SBUtils.__Global.SetLength(ref Buffer, ((System.Array)Buffer).Length + 1);
                SBUtils.__Global.Move((System.Array)(object)Buffer, 
                    0, 
                    (System.Array)(object)Buffer, 
                    1, 
                    ((System.Array)Buffer).Length - 1);
                // The shift leaves the old first byte in place; clearing it gives the leading
                // zero.
                Buffer[0] = 0;
            }
            Tag.Content = Buffer;
        }

        /// <summary>
        /// Returns the content of a single primitive element and sets TagID to its tag. On load
        /// failure, more than one element, or a constructed element, it returns the empty buffer
        /// and TagID stays 0.
        /// </summary>
        public static byte[] ASN1ReadSimpleValue(byte[] Data, ref int TagID) 
        {
            // Reset first, so callers see 0 on every failure path.
            TagID = 0;
            byte[] Result = SBUtils.__Global.EmptyBuffer;
            TElASN1ConstrainedTag Container = new TElASN1ConstrainedTag();
            try 
            {
                if (Container.LoadFromBuffer(Data)) 
                {
                    // Only exactly one top-level primitive field is accepted, which makes the cast
                    // below valid.
                    if (Container.Count == 1 && !Container.GetField(0).IsConstrained) 
                    {
                        Result = ((TElASN1SimpleTag)Container.GetField(0)).Content;
                        TagID = Container.GetField(0).TagId;
                    }
                }
            }
            finally 
            {
                // The container is freed in finally, so it is released even if loading throws.
                object tempObject;
                tempObject = Container;
                SBUtils.__Global.FreeAndNil(ref tempObject);
                Container = tempObject as TElASN1ConstrainedTag;
            }
            return Result;
        }
    }
}
