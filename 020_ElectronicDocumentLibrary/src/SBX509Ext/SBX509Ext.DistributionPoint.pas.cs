/*
 * Holds one certificate distribution point: a distribution-point name and a CRL-issuer name list,
 * plus a reason-flags value and an Included value. Both name lists are created in the constructor
 * and exposed without setters, so callers fill the existing objects instead of replacing them.
 * ReasonFlags and Included start at 1919 and 7 and can be overwritten freely.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using SBX509Ext;
using SBUtils;
using SBX509;
using SBConstants;
using SBPEM;
using SBSHA1;
using SBSHA2;
using SBMD;
using SBMessageDigest;
using SBTypes;
using SBRDN;
using SBRSA;
using SBX509Tools;
using SBNeTypes;
using Microsoft.Win32;
using SBLDAP;
using SBLDAPClient;
using SBLDAPUtils;
using SBLDAPTypes;
using QUABELIO;
using SBASN1Tree;
using SBPKCS12;
using SBPKCS7;
using SBPKCS10;
using TALVADOR;
using SBRC4;
using SBSHA;
using SBDES;
using SBB64;
using SBHMAC;
using SBSimpleSock;
using SBRandom;
using SBOCSPClient;
using SBReportClient;
using SBOCSPCommon;
using SBCustomCertStorage;
using SBRTPTypes;
using SBPGPConstants;
using SBPGPKeys;
using SBPGPKeys_Abstract;
using SBPGPWinFormsUtils;
using SBS_MIME;
using SBMIME;
using SBVCERUtils;
using SBQP;
using SBUDP;
using SBCore;
using SBXMLUtils;
using SBLog;
using SBSymmetricCrypto;
using SBHTTP;
using SBHTTPCfg;
using SBHTTPConstants;
namespace SBX509Ext
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElDistributionPoint : MarshalByRefObject
	{
		protected internal TElGeneralNames FName;
		protected internal TElGeneralNames FCRLIssuer;
		protected internal int FReasonFlags;
		protected internal short FIncluded;
		public TElDistributionPoint()
		{
			FName = new TElGeneralNames();
			FCRLIssuer = new TElGeneralNames();
			// These starting values apply to every new instance until a caller sets the
			// properties.
			FReasonFlags = 1919;
			FIncluded = 7;
		}

		public TElGeneralNames Name
		{
			get
			{
				return FName;
			}
		}

		public int ReasonFlags
		{
			get
			{
				return FReasonFlags;
			}
			set
			{
				FReasonFlags = value;
			}
		}

		public TElGeneralNames CRLIssuer
		{
			get
			{
				return FCRLIssuer;
			}
		}

		public short Included
		{
			get
			{
				return FIncluded;
			}
			set
			{
				FIncluded = value;
			}
		}
	}
}
