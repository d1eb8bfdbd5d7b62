/*
 * Caches the usage flags of a PKCS#11 secret key object as plain booleans. LoadProperties first
 * loads the inherited key properties and then fills each flag from one numbered object attribute.
 * The public setters only change these cached fields, and nothing shown here writes them back to
 * the object.
 */
using System.Runtime.InteropServices;
using SBUtils;
using SBPKCS11;
using SBPKCS11Templates;

namespace SBPKCS11Manager
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElPKCS11SecretKeyObject : TElPKCS11KeyObject
	{
		protected internal bool FDecrypt;
		protected internal bool FEncrypt;
		protected internal bool FExtractable;
		protected internal bool FSensitive;
		protected internal bool FSign;
		protected internal bool FUnwrap;
		protected internal bool FVerify;
		protected internal bool FWrap;
		protected internal override void LoadProperties()
		{
			// The base call comes first, so the inherited key state is loaded before the
			// secret-key flags are read.
			base.LoadProperties();
			// Each call reads the boolean attribute with the given numeric id into the field on
			// the same line, with false passed as its default. The order of the calls does not
			// matter, because each call writes a different field.
			ReadBoolAttribute(261u, false, out FDecrypt);
			ReadBoolAttribute(260u, false, out FEncrypt);
			ReadBoolAttribute(354u, false, out FExtractable);
			ReadBoolAttribute(259u, false, out FSensitive);
			ReadBoolAttribute(264u, false, out FSign);
			ReadBoolAttribute(262u, false, out FWrap);
			ReadBoolAttribute(263u, false, out FUnwrap);
			ReadBoolAttribute(266u, false, out FVerify);
		}

		public TElPKCS11SecretKeyObject(TElPKCS11Manager Owner) : base(Owner)
		{
		}

		public bool Decrypt
		{
			get { return FDecrypt; }
			set { FDecrypt = value; }
		}

		public bool Encrypt
		{
			get { return FEncrypt; }
			set { FEncrypt = value; }
		}

		public bool Extractable
		{
			get { return FExtractable; }
			set { FExtractable = value; }
		}

		public bool Sensitive
		{
			get { return FSensitive; }
			set { FSensitive = value; }
		}

		public bool Sign
		{
			get { return FSign; }
			set { FSign = value; }
		}

		public bool Unwrap
		{
			get { return FUnwrap; }
			set { FUnwrap = value; }
		}

		public bool Verify
		{
			get { return FVerify; }
			set { FVerify = value; }
		}

		public bool Wrap
		{
			get { return FWrap; }
			set { FWrap = value; }
		}
	}
}
