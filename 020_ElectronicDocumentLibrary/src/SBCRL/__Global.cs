using System.Runtime.InteropServices;

using SBUtils;
using QUABELIO;
using SBRDN;
using SBX509;
using SBSettings;
using SBASN1Tree;

namespace SBCRL
{
    [StructLayout(LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)] 
    public class __Global
    {
        /// <summary>
        /// The CRL has invalid format.
        /// </summary>
        public const int SB_CRL_ERROR_INVALID_FORMAT = 8705;
        /// <summary>
        /// Bad CRL signature algorithm.
        /// </summary>
        public const int SB_CRL_ERROR_BAD_SIGNATURE_ALGORITHM = 8706;
        /// <summary>
        /// The CRL has no or malformed issuer distinguished name.
        /// </summary>
        public const int SB_CRL_ERROR_INVALID_ISSUER = 8707;
        /// <summary>
        /// Invalid CRL signature.
        /// </summary>
        public const int SB_CRL_ERROR_INVALID_SIGNATURE = 8708;
        /// <summary>
        /// Unsupported CRL version number.
        /// </summary>
        public const int SB_CRL_ERROR_UNSUPPORTED_VERSION = 8709;
        /// <summary>
        /// Unsupported cryptographic algorithm.
        /// </summary>
        public const int SB_CRL_ERROR_UNSUPPORTED_ALGORITHM = 8710;
        /// <summary>
        /// Invalid certificate.
        /// </summary>
        public const int SB_CRL_ERROR_INVALID_CERTIFICATE = 8711;
        /// <summary>
        /// Item with such an index is already present in the list.
        /// </summary>
        public const int SB_CRL_ERROR_ALREADY_EXISTS = 8712;
        /// <summary>
        /// No item with such an index is not present in the list.
        /// </summary>
        public const int SB_CRL_ERROR_NOT_FOUND = 8713;
        /// <summary>
        /// Unable to find the private key associated with the supplied certificate.
        /// </summary>
        public const int SB_CRL_ERROR_PRIVATE_KEY_NOT_FOUND = 8714;
        /// <summary>
        /// Usupported type of certificate.
        /// </summary>
        public const int SB_CRL_ERROR_UNSUPPORTED_CERTIFICATE = 8715;
        /// <summary>
        /// Unexpected internal error.
        /// </summary>
        public const int SB_CRL_ERROR_INTERNAL_ERROR = 8716;
        /// <summary>
        /// Supplied buffer to get the data into is too small.
        /// </summary>
        public const int SB_CRL_ERROR_BUFFER_TOO_SMALL = 8717;
        /// <summary>
        /// There is no certificates, imported signatures and CRLs.
        /// </summary>
        public const int SB_CRL_ERROR_NOTHING_TO_VERIFY = 8718;
        /// <summary>
        /// No valid CRL was found in the PKCS#7 CRL.
        /// </summary>
        public const int SB_CRL_ERROR_NO_SIGNED_CRL_FOUND = 8719;

        /// <summary>
        /// AuthorityKeyIdentifier CRL extension is present and decoded (RFC 3280, 5.2.1).
        /// </summary>
        public const short crlAuthorityKeyIdentifier = 0x0001;
        /// <summary>
        /// IssuerAlternativeName CRL extension is present and decoded (RFC 3280, 5.2.2).
        /// </summary>
        public const short crlIssuerAlternativeName = 0x0002;
        /// <summary>
        /// CRLNumber CRL extension is present and decoded (RFC 3280, 5.2.3).
        /// </summary>
        public const short crlCRLNumber = 0x0004;
        /// <summary>
        /// DeltaCRLIndicator CRL extension is present and decoded (RFC 3280, 5.2.4).
        /// </summary>
        public const short crlDeltaCRLIndicator = 0x0008;

        /// <summary>
        /// ReasonCode CRL entry extension is present and decoded (RFC 3280, 5.3.1).
        /// </summary>
        public const short crlReasonCode = 0x0001;
        /// <summary>
        /// HoldInstructionCode CRL entry extension is present and decoded (RFC 3280, 5.3.2).
        /// </summary>
        public const short crlHoldInstructionCode = 0x0002;
        /// <summary>
        /// InvalidityDate CRL entry extension is present and decoded (RFC 3280, 5.3.3).
        /// </summary>
        public const short crlInvalidityDate = 0x0004;
        /// <summary>
        /// CertificateIssuer CRL entry extension is present and decoded (RFC 3280, 5.3.4).
        /// </summary>
        public const short crlCertificateIssuer = 0x0008;
        
        internal const double YEAR2050 = 54789.0;

        internal const string SInvalidCRL = "Invalid CRL";

        internal static SBUtils.TBufferTypeConst SB_OID_EXT_AUTHORITYKEYIDENTIFIER = new SBUtils.TBufferTypeConst( new byte[] { 0x55/* U */, 0x1D/* . */, 0x23/* # */ } );
        internal static SBUtils.TBufferTypeConst SB_OID_EXT_ISSUERALTERNATIVENAME = new SBUtils.TBufferTypeConst( new byte[] { 0x55/* U */, 0x1D/* . */, 0x12 } );
        internal static SBUtils.TBufferTypeConst SB_OID_EXT_CRLNUMBER = new SBUtils.TBufferTypeConst( new byte[] { 0x55/* U */, 0x1D/* . */, 0x14 } );
        internal static SBUtils.TBufferTypeConst SB_OID_EXT_DELTACRLINDICATOR = new SBUtils.TBufferTypeConst( new byte[] { 0x55/* U */, 0x1D/* . */, 0x1B } );
        internal static SBUtils.TBufferTypeConst SB_OID_EXT_ISSUINGDISTRIBUTIONPOINT = new SBUtils.TBufferTypeConst( new byte[] { 0x55/* U */, 0x1D/* . */, 0x1C } );
        internal static SBUtils.TBufferTypeConst SB_OID_EXT_REASONCODE = new SBUtils.TBufferTypeConst( new byte[] { 0x55/* U */, 0x1D/* . */, 0x15 } );
        internal static SBUtils.TBufferTypeConst SB_OID_EXT_HOLDINSTRUCTIONCODE = new SBUtils.TBufferTypeConst( new byte[] { 0x55/* U */, 0x1D/* . */, 0x17 } );
        internal static SBUtils.TBufferTypeConst SB_OID_EXT_INVALIDITYDATE = new SBUtils.TBufferTypeConst( new byte[] { 0x55/* U */, 0x1D/* . */, 0x18 } );
        internal static SBUtils.TBufferTypeConst SB_OID_EXT_CERTIFICATEISSUER = new SBUtils.TBufferTypeConst( new byte[] { 0x55/* U */, 0x1D/* . */, 0x1D } );

        internal static SBUtils.TBufferTypeConst SB_OID_EXT_HIC_NONE = new SBUtils.TBufferTypeConst( new byte[] {  } );
        internal static SBUtils.TBufferTypeConst SB_OID_EXT_HIC_CALLISSUER = new SBUtils.TBufferTypeConst( new byte[] {  } );
        internal static SBUtils.TBufferTypeConst SB_OID_EXT_HIC_REJECT = new SBUtils.TBufferTypeConst( new byte[] {  } );
    }
}
