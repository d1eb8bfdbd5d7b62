/*
 * Parses a time-stamp token received by a TSP client into the fields of TElTSPInfo. ParseCMS first
 * verifies the CMS signed data with a TElMessageVerifier to get the encapsulated content, unless
 * told the input already is that content. It then walks the TSTInfo SEQUENCE: version, policy,
 * message imprint, serial number and time are required, followed by optional accuracy, ordering,
 * nonce and TSA name in that order. Certificates exposes the verifier's certificate storage, and
 * the nested MetaClass lets factory code create this client-side type.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using SBASN1Tree;

    namespace SBTSPClient
    {
        [ToolboxItem(false)]
        [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
        public class TElClientTSPInfo : SBTSPCommon.TElTSPInfo
        {
            /// <summary>
            /// Expected to be a TElCustomTSPClient; ParseCMS reads its IncludeCertificates setting.
            /// </summary>
            protected internal Object FOwner;
            protected internal Object FVerifier;
            /// <summary>
            /// Full DER encoding of the messageImprint SEQUENCE, tag and length included, not just
            /// the digest.
            /// </summary>
            protected internal byte[] FMessageImprint;
            /// <summary>
            /// Raw content bytes of the nonce INTEGER; empty when the token carries no nonce.
            /// </summary>
            protected internal byte[] FResponseNonce;
            protected internal byte[] FCMS;

            protected internal SBCustomCertStorage.TElCustomCertStorage GetCertificates()
            {
                return
                    (FVerifier as SBMessages.TElMessageVerifier).Certificates;
            }

            /// <summary>
            /// The base Dispose runs in finally, so base cleanup happens even if freeing the TSA
            /// name throws.
            /// </summary>
            protected internal override void Dispose(bool Disposing)
            {
                if (!FDisposed)
                {
                    try
                    {
                        if (Disposing)
                        {
                            object Obj = FTSAName;
                            SBUtils.__Global.FreeAndNil(ref Obj);
                            FTSAName = Obj as SBX509Ext.TElGeneralName;
                        }
                    }
                    finally
                    {
                        base.Dispose(Disposing);
                    }
                }
            }

            public TElClientTSPInfo()
            {
                // One verifier is created here and reused by every ParseCMS call; Certificates
                // reads from it.
                FVerifier = new SBMessages.TElMessageVerifier(null);
            }

            public int ParseCMS(byte[] CMSData)
            {
                return ParseCMS(CMSData, false);
            }

            /// <summary>
            /// Returns 0 on success, -1 when the content is not a well-formed TSTInfo, or the
            /// verifier's error code. FCMS keeps a copy of the input whatever the outcome.
            /// </summary>
            public int ParseCMS(byte[] CMSData, bool NoOuterInfo)
            {
                byte[] Signed = null;
                int len;
                int ret;
                FCMS = SBUtils.__Global.CloneBuffer(CMSData);
                if (!NoOuterInfo)
                {
                    len = 0;
                    SBUtils.__Global.SetLength(ref Signed, 0);

                    // The first Verify gets an empty buffer. A 0x2004 result is treated as a
                    // request for a larger buffer, with the size in len, so the buffer is resized
                    // and Verify repeated. Any other result of the first call is returned as is.
                    ret = (FVerifier as SBMessages.TElMessageVerifier).Verify(
                        CMSData, ref Signed, ref len);
                    if (ret == 0x2004)
                    {
                        SBUtils.__Global.SetLength(ref Signed, len);
                        ret = (FVerifier as SBMessages.TElMessageVerifier).Verify(
                            CMSData, ref Signed, ref len);
                        // After the second call, 0x2002 is still accepted when the owning client
                        // is set not to include certificates. Every other nonzero code is
                        // returned.
                        if ((ret != 0) && !((
                            !(FOwner as TElCustomTSPClient).IncludeCertificates) &&
                            (ret == 0x2002)))
                        {
                            return ret;
                        }
                        SBUtils.__Global.SetLength(ref Signed, len);
                    }
                    else
                        return ret;
                }
                else
                {
                    // With NoOuterInfo, the input is taken to be the encapsulated TSTInfo itself,
                    // and no signature is checked.
                    Signed = CMSData;
                }
                // From here every structural failure, including an exception while decoding,
                // returns -1. Fields assigned before the failing check keep their new values.
                ret = -1;
            
                try
                {
                    TElASN1ConstrainedTag Token = new TElASN1ConstrainedTag();
                    try
                    {
                        if (!Token.LoadFromBuffer(Signed))
                            return ret;
                    }
                    catch (Exception)
                    {
                        return ret;
                    }
                
                    if (Token.Count == 0)
                        return ret;
                    if (!Token.GetField(0).CheckType(QUABELIO.__Global.SB_ASN1_SEQUENCE, true))
                        return ret;  // can't contain TSTInfo!
                    TElASN1ConstrainedTag DecapEContent = Token.GetField(0) as TElASN1ConstrainedTag;
                
                    // Five elements are required: version, policy, message imprint, serial number
                    // and time.
                    if (DecapEContent.Count < 5)  // at least mandatory fields...
                        return ret;
                
                    if (!DecapEContent.GetField(0).CheckType(QUABELIO.__Global.SB_ASN1_INTEGER, false))
                        return ret;
                    TElASN1SimpleTag ASN1Sim = DecapEContent.GetField(0) as TElASN1SimpleTag;

                    // Only version 1 is accepted.
                    if (SBASN1Tree.__Global.ASN1ReadInteger(ASN1Sim) != 1)
                        return ret;
    
                    if (!DecapEContent.GetField(1).CheckType(QUABELIO.__Global.SB_ASN1_OBJECT, false))
                        return ret;

                    if (!DecapEContent.GetField(2).CheckType(QUABELIO.__Global.SB_ASN1_SEQUENCE, true))
                        return ret;
                    // message digest
                    TElASN1ConstrainedTag ASN1 = DecapEContent.GetField(2) as TElASN1ConstrainedTag;

                    len = 0;
                    SBUtils.__Global.SetLength(ref FMessageImprint, len);
                    // Sized in two steps: the first save reports the length, and the second writes
                    // into the sized buffer.
                    ASN1.SaveToBuffer(ref FMessageImprint, ref len);
                    SBUtils.__Global.SetLength(ref FMessageImprint, len);
                    ASN1.SaveToBuffer(ref FMessageImprint, ref len);
                
                    if (!DecapEContent.GetField(3).CheckType(QUABELIO.__Global.SB_ASN1_INTEGER, false))
                        return ret;

                    ASN1Sim = DecapEContent.GetField(3) as TElASN1SimpleTag;
                    FSerialNumber = ASN1Sim.Content;
                    if (!DecapEContent.GetField(4).CheckType(QUABELIO.__Global.SB_ASN1_GENERALIZEDTIME, false))
                        return ret;
                    ASN1Sim = DecapEContent.GetField(4) as TElASN1SimpleTag;
                    FTime = SBUtils.__Global.GeneralizedTimeToDateTime(
                        SBUtils.__Global.StringOfBytes(ASN1Sim.Content));
                    // i marks the next optional element. Each optional field is taken only if its
                    // tag matches at position i, so any of them may be absent, but those present
                    // must appear in this order.
                    int i = 5;
                    FResponseNonce = SBUtils.__Global.EmptyBuffer;
                    // The accuracy values are reset, so a token without accuracy reports
                    // FAccuracySet false and all three values zero.
                    FAccuracySet = false;
                    FAccuracySec = 0;
                    FAccuracyMilli = 0;
                    FAccuracyMicro = 0;
                    if ((i < DecapEContent.Count) && (DecapEContent.GetField(i).CheckType(QUABELIO.__Global.SB_ASN1_SEQUENCE, true)))
                    {
                        // accuracy
                        ASN1 = DecapEContent.GetField(i) as TElASN1ConstrainedTag;
                        FAccuracySet = true;
                        int j = 0;
                        if ((j < ASN1.Count) && (ASN1.GetField(j).CheckType(QUABELIO.__Global.SB_ASN1_INTEGER, false)))
                        {
                            ASN1Sim = ASN1.GetField(j) as TElASN1SimpleTag;
                            FAccuracySec = SBASN1Tree.__Global.ASN1ReadInteger(ASN1Sim);
                            j++;
                        }

                        // The context-specific tags 0x80 and 0x81 carry the millis and micros of
                        // the accuracy. Each is optional and is read only after the seconds, if
                        // present.
                        if ((j < ASN1.Count) && (ASN1.GetField(j).CheckType(0x80, false)))
                        {
                            ASN1Sim = ASN1.GetField(j) as TElASN1SimpleTag;
                            FAccuracyMilli = SBASN1Tree.__Global.ASN1ReadInteger(ASN1Sim);
                            j++;
                        }

                        if ((j < ASN1.Count) && (ASN1.GetField(j).CheckType(0x81, false)))
                        {
                            ASN1Sim = ASN1.GetField(j) as TElASN1SimpleTag;
                            FAccuracyMicro = SBASN1Tree.__Global.ASN1ReadInteger(ASN1Sim);
                        }

                        i++;
                    }

                    if ((i < DecapEContent.Count) && (DecapEContent.GetField(i).CheckType(QUABELIO.__Global.SB_ASN1_BOOLEAN, false)))
                    {
                        i++;
                        // ordering is not interesting
                    }

                    if ((i < DecapEContent.Count) && (DecapEContent.GetField(i).CheckType(QUABELIO.__Global.SB_ASN1_INTEGER, false)))
                    {
                        // response nonce
                        ASN1Sim = DecapEContent.GetField(i) as TElASN1SimpleTag;
                        FResponseNonce = ASN1Sim.Content;
                        i++;
                    }

                    // A constructed [0] element holds the TSA name. Any earlier TElGeneralName is
                    // freed, and a new one is loaded from the first inner element.
                    if ((i < DecapEContent.Count) && (DecapEContent.GetField(i).CheckType(0xA0, true)))
                    {
                        // TSA name
                        ASN1 = DecapEContent.GetField(i) as TElASN1ConstrainedTag;
                        if (FTSAName != null)
                        {
                            object Obj = FTSAName;
                            SBUtils.__Global.FreeAndNil(ref Obj);
                            FTSAName = Obj as SBX509Ext.TElGeneralName;
                        }
                        FTSAName = new SBX509Ext.TElGeneralName();
                        FTSAName.LoadFromTag(ASN1.GetField(0));
                        FTSANameSet = true;
                    }
                }
                catch
                {
                    return ret;
                }
                // Reached once the required fields have parsed; any elements after the TSA name
                // are not read.
                return 0;
            }  // ParseCMS

            [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
            public new class MetaClass : SBTSPCommon.TElTSPInfo.MetaClass
            {
                /// <summary>
                /// Single shared instance, returned by Instance and by GetMetaClass.
                /// </summary>
                internal readonly static TElClientTSPInfo.MetaClass instance
                    = new TElClientTSPInfo.MetaClass();
                
                protected internal MetaClass()
                  : base()
                {
                  ;
                }
                
                public static TElClientTSPInfo.MetaClass Instance
                {
                    get 
                    {
                        return instance;
                    }
                }

                public override System.Type ActualType
                { 
                    get { return typeof(TElClientTSPInfo); } 
                }

                /// <summary>
                /// Creates a new TElClientTSPInfo, so code that builds instances through
                /// GetMetaClass gets this client-side type.
                /// </summary>
                public override object @new()
                {
                    return new TElClientTSPInfo();
                }
            }

            public override SBTSPCommon.TElTSPInfo.MetaClass GetMetaClass()
            {
                return TElClientTSPInfo.MetaClass.Instance;
            }

            public override byte[] Nonce
            {
                get { return FNonce; }
                set { FNonce = value; }
            }

            public SBCustomCertStorage.TElCustomCertStorage Certificates
            {
                get { return GetCertificates(); }
            }

            public byte[] MessageImprint
            {
                get { return FMessageImprint; }
            }

            public byte[] ResponseNonce
            {
                get { return FResponseNonce; }
            }
            
            public byte[] CMS
            {
                get { return FCMS; }
            }
        }
    }
