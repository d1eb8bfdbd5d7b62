/*
 * Encodes and decodes a CMS content-hints attribute value, a DER SEQUENCE with an optional
 * UTF8String description followed by a content-type object identifier. GetValue builds that
 * SEQUENCE from FContentDescription and FContentType. SetValue parses bytes back into the same two
 * fields, so the pair round-trips through the TElCMSProperty overrides alongside the fixed
 * attribute OID from GetObjectID.
 */
using System;
using System.Runtime.InteropServices;
using SBASN1Tree;

    namespace SBCMS
    {
        [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
        public class TElCMSContentHints : TElCMSProperty
        {
            /// <summary>
            /// Optional. A null or empty value is left out of the encoding, and SetValue returns it
            /// as an empty string.
            /// </summary>
            protected internal String FContentDescription;

            protected internal override byte[] GetObjectID()
            {
                return (byte[])SBConstants.__Global.SB_OID_CONTENT_HINTS;
            }

            /// <summary>
            /// Raw content bytes of the OBJECT IDENTIFIER, without tag or length. GetValue writes
            /// them as they are, even when empty.
            /// </summary>
            protected internal byte[] FContentType;

            protected internal override byte[] GetValue()
            {
                TElASN1ConstrainedTag SeqContHints =
                    new TElASN1ConstrainedTag();
                try
                {
                    SeqContHints.TagId = QUABELIO.__Global.SB_ASN1_SEQUENCE;
                    TElASN1SimpleTag Tag;
                    // The description is emitted only when non-empty, so the content type can be
                    // the first element of the sequence.
                    if ((FContentDescription != null)
                        && (FContentDescription.Length > 0))
                    {
                        Tag = SeqContHints.GetField(SeqContHints.AddField(false))
                            as TElASN1SimpleTag;
                        Tag.TagId = QUABELIO.__Global.SB_ASN1_UTF8STRING;
                        Tag.Content = SBUtils.__Global.StrToUTF8(FContentDescription);
                    }

                    Tag = SeqContHints.GetField(SeqContHints.AddField(false))
                        as TElASN1SimpleTag ;
                    Tag.TagId = QUABELIO.__Global.SB_ASN1_OBJECT;
                    Tag.Content = FContentType;

                    int LenOut = 0;
                    byte[] Result = null;
                    // The first call, made with no buffer, reports the needed size in LenOut. The
                    // buffer is then sized, the second call writes the encoding, and the length is
                    // trimmed to what was written.
                    SeqContHints.SaveToBuffer(ref Result, ref LenOut);
                    SBUtils.__Global.SetLength(ref Result, LenOut);
                    SeqContHints.SaveToBuffer(ref Result, ref LenOut);
                    SBUtils.__Global.SetLength(ref Result, LenOut);
                    return Result;
                }
                finally
                {
                    object Obj = SeqContHints;
                    SBUtils.__Global.FreeAndNil(ref Obj);
                }
            }

            protected internal override void SetValue(byte[] Value)
            {
                // These are reset first, so elements missing from the input, or input that fails
                // to load, leave empty values rather than old ones.
                FContentDescription = "";
                FContentType = SBUtils.__Global.EmptyBuffer;

                TElASN1ConstrainedTag ASN1 = new TElASN1ConstrainedTag();
                try
                {
                    // Bytes that do not load as ASN.1 throw nothing and leave the fields empty.
                    // Only a loaded value that is not exactly one SEQUENCE raises EElCMSError.
                    if (ASN1.LoadFromBuffer(Value))
                    {
                        if ((ASN1.Count != 1) ||
                            (!ASN1.GetField(0).CheckType
                                (QUABELIO.__Global.SB_ASN1_SEQUENCE, true)))
                            throw new EElCMSError("Invalid content hints");
                        int i = 0;
                        TElASN1ConstrainedTag OSeqContHints = ASN1.GetField(0)
                            as TElASN1ConstrainedTag;
                        // Index i walks the sequence. A leading UTF8String becomes the description
                        // and moves i to 1, and the OID is then read at position i, so both
                        // "description, OID" and "OID" alone parse.
                        if ((i < OSeqContHints.Count) &&
                            (OSeqContHints.GetField(i).CheckType
                                (QUABELIO.__Global.SB_ASN1_UTF8STRING, false)))
                        {
                            FContentDescription = SBUtils.__Global.UTF8ToStr(
                                (OSeqContHints.GetField(i) as
                                    TElASN1SimpleTag).Content);
                            i++;
                        }
                        if ((i < OSeqContHints.Count) &&
                            (OSeqContHints.GetField(i).CheckType
                                (QUABELIO.__Global.SB_ASN1_OBJECT, false)))
                        {
                            FContentType = (OSeqContHints.GetField(i)
                                as TElASN1SimpleTag).Content;
                        }
                    }
                } finally
                {
                    object Obj = ASN1;
                    SBUtils.__Global.FreeAndNil(ref Obj);
                }
            }

            public TElCMSContentHints()
            {

            }

            public String ContentDescription
            {
                get
                {
                    return FContentDescription;
                }
                set
                {
                    FContentDescription = value;
                }
            }

            public byte[] ContentType
            {
                get
                {
                    return FContentType;
                }
                set
                {
                    FContentType = value;
                }
            }
        }
    }
