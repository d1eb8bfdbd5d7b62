/*
 * Builds TElSymmetricCrypto objects and answers support and default-size questions for symmetric
 * algorithms named by integer ID or OID. Every method picks the provider afresh on each call: the
 * assigned CryptoProvider if it is non-null, otherwise the default provider, so setting the
 * property back to null restores the default. For an unsupported algorithm, CreateInstance returns
 * null rather than throwing.
 */
namespace SBSymmetricCrypto
{
	using System.Runtime.InteropServices;

	public class TElSymmetricCryptoFactory
	{
		/// <summary>
		/// Optional provider override; while it is null, each call asks SBCryptoProvDefault for the
		/// default provider.
		/// </summary>
		private SBCryptoProv.TElCustomCryptoProvider FCryptoProvider;

		public TElSymmetricCryptoFactory() : base()
		{
		}

		/// <summary>
		/// Checks support for the OID with an empty parameter buffer and the mode converted by
		/// ConvertSymmetricCryptoMode. Only then does it construct the instance, passing null as
		/// the third argument.
		/// </summary>
		public TElSymmetricCrypto CreateInstance([In] byte[] OID, [In, Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode)
		{
			TElSymmetricCrypto Result = default(TElSymmetricCrypto);
			SBCryptoProv.TElCustomCryptoProvider VProv = default(SBCryptoProv.TElCustomCryptoProvider);
			if (FCryptoProvider != null)
				VProv = FCryptoProvider;
			else
				VProv = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
			if (VProv.IsAlgorithmSupported(OID, SBUtils.__Global.EmptyBuffer, __Global.ConvertSymmetricCryptoMode(Mode)))
				Result = new TElSymmetricCrypto(OID, Mode, null);
			else
				Result = null;
			return Result;
		}
		
		/// <summary>
		/// Works like the OID overload but is keyed by integer algorithm ID, so no parameter buffer
		/// is passed.
		/// </summary>
		public TElSymmetricCrypto CreateInstance([In] int Alg, [In, Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode)
		{
			TElSymmetricCrypto Result = default(TElSymmetricCrypto);
			SBCryptoProv.TElCustomCryptoProvider VProv = default(SBCryptoProv.TElCustomCryptoProvider);
			if (FCryptoProvider != null)
				VProv = FCryptoProvider;
			else
				VProv = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
			if (VProv.IsAlgorithmSupported(Alg, __Global.ConvertSymmetricCryptoMode(Mode)))
				Result = new TElSymmetricCrypto(Alg, Mode, null);
			else
				Result = null;
			return Result;
		}
		
		/// <summary>
		/// Checks with mode value 0 rather than a converted TSBSymmetricCryptoMode, so true here
		/// does not by itself mean CreateInstance succeeds for a given mode.
		/// </summary>
		public bool IsAlgorithmSupported([In] byte[] OID)
		{
			bool Result = false;
			SBCryptoProv.TElCustomCryptoProvider VProv = default(SBCryptoProv.TElCustomCryptoProvider);
			if (FCryptoProvider != null)
				VProv = FCryptoProvider;
			else
				VProv = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
			Result = VProv.IsAlgorithmSupported(OID, SBUtils.__Global.EmptyBuffer, 0);
			return Result;
		}
		
		public bool IsAlgorithmSupported([In] int Alg)
		{
			bool Result = false;
			SBCryptoProv.TElCustomCryptoProvider VProv = default(SBCryptoProv.TElCustomCryptoProvider);
			if (FCryptoProvider != null)
				VProv = FCryptoProvider;
			else
				VProv = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
			Result = VProv.IsAlgorithmSupported(Alg, 0);
			return Result;
		}
		
		/// <summary>
		/// Reads the default key size and block size properties from the provider for mode 0 and
		/// decodes each one with GetIntegerPropFromBuffer. The method returns true in every case,
		/// so it does not signal an unsupported algorithm.
		/// </summary>
		public bool GetDefaultKeyAndBlockLengths([In] int Alg, ref int KeyLen, ref int BlockLen)
		{
			bool Result = false;
			SBCryptoProv.TElCustomCryptoProvider VProv = default(SBCryptoProv.TElCustomCryptoProvider);
			if (FCryptoProvider != null)
				VProv = FCryptoProvider;
			else
				VProv = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
			KeyLen = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(VProv.GetAlgorithmProperty(Alg, 0, SBCryptoProv.__Global.SB_ALGPROP_DEFAULT_KEY_SIZE), 0);
			BlockLen = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(VProv.GetAlgorithmProperty(Alg, 0, SBCryptoProv.__Global.SB_ALGPROP_BLOCK_SIZE), 0);
			Result = true;
			return Result;
		}
		
		/// <summary>
		/// OID form of the lookup above, passing an empty parameter buffer in each property query.
		/// </summary>
		public bool GetDefaultKeyAndBlockLengths([In] byte[] OID, ref int KeyLen, ref int BlockLen)
		{
			bool Result = false;
			SBCryptoProv.TElCustomCryptoProvider VProv = default(SBCryptoProv.TElCustomCryptoProvider);
			if (FCryptoProvider != null)
				VProv = FCryptoProvider;
			else
				VProv = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
			KeyLen = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(VProv.GetAlgorithmProperty(OID, SBUtils.__Global.EmptyBuffer, 0, SBCryptoProv.__Global.SB_ALGPROP_DEFAULT_KEY_SIZE), 0);
			BlockLen = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(VProv.GetAlgorithmProperty(OID, SBUtils.__Global.EmptyBuffer, 0, SBCryptoProv.__Global.SB_ALGPROP_BLOCK_SIZE), 0);
			Result = true;
			return Result;
		}

		public SBCryptoProv.TElCustomCryptoProvider CryptoProvider
		{
			get
			{
				return FCryptoProvider;
			}
			set
			{
				FCryptoProvider = value;
			}
		}
	}
}
