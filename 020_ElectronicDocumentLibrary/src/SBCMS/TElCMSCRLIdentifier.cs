/*
 * Reads and writes a CRL identifier as an ASN.1 SEQUENCE of issuer name, UTCTime and an optional
 * INTEGER number, keeping the three parts in fields that the properties expose. LoadFromTag and
 * SaveToTag mirror each other through the sentinel -1 in FNumber. The constructor and Clear set
 * it. LoadFromTag leaves it when there is no number, and SaveToTag reads it as "write no number".
 * The issuer object is created once in the constructor, reused by Clear and loading, and freed in
 * Dispose.
 */
using System;
using System.Runtime.InteropServices;

using SBUtils;
using SBConstants;
using QUABELIO;
using SBX509;
using SBRDN;
using SBASN1Tree;
using SBPointerUtils;
using SBSettings;
using SBMessages;

namespace SBCMS
{
    [StructLayout(LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)] 
    public class TElCMSCRLIdentifier : SBUtils.TSBDisposableBase
    {
        protected internal SBRDN.TElRelativeDistinguishedName FIssuer;
        protected internal System.DateTime FTime;
        protected internal int FNumber;
        /// <summary>
        /// Clear runs first, so a missing number leaves the defaults rather than values from an
        /// earlier load.
        /// </summary>
        protected internal void LoadFromTag(SBASN1Tree.TElASN1ConstrainedTag Tag)
        {
            Clear();
            // Tag 48 is SEQUENCE and 23 is UTCTime. A tag with one field or four fields throws
            // before anything is read.
            if((Tag.TagId != 48) || (Tag.Count < 2) || (Tag.Count > 3) || (!(Tag.GetField(0).CheckType(48, true))) || (!(Tag.GetField(1).CheckType(23, false))))
                throw new EElCMSError("Invalid CRL Identifier");
            FIssuer.LoadFromTag((SBASN1Tree.TElASN1ConstrainedTag)(Tag.GetField(0)), false);
            FTime = SBUtils.__Global.UTCTimeToDateTime(SBUtils.__Global.StringOfBytes(((SBASN1Tree.TElASN1SimpleTag)(Tag.GetField(1))).Content));
            // A third field that is not an INTEGER (tag 2) is skipped without error, so FNumber
            // stays -1.
            if((Tag.Count == 3) && (Tag.GetField(2).CheckType(2, false)))
                FNumber = SBASN1Tree.__Global.ASN1ReadInteger((SBASN1Tree.TElASN1SimpleTag)(Tag.GetField(2)));
        }

        /// <summary>
        /// Fields are appended with AddField, so any fields already in Tag stay ahead of the
        /// issuer; pass an empty tag for a well-formed result.
        /// </summary>
        protected internal void SaveToTag(SBASN1Tree.TElASN1ConstrainedTag Tag)
        {
            Tag.TagId = 48;
            SBASN1Tree.TElASN1ConstrainedTag xtag;
            xtag = ((SBASN1Tree.TElASN1ConstrainedTag)(Tag.GetField(Tag.AddField(true))));
            xtag.TagId = 48;
            FIssuer.SaveToTag(xtag);
            SBASN1Tree.TElASN1SimpleTag stag;
            stag = ((SBASN1Tree.TElASN1SimpleTag)(Tag.GetField(Tag.AddField(false))));
            stag.TagId = 23;
            stag.Content = SBUtils.__Global.BytesOfString(SBUtils.__Global.DateTimeToUTCTime(FTime));
            // Negative numbers, including the -1 default, count as absent and give a two-field
            // SEQUENCE that LoadFromTag accepts.
            if(FNumber >= 0)
            {
                stag = ((SBASN1Tree.TElASN1SimpleTag)(Tag.GetField(Tag.AddField(false))));
                stag.TagId = 2;
                SBASN1Tree.__Global.ASN1WriteInteger(stag, FNumber);
            }
        }

        protected override void Dispose(bool Disposing)
        {
            object issuerObj;
            if(!fj)
                try
                {
                    if(Disposing)
                    {
                        // FreeAndNil takes an object by ref, so the issuer goes through a local of
                        // that type and the result is stored back.
                        issuerObj = FIssuer;
                        SBUtils.__Global.FreeAndNil(ref issuerObj);
                        FIssuer = (SBRDN.TElRelativeDistinguishedName)issuerObj;
                    }
                }
                finally
                {
                    base.Dispose(Disposing);
                }
        }

        public TElCMSCRLIdentifier() : base() 
        {
            FIssuer = new SBRDN.TElRelativeDistinguishedName();
            // The OLE Automation zero date stands for an empty time; Clear uses the same value.
            FTime = System.DateTime.FromOADate(0);
            FNumber = -1;
        }
        
        /// <summary>
        /// Clears the data.
        /// </summary>
        public void Clear()
        {
            FIssuer.Clear();
            FTime = System.DateTime.FromOADate(0);
            FNumber = -1;
        }

        /// <summary>
        /// Holds the CRL issuer distinguished name.
        /// </summary>
        public SBRDN.TElRelativeDistinguishedName Issuer
        {
            get
            {
                // Returns the owned instance itself, so callers edit this identifier's issuer
                // directly and must not free it.
                return FIssuer;
            }
        }

        /// <summary>
        /// Holds the CRL generation time.
        /// </summary>
        public System.DateTime Time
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

        /// <summary>
        /// Holds CRL generation number.
        /// </summary>
        public int Number
        {
            get
            {
                return FNumber;
            }
            set
            {
                // Assigning a negative value makes SaveToTag leave the number out.
                FNumber = value;
            }
        }
    }
}
