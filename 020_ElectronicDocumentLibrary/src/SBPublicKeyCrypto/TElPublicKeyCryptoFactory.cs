/*
 * Keeps an ordered list of public-key algorithm metaclasses and uses it to find and create
 * TElPublicKeyCrypto instances by OID or by integer algorithm code. The constructor registers four
 * defaults and stores the optional provider, which is later handed to every created instance.
 * Lookups scan from index 0 and stop at the first metaclass that reports support, so registration
 * order decides which class wins. CreateKeyInstance works apart from that list: it tries raw key
 * data as RSA and then as DSA key material.
 */
using System;
using System.Collections;
using System.IO;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using SBUtils;
using SBRC2Returns;
using SBCryptoProv;
using SBKeyMaterial;
using SBHTTPSConstants;
using SBUtilsCore;
using SysUtils;
using SBMath;
using SBCrypto;
using SBConstants;
using QUABELIO;
using SBCryptoProvUtils;
using TypInfo;
using SBRC4;
using SBRC2;
using SBRDN;
using TALVADOR;
using SBTwofish;
using SBBlowfish;

namespace SBPublicKeyCrypto
{
	[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
    public class TElPublicKeyCryptoFactory
	{
		/// <summary>
		/// Entries are only appended, never removed; the indexer and RegisteredClassCount read it
		/// directly.
		/// </summary>
		private ArrayList FRegisteredClasses;
		private TElCustomCryptoProvider FCryptoProvider;

		/// <summary>
		/// These four come first, so a class added later through RegisterClass is never chosen for
		/// an algorithm one of them already accepts.
		/// </summary>
		private void RegisterDefaultClasses()
		{
			RegisterClass(TElRSAPublicKeyCrypto.MetaClass.Instance);
			RegisterClass(TElDSAPublicKeyCrypto.MetaClass.Instance);
			RegisterClass(TElDHPublicKeyCrypto.MetaClass.Instance);
			RegisterClass(TElElGamalPublicKeyCrypto.MetaClass.Instance);
		}

		private TElPublicKeyCrypto.MetaClass GetRegisteredClass(int Index)
		{
			return FRegisteredClasses[Index] as TElPublicKeyCrypto.MetaClass;
		}

		private int GetRegisteredClassCount()
		{
			return FRegisteredClasses.Count;
		}

		public TElPublicKeyCryptoFactory([DefaultParameterValue(null)] TElCustomCryptoProvider CryptoProvider)
		{
			FRegisteredClasses = new ArrayList();
			RegisterDefaultClasses();
			FCryptoProvider = CryptoProvider;
		}

		/// <summary>
		/// First tries the data as RSA and then as DSA. For each type it tries a secret-key load
		/// first and falls back to a public-key load. It returns null when both types fail. Only
		/// EZalreNoError is caught; any other exception propagates to the caller.
		/// </summary>
		public TElPublicKeyMaterial CreateKeyInstance(byte[] Buffer, int Index, int Size, [DefaultParameterValue("")] string Password)
		{
			TElPublicKeyMaterial result = null;
			try
			{
				result = new TElRSAKeyMaterial();
				(result as TElRSAKeyMaterial).Passphrase = Password;
				try
				{
					// When the secret load throws EZalreNoError, a public load is tried on the
					// same object with the same bytes.
					result.LoadSecret(Buffer, Index, Size);
				}
				catch (EZalreNoError E)
				{
					result.LoadPublic(Buffer, Index, Size);
				}
				return result;
			}
			catch (EZalreNoError E)
			{
				// Frees the partly loaded RSA object before result is reused for the DSA attempt.
				object TempObj1 = result;
				SBUtils.__Global.FreeAndNil(ref TempObj1);
				result = TempObj1 as TElPublicKeyMaterial;
			}
			try
			{
				result = new TElDSAKeyMaterial();
				(result as TElDSAKeyMaterial).Passphrase = Password;
				try
				{
					result.LoadSecret(Buffer, Index, Size);
				}
				catch (EZalreNoError E)
				{
					result.LoadPublic(Buffer, Index, Size);
				}
				return result;
			}
			catch (EZalreNoError E)
			{
				object TempObj2 = result;
				SBUtils.__Global.FreeAndNil(ref TempObj2);
				result = TempObj2 as TElPublicKeyMaterial;
			}
			return null;
		}

		/// <summary>
		/// A Count of 0 means the rest of the stream: with Length 100 and Position 30, up to 70
		/// bytes are read. The number of bytes actually read, not the requested Count, is passed
		/// on.
		/// </summary>
		public TElPublicKeyMaterial CreateKeyInstance(Stream Stream, [DefaultParameterValue("")] string Password, [DefaultParameterValue(0)] int Count)
		{
			if (Count == 0)
				Count = (int)(Stream.Length - Stream.Position);

			byte[] Buffer = null;
			SBUtils.__Global.SetLength(ref Buffer, Count);
			Count = Stream.Read(Buffer, 0, Count);

			return CreateKeyInstance(Buffer, 0, Count, Password);
		}

		public void RegisterClass(TElPublicKeyCrypto.MetaClass Cls)
		{
			FRegisteredClasses.Add(Cls);
		}

		/// <summary>
		/// Returns null when no registered metaclass supports the OID. The provider passed on is
		/// null if none was given to the constructor.
		/// </summary>
		public TElPublicKeyCrypto CreateInstance(byte[] OID)
		{
			TElPublicKeyCrypto result = null;
			int i = 0;
			for (int stop = FRegisteredClasses.Count - 1; i <= stop; i++)
			{
				if ((FRegisteredClasses[i] as TElPublicKeyCrypto.MetaClass).IsAlgorithmSupported(OID))
				{
					result = (TElPublicKeyCrypto)(FRegisteredClasses[i] as TElPublicKeyCrypto.MetaClass).@new(OID, FCryptoProvider);
					break;
				}
			}
			return result;
		}

		/// <summary>
		/// Same first-match scan as the OID overload, keyed on the integer algorithm code.
		/// </summary>
		public TElPublicKeyCrypto CreateInstance(int Alg)
		{
			TElPublicKeyCrypto result = null;
			int i = 0;
			for (int stop = FRegisteredClasses.Count - 1; i <= stop; i++)
			{
				if ((FRegisteredClasses[i] as TElPublicKeyCrypto.MetaClass).IsAlgorithmSupported(Alg))
				{
					result = (TElPublicKeyCrypto)(FRegisteredClasses[i] as TElPublicKeyCrypto.MetaClass).@new(Alg, FCryptoProvider);
					break;
				}
			}
			return result;
		}

		/// <summary>
		/// Same scan as CreateInstance(OID) without creating anything, so it tells whether that
		/// call would find a metaclass.
		/// </summary>
		public bool IsAlgorithmSupported(byte[] OID)
		{
			bool result = false;
			int i = 0;
			for (int stop = FRegisteredClasses.Count - 1; i <= stop; i++)
			{
				if ((FRegisteredClasses[i] as TElPublicKeyCrypto.MetaClass).IsAlgorithmSupported(OID))
				{
					result = true;
					break;
				}
			}
			return result;
		}

		public bool IsAlgorithmSupported(int Alg)
		{
			bool result = false;
			int i = 0;
			for (int stop = FRegisteredClasses.Count - 1; i <= stop; i++)
			{
				if ((FRegisteredClasses[i] as TElPublicKeyCrypto.MetaClass).IsAlgorithmSupported(Alg))
				{
					result = true;
					break;
				}
			}
			return result;
		}

		#region Indexed Properties

		#region RegisteredClasses

		/// <summary>
		/// The index goes straight to the ArrayList, so an out-of-range value throws
		/// ArgumentOutOfRangeException.
		/// </summary>
		[IndexerName("RegisteredClasses")]
		public TElPublicKeyCrypto.MetaClass this[int Index]
		{
			get
			{
				return GetRegisteredClass(Index);
			}
		}

		#endregion

		#endregion

		#region Properties

		public int RegisteredClassCount
		{
			get
			{
				return GetRegisteredClassCount();
			}
		}

		#endregion

	} // class TElPublicKeyCryptoFactory

}
