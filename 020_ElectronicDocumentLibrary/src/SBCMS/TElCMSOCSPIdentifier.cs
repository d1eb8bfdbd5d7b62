/*
 * Holds an OCSP responder identifier and its production time, and converts them to and from an
 * ASN.1 SEQUENCE of two fields: the responder ID, either a name or a key hash, followed by a
 * GeneralizedTime. LoadFromTag clears the object before parsing, and SaveToTag appends fields to
 * the tag it is given. Assign copies another instance field by field. The TElOCSPResponderID is
 * created in the constructor and freed in Dispose, and ResponderID hands out that same object, so
 * changes made through it change this instance.
 */
using System;
using System.Runtime.InteropServices;

using System.Collections; // ArrayList
using System.Collections.Specialized; // StringDictionary

using SBUtils;

using SBASN1Tree;
using SBConstants;
using SBX509;
using SBPublicKeyCrypto;

using SBSymmetricCrypto;

using SBX509Ext;

using SBOCSPConstants;

using SBOCSPCommon;

namespace SBCMS
{
    [StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
    public class TElCMSOCSPIdentifier : TSBDisposableBase
    {
        private const byte SB_ASN1_OCTETSTRING = 4;
        private const byte SB_ASN1_GENERALIZEDTIME = 24;
        private const byte SB_ASN1_SEQUENCE = 48;
        /// <summary>
        /// Context-specific constructed tags [1] and [2], which choose between the two responder ID
        /// forms when loading and saving.
        /// </summary>
        private const byte SB_ASN1_OCSP_RESPONDERNAME = 161;
        private const byte SB_ASN1_OCSP_RESPONDERKEYHASH = 162;
        private const string SInvalidOCSPIdentifier = "Invalid OCSP Identifier";

        // OCSPResponse.tbsResponseData.responderID.Name
        protected internal SBOCSPClient.TElOCSPResponderID FResponderID;
        // OCSPResponse.tbsResponseData.producedAt
        protected internal DateTime FTime;

        /// <summary>
        /// Expects exactly two fields, a constructed responder ID followed by a GeneralizedTime,
        /// and throws EElCMSError otherwise. Because Clear runs first, a throw leaves the object
        /// empty. An ID tag with neither expected tag, or with an unexpected inner field, is
        /// accepted without error and leaves the responder ID cleared.
        /// </summary>
        protected internal void LoadFromTag(TElASN1ConstrainedTag Tag)
        {
            Clear();
                if ((Tag.TagId != SB_ASN1_SEQUENCE) || (Tag.Count != 2))
                  throw new EElCMSError(SInvalidOCSPIdentifier);

                if (!(Tag.GetField(0) is TElASN1ConstrainedTag))
                  throw new EElCMSError(SInvalidOCSPIdentifier);
                if (!Tag.GetField(1).CheckType(SB_ASN1_GENERALIZEDTIME, false))
                  throw new EElCMSError(SInvalidOCSPIdentifier);

                TElASN1ConstrainedTag IDTag = Tag.GetField(0) as TElASN1ConstrainedTag;
                if (IDTag.CheckType(SB_ASN1_OCSP_RESPONDERNAME, true))
                {
                    if ((IDTag.Count == 1) && IDTag.GetField(0).CheckType(SB_ASN1_SEQUENCE, true))
                        FResponderID.Name.LoadFromTag((IDTag.GetField(0) as TElASN1ConstrainedTag), false);
                }
                else if (IDTag.CheckType(SB_ASN1_OCSP_RESPONDERKEYHASH, true))
                {
                    if ((IDTag.Count == 1) && IDTag.GetField(0).CheckType(SB_ASN1_OCTETSTRING, false))
                        FResponderID.SHA1KeyHash = (IDTag.GetField(0) as TElASN1SimpleTag).Content;
                }
                // The time field's content bytes are turned into a string and then parsed as
                // GeneralizedTime text.
                FTime = SBUtils.__Global.GeneralizedTimeToDate(SBUtils.__Global.StringOfBytes((Tag.GetField(1) as TElASN1SimpleTag).Content));
        }

        /// <summary>
        /// Fields are appended with AddField, so Tag should arrive empty, and its own tag id is
        /// overwritten with SEQUENCE. A non-empty key hash takes precedence over the name.
        /// Otherwise the name form is written, even when the name is empty.
        /// </summary>
        protected internal void SaveToTag(TElASN1ConstrainedTag Tag)
        {
            Tag.TagId = SB_ASN1_SEQUENCE;

            TElASN1ConstrainedTag IDTag = Tag.GetField(Tag.AddField(true)) as TElASN1ConstrainedTag;
            if ((FResponderID.SHA1KeyHash != null ? FResponderID.SHA1KeyHash.Length : 0) > 0)
            {
                IDTag.TagId = SB_ASN1_OCSP_RESPONDERKEYHASH;
                TElASN1SimpleTag OTag = IDTag.GetField(IDTag.AddField(false)) as TElASN1SimpleTag;
                OTag.TagId = SB_ASN1_OCTETSTRING;
                OTag.Content = SBUtils.__Global.CloneBuffer(FResponderID.SHA1KeyHash);
            }
            else
            {
                IDTag.TagId = SB_ASN1_OCSP_RESPONDERNAME;
                TElASN1ConstrainedTag NTag = IDTag.GetField(IDTag.AddField(true)) as TElASN1ConstrainedTag;
                FResponderID.Name.SaveToTag(NTag);
            }

            TElASN1SimpleTag XTag = Tag.GetField(Tag.AddField(false)) as TElASN1SimpleTag;
            XTag.TagId = SB_ASN1_GENERALIZEDTIME;
            XTag.Content = SBUtils.__Global.BytesOfString(SBUtils.__Global.DateTimeToGeneralizedTime(FTime));
        }

        protected override void Dispose(bool Disposing)
        {
            if (!FDisposed)
            {
                try
                {
                    if (Disposing)
                    {
                        // FreeAndNil takes an object by reference, so the field goes through a
                        // local and is read back, leaving FResponderID null after disposal.
                        object obj = FResponderID;
                        SBUtils.__Global.FreeAndNil(ref obj);
                        FResponderID = obj as SBOCSPClient.TElOCSPResponderID;
                    }
                }
                finally
                {
                    base.Dispose( Disposing );
                }
            }

        }

        public TElCMSOCSPIdentifier()
            : base()
        {
            FResponderID = new SBOCSPClient.TElOCSPResponderID();
            // OLE Automation date zero serves as the empty time, and Clear resets to the same
            // value so both agree.
            FTime = DateTime.FromOADate(0);
        }

        /// <summary>
        /// Copies the name through its own Assign and clones the key hash buffer, so later changes
        /// to Source do not reach this instance. Source must not be null.
        /// </summary>
        public void Assign(TElCMSOCSPIdentifier Source)
        {
            FResponderID.Name.Assign(Source.ResponderID.Name);
            FResponderID.SHA1KeyHash = SBUtils.__Global.CloneBuffer(Source.ResponderID.SHA1KeyHash);
            FTime = Source.FTime;
        }

        public void Clear()
        {
            FResponderID.Clear();
            FTime = DateTime.FromOADate(0);
        }

        public SBOCSPClient.TElOCSPResponderID ResponderID
        { get { return FResponderID; } }

        public DateTime Time
        { 
            get
            { 
                return FTime; 
            }
            set
            { 
                FTime = value; 
            }
        }
    }
}
