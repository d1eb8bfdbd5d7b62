/*
 * Holds one name constraint: a base general name plus Minimum and Maximum integers. The base
 * object is created in the constructor and exposed read-only, so callers edit it in place. Minimum
 * and Maximum start at 0 and are stored without range checks, so nothing prevents Minimum from
 * exceeding Maximum.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime;
using System.Runtime.CompilerServices;
using SBUtils;
using SBConstants;
using SBRDN;
using QUABELIO;
using SBASN1Tree;
using SBX509;
using SBTypes;
using System.Windows.Forms;
using SBX509Ext;
using SBX509Tools;
using SBSHA1;
using SBSHA2;
using SBMD;
using SBMessageDigest;
using SBNeTypes;
using SBRSA;
using Microsoft.Win32;
using SBLDAP;
using SBLDAPClient;
using SBLDAPUtils;
using SBLDAPTypes;
using SBPEM;
using SBPKCS12;
using SBPKCS7;
using SBASN1Common;
using SBPKCS10;
using SBCryptoProv;
using TALVADOR;
using SBRC4;
using SBSHA;
using SBMath;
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
using SBNameValueInterface;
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
using SBHTTPUtils;
using SBHTTPConstants;
namespace SBX509Ext
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElNameConstraint : MarshalByRefObject
	{
		protected internal TElGeneralName FBase;
		protected internal int FMinimum;
		protected internal int FMaximum;
		public TElNameConstraint()
		{
			FBase = new TElGeneralName();
		}

		public TElGeneralName Base
		{
			get
			{
				return FBase;
			}
		}

		public int Minimum
		{
			get
			{
				return FMinimum;
			}
			set
			{
				FMinimum = value;
			}
		}

		public int Maximum
		{
			get
			{
				return FMaximum;
			}
			set
			{
				FMaximum = value;
			}
		}
	}
}
