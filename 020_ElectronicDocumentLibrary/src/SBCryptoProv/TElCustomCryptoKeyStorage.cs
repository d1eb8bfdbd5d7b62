/*
 * Defines the abstract base for a collection of crypto keys that derived storages fill in. The
 * Keys indexer, Count and IsPersistent each forward to a protected abstract getter (GetKey,
 * GetCount, GetIsPersistent), so their ranges and failure behaviour come from the derived class.
 * Adding, removing, clearing, cloning, locking and storage properties are all abstract. Their
 * optional TElRelativeDistinguishedName argument is interpreted only by each implementation.
 */
using System;
using System.Threading;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using SBUtils;
using SBX509;
using SBConstants;
using SBSHA;
using SBPluginCryptoProv;
using SBPluginCryptoKey;
using SBTwofish;
using SBUtilsPlugins;
using TALVADOR;
using SBDES;
using SBCryptoProvBuiltIn;
using SBRC4;
using SBRSA;
using SBDSA;
using SBDH;
using SBElGamal;
using SBRDN;
using SBPublicKeyCrypto;
using SBSHA1;
using SBBlowfish;
using SBMD5;
using SBSHA256;
using SBSHA512;
using SBHMAC;
using SBRC2;
using SBRC5;
using SBStrUtils;
using SBSharedResource;
using SBXMLDefs;
using SBKeyMaterial;
using SBHTTPSConstants;
using SBSubscriber;
using SBUtilsCore;
using SysUtils;
using SBCrypto;
using SBMath;

namespace SBCryptoProv
{
	[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
    public abstract class TElCustomCryptoKeyStorage : TSBDisposableBase
	{
		/// <summary>
		/// Read back only through CryptoProvider, and nothing in this class assigns it, so a
		/// derived storage that never sets it reports null.
		/// </summary>
		protected TElCustomCryptoProvider FCryptoProvider;

		protected abstract bool GetIsPersistent();

		protected abstract TElCustomCryptoKey GetKey(int Index);

		protected abstract int GetCount();

		public abstract int AddKey(TElCustomCryptoKey Key, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params);

		public abstract void RemoveKey(int Index, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params);

		public abstract void RemoveKey(TElCustomCryptoKey Key, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params);

		public abstract void Clear();

		public abstract TElCustomCryptoKeyStorage Clone([DefaultParameterValue(null)] TElRelativeDistinguishedName Params);

		public abstract void Lock();

		public abstract void Unlock();

		public abstract byte[] GetStorageProp(byte[] PropID, [DefaultParameterValue(null)] byte[] Default);

		public abstract void SetStorageProp(byte[] PropID, byte[] Value);

		public TElCustomCryptoKeyStorage() : base()
		{
		}

		#region Indexed Properties

		#region Keys

		/// <summary>
		/// Index bounds are whatever the derived GetKey enforces; use Count to know how many
		/// entries can be read.
		/// </summary>
		[IndexerName("Keys")]
		public TElCustomCryptoKey this[int Index]
		{
			get
			{
				return GetKey(Index);
			}
		}

		#endregion

		#endregion

		#region Properties

		public int Count
		{
			get
			{
				return GetCount();
			}
		}

		public bool IsPersistent
		{
			get
			{
				return GetIsPersistent();
			}
		}

		public TElCustomCryptoProvider CryptoProvider
		{
			get
			{
				return FCryptoProvider;
			}
		}

		#endregion

	}

}
