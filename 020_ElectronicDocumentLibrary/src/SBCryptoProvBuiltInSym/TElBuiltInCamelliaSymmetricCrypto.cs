/*
 * Implements the Camellia block cipher on top of the shared TElBuiltInSymmetricCrypto base, which
 * handles mode of operation and key storage. A constructor fixes the key and block size from a
 * numeric algorithm ID or an OID, and SetKeyMaterial checks key and IV lengths before handing them
 * to the base. InitializeEncryption or InitializeDecryption must then run to expand the key into
 * FKey, which EncryptBlock and DecryptBlock read for each 16-byte block. The nested MetaClass
 * singleton creates instances and answers which IDs and OIDs are supported and their default
 * lengths; the static helpers forward to it.
 */
using System;
using System.Runtime.InteropServices;
using SBCryptoProv;
using SBSharedResource;
using SBUtils;

namespace SBCryptoProvBuiltInSym {

	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElBuiltInCamelliaSymmetricCrypto : TElBuiltInSymmetricCrypto {
		/// <summary>
		/// Expanded key schedule shared by both block methods; it stays unset until one of the
		/// Initialize methods runs.
		/// </summary>
		protected SBCamellia.TSBCamelliaExpandedKey FKey;

		/// <summary>
		/// Rejects a 20-byte key, or an 8-byte IV, before the base stores anything. A null IV
		/// counts as length 0 and passes, and the key must be 16, 24 or 32 bytes.
		/// </summary>
		protected override void SetKeyMaterial(TElCustomCryptoKey Material) {
			int i = (Material.IV == null) ? 0 : Material.IV.Length;
			if (!((i == 0) || (i == 16))) {
				throw new EElSymmetricCryptoError("Invalid key material");
			}
			i = (Material.Value == null) ? 0 : Material.Value.Length;
			if (!((i == 16) || (i == 24) || (i == 32))) {
				throw new EElSymmetricCryptoError("Invalid key material");
			}
			base.SetKeyMaterial(Material);
		}

		/// <summary>
		/// The last argument is false only when FKeySize is 16; the 24- and 32-byte settings both
		/// pass true.
		/// </summary>
		protected override void  EncryptBlock(byte[] Buffer, int Index, ref byte[] OutBuffer, int OutIndex) {
			if (FKeySize == 16) {
				SBCamellia.__Global.EncryptBlock(Buffer, Index, ref OutBuffer, OutIndex, FKey, false);
			} else {
				SBCamellia.__Global.EncryptBlock(Buffer, Index, ref OutBuffer, OutIndex, FKey, true);
			}
		}

		/// <summary>
		/// Uses the same block routine as encryption. Whether it decrypts depends on which schedule
		/// InitializeDecryption put in FKey.
		/// </summary>
		protected override void DecryptBlock(byte[] Buffer, int Index, ref byte[] OutBuffer, int OutIndex) {
			if (FKeySize == 16) {
				SBCamellia.__Global.EncryptBlock(Buffer, Index, ref OutBuffer, OutIndex, FKey, false);
			} else {
				SBCamellia.__Global.EncryptBlock(Buffer, Index, ref OutBuffer, OutIndex, FKey, true);
			}
		}

		/// <summary>
		/// 28697, 28698 and 28699 give key sizes of 16, 24 and 32 bytes with 16-byte blocks. 28690
		/// sets key size 0 and leaves the block size as the base set it. Any other ID throws.
		/// </summary>
		public TElBuiltInCamelliaSymmetricCrypto(int AlgID, [Optional, DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode) : base(Mode) {
			if (AlgID == 28690) {
				FKeySize = 0;
			} else if (AlgID == 28697) {
				FBlockSize = 16;
				FKeySize = 16;
			} else if (AlgID == 28698) {
				FBlockSize = 16;
				FKeySize = 24;
			} else if (AlgID == 28699) {
				FBlockSize = 16;
				FKeySize = 32;
			} else {
				throw new EElSymmetricCryptoError(String.Format("Unsupported algorithm ({0})", AlgID));
			}
		}

		/// <summary>
		/// Each of the three Camellia OIDs accepts only the default or CBC mode; any other mode
		/// throws before FOID or the sizes are set. An unknown OID throws with its dotted text.
		/// </summary>
		public TElBuiltInCamelliaSymmetricCrypto(byte[] AlgOID, [Optional, DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode) : base(AlgOID, Mode) {
			if (SBUtils.__Global.CompareContent(AlgOID, SBConstants.__Global.SB_OID_CAMELLIA128_CBC)) {
				switch (Mode) {
					case TSBBuiltInSymmetricCryptoMode.cmDefault:
					case TSBBuiltInSymmetricCryptoMode.cmCBC:
						break;
					default:
						throw new EElSymmetricCryptoError("Invalid cipher mode of operation");
				}
				FOID = AlgOID;
				FBlockSize = 16;
				FKeySize = 16;
			} else if (SBUtils.__Global.CompareContent(AlgOID, SBConstants.__Global.SB_OID_CAMELLIA192_CBC)) {
				switch (Mode) {
					case TSBBuiltInSymmetricCryptoMode.cmDefault:
					case TSBBuiltInSymmetricCryptoMode.cmCBC:
						break;
					default:
						throw new EElSymmetricCryptoError("Invalid cipher mode of operation");
				}
				FOID = AlgOID;
				FBlockSize = 16;
				FKeySize = 24;
			} else if (SBUtils.__Global.CompareContent(AlgOID, SBConstants.__Global.SB_OID_CAMELLIA256_CBC)) {
				switch (Mode) {
					case TSBBuiltInSymmetricCryptoMode.cmDefault:
					case TSBBuiltInSymmetricCryptoMode.cmCBC:
						break;
					default:
						throw new EElSymmetricCryptoError("Invalid cipher mode of operation");
				}
				FOID = AlgOID;
				FBlockSize = 16;
				FKeySize = 32;
			} else {
				throw new EElSymmetricCryptoError(String.Format("Unsupported algorithm ({0})", SBUtils.__Global.OIDToStr(AlgOID)));
			}
		}

		/// <summary>
		/// Same as passing ID 28690.
		/// </summary>
		public TElBuiltInCamelliaSymmetricCrypto([Optional, DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode) : this(28690, Mode) {
		}

		/// <summary>
		/// The base runs first, and FKeyMaterial must already be set through SetKeyMaterial, since
		/// its Value is expanded here.
		/// </summary>
		public override void  InitializeEncryption() {
			base.InitializeEncryption();
			SBCamellia.__Global.ExpandKeyForEncryption(FKeyMaterial.Value, out FKey);

		}
		public override void InitializeDecryption() {
			base.InitializeDecryption();
			// CBC and ECB get the decryption schedule. Any other mode keeps the encryption
			// schedule, so DecryptBlock then runs the forward cipher.
			if ((FMode == TSBBuiltInSymmetricCryptoMode.cmCBC) || (FMode == TSBBuiltInSymmetricCryptoMode.cmECB)) {
				SBCamellia.__Global.ExpandKeyForDecryption(FKeyMaterial.Value, out FKey);
			} else {
				SBCamellia.__Global.ExpandKeyForEncryption(FKeyMaterial.Value, out FKey);
			}
		}

		/// <summary>
		/// Returns the shared singleton rather than a new descriptor.
		/// </summary>
		public override TElBuiltInSymmetricCrypto.MetaClass GetMetaClass() {
			return TElBuiltInCamelliaSymmetricCrypto.MetaClass.instance;
		}

		/// <summary>
		/// These static helpers only forward to the singleton's overrides below.
		/// </summary>
		protected static void GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen) {
			TElBuiltInCamelliaSymmetricCrypto.MetaClass.instance.GetDefaultKeyAndBlockLengths(OID, ref KeyLen, ref BlockLen);
		}
		protected static void GetDefaultKeyAndBlockLengths(int AlgID, ref int KeyLen, ref int BlockLen) {
			TElBuiltInCamelliaSymmetricCrypto.MetaClass.instance.GetDefaultKeyAndBlockLengths(AlgID, ref KeyLen, ref BlockLen);
		}

		protected static bool IsAlgorithmSupported(byte[] AlgOID) {
			return TElBuiltInCamelliaSymmetricCrypto.MetaClass.instance.IsAlgorithmSupported(AlgOID);
		}
		protected static bool IsAlgorithmSupported(int AlgID) {
			return TElBuiltInCamelliaSymmetricCrypto.MetaClass.instance.IsAlgorithmSupported(AlgID);
		}

		[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
		public class MetaClass : TElBuiltInSymmetricCrypto.MetaClass {
			internal static readonly TElBuiltInCamelliaSymmetricCrypto.MetaClass instance;

			protected internal MetaClass() {
			}

			public static MetaClass Instance {
				get {
					return instance;
				}
			}
			static MetaClass() {
				instance = new TElBuiltInCamelliaSymmetricCrypto.MetaClass();
			}

			public override Type ActualType {
				get {
					return typeof(TElBuiltInCamelliaSymmetricCrypto);
				}
			}

			public override object @new([Optional, DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode) {
				return new TElBuiltInCamelliaSymmetricCrypto(Mode);
			}

			public override object @new(byte[] AlgOID, [Optional, DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode) {
				return new TElBuiltInCamelliaSymmetricCrypto(AlgOID, Mode);
			}

			public override object @new(int AlgID, [Optional, DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode) {
				return new TElBuiltInCamelliaSymmetricCrypto(AlgID, Mode);
			}

			/// <summary>
			/// An unrecognised OID yields KeyLen 0, while BlockLen is set to 16 in every case.
			/// </summary>
			protected internal override void GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen) {
				if (SBUtils.__Global.CompareContent(OID, SBConstants.__Global.SB_OID_CAMELLIA128_CBC)) {
					KeyLen = 16;
				} else if (SBUtils.__Global.CompareContent(OID, SBConstants.__Global.SB_OID_CAMELLIA192_CBC)) {
					KeyLen = 24;
				} else if (SBUtils.__Global.CompareContent(OID, SBConstants.__Global.SB_OID_CAMELLIA256_CBC)) {
					KeyLen = 32;
				} else {
					KeyLen = 0;
				}
				BlockLen = 16;
			}

			/// <summary>
			/// 28690 falls into the else branch and yields KeyLen 0, even though
			/// IsAlgorithmSupported accepts it.
			/// </summary>
			protected internal override void GetDefaultKeyAndBlockLengths(int AlgID, ref int KeyLen, ref int BlockLen) {
				if (AlgID == 28697) {
					KeyLen = 16;
				} else if (AlgID == 28698) {
					KeyLen = 24;
				} else if (AlgID == 28699) {
					KeyLen = 32;
				} else {
					KeyLen = 0;
				}
				BlockLen = 16;
			}

			/// <summary>
			/// Only the three CBC OIDs match; there is no OID form of ID 28690.
			/// </summary>
			protected internal override bool IsAlgorithmSupported(byte[] AlgOID) {
				return (SBUtils.__Global.CompareContent(AlgOID, SBConstants.__Global.SB_OID_CAMELLIA128_CBC) || SBUtils.__Global.CompareContent(AlgOID, SBConstants.__Global.SB_OID_CAMELLIA192_CBC) || SBUtils.__Global.CompareContent(AlgOID, SBConstants.__Global.SB_OID_CAMELLIA256_CBC)) ;
			}

			/// <summary>
			/// Accepts the four IDs that the numeric constructor accepts without throwing.
			/// </summary>
			protected internal override bool IsAlgorithmSupported(int AlgID) {
				return (AlgID == 28690 || AlgID == 28697 || AlgID == 28698 || AlgID == 28699) ;
			}
		}

	}
}
