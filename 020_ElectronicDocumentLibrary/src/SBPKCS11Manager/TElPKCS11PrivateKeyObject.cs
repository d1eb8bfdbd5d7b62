/*
 * Mirrors the attributes of a PKCS#11 private-key object in fields, filled by LoadProperties and
 * exposed as properties.
 */
using System;
using System.Runtime.InteropServices;
using SBUtils;

namespace SBPKCS11Manager
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElPKCS11PrivateKeyObject : TElPKCS11KeyObject
	{
		/// <summary>
		/// These are cached attribute values, and each one is overwritten whenever LoadProperties
		/// runs.
		/// </summary>
		internal protected bool FAlwaysAuthenticate;
		internal protected bool FDecrypt;
		internal protected bool FExtractable;
		internal protected bool FSensitive;
		internal protected bool FSign;
		internal protected bool FSignRecover;
		internal protected Byte[] FSubject;
		internal protected bool FUnwrap;

		/// <summary>
		/// The base key attributes load first. Eight private-key attributes follow: seven CKA_
		/// flags and the CKA_SUBJECT bytes, each read into its matching field.
		/// </summary>
		internal protected override void LoadProperties()
		{
			base.LoadProperties();

			ReadBoolAttribute(SBPKCS11.Const.CKA_ALWAYS_AUTHENTICATE, false, out FAlwaysAuthenticate);
			ReadBoolAttribute(SBPKCS11.Const.CKA_DECRYPT, false, out FDecrypt);
			ReadBoolAttribute(SBPKCS11.Const.CKA_EXTRACTABLE, false, out FExtractable);
			ReadBoolAttribute(SBPKCS11.Const.CKA_SENSITIVE, false, out FSensitive);
			ReadBoolAttribute(SBPKCS11.Const.CKA_SIGN, false, out FSign);
			ReadBoolAttribute(SBPKCS11.Const.CKA_SIGN_RECOVER, false, out FSignRecover);
			ReadBinaryAttribute(SBPKCS11.Const.CKA_SUBJECT, out FSubject);
			ReadBoolAttribute(SBPKCS11.Const.CKA_UNWRAP, false, out FUnwrap);
		}

		public TElPKCS11PrivateKeyObject(TElPKCS11Manager Owner)
			: base(Owner)
		{
		}

		public bool AlwaysAuthenticate
		{
			get
			{
				return FAlwaysAuthenticate;
			}
			// Like the other setters here, this changes only the cached field. The shown code
			// writes nothing back to the token.
			set
			{
				FAlwaysAuthenticate = value;
			}
		}

		public bool Decrypt
		{
			get
			{
				return FDecrypt;
			}
			set
			{
				FDecrypt = value;
			}
		}

		public bool Extractable
		{
			get
			{
				return FExtractable;
			}
			set
			{
				FExtractable = value;
			}
		}

		public bool Sensitive
		{
			get
			{
				return FSensitive;
			}
			set
			{
				FSensitive = value;
			}
		}

		public bool Sign
		{
			get
			{
				return FSign;
			}
			set
			{
				FSign = value;
			}
		}

		public bool SignRecover
		{
			get
			{
				return FSignRecover;
			}
			set
			{
				FSignRecover = value;
			}
		}

		public Byte[] Subject
		{
			get
			{
				return FSubject;
			}
			set
			{
				FSubject = value;
			}
		}

		public bool Unwrap
		{
			get
			{
				return FUnwrap;
			}
			set
			{
				FUnwrap = value;
			}
		}
	}


}
