using System;
using System.Runtime.InteropServices;

using SBTypes;
using SBUtils;

using SBRandom;

namespace SBCryptoProv
{
/// <summary>
/// Base class for per-operation crypto state. It exposes algorithm, key, block, digest, mode and
/// padding settings through abstract getters and setters.
/// </summary>
public abstract class TElCustomCryptoContext : SBUtils.TSBDisposableBase
{
	// FIELDS

	// - Protected ==---------------------------------------------------------==

	protected internal TElCustomCryptoProvider FProvider;

	// -- Abstract ---------------------------------------------------=/
	// --- Getters ------------------------------------------------=/

	protected internal abstract Int32 GetAlgorithm();

	protected internal abstract Int32 GetAlgorithmClass();

	protected internal abstract Int32 GetKeySize();

	protected internal abstract Int32 GetBlockSize();

	protected internal abstract Int32 GetDigestSize();

	protected internal abstract Int32 GetMode();

	protected internal abstract Int32 GetPadding();


	// --- Setters ------------------------------------------------=/

	protected internal abstract void SetKeySize(Int32 Value);

	protected internal abstract void SetBlockSize(Int32 Value);

	protected internal abstract void SetDigestSize(Int32 Value);

	protected internal abstract void SetMode(Int32 Value);

	protected internal abstract void SetPadding(Int32 Value);

	/// <summary>
	/// Allows to get cryptographic context property value.
	/// </summary>
	/// <param name="PropID">Property OID.</param>
	/// <param name="Default">Default value of the property.</param>
	/// <returns>Property value.</returns>
	public abstract byte[] GetContextProp(byte[] PropID, [System.Runtime.InteropServices.DefaultParameterValue(null)] byte[] Default);


	/// <summary>
	/// Allows to set cryptographic context property value.
	/// </summary>
	/// <param name="PropID">Property OID.</param>
	/// <param name="Value">Property value.</param>
	public abstract void SetContextProp(byte[] PropID, byte[] Value);

	/// <summary>
	/// Creates a copy of the cryptographic context.
	/// </summary>
	/// <param name="Params">Output paramters, can be nil.</param>
	/// <returns>A copy of this crypto context.</returns>
	public abstract TElCustomCryptoContext Clone([System.Runtime.InteropServices.DefaultParameterValue(null)] SBRDN.TElRelativeDistinguishedName Params);

	/// <summary>
	/// Estimates the output size required to encrypt a buffer of a given size.
	/// </summary>
	/// <param name="InSize">Size of a buffer to encrypt.</param>
	/// <returns>Returns output buffer size required to encrypt InSize bytes.</returns>
	public abstract long EstimateOutputSize(long InSize);

	public TElCustomCryptoContext() : base()
	{
	}

	// PROPERTIES

	// - Public ==------------------------------------------------------------==

	public int Algorithm { get { return GetAlgorithm(); } }

	/// <summary>
	/// The provider that created this context. This class never assigns it.
	/// </summary>
	public TElCustomCryptoProvider CryptoProvider { get { return FProvider; } }

	public int KeySize { get { return GetKeySize(); } set { SetKeySize(value); } }

	public int BlockSize { get { return GetBlockSize(); } set { SetBlockSize(value); } }

	public int DigestSize { get { return GetDigestSize(); } set { SetDigestSize(value); } }

	public int Mode { get { return GetMode(); } set { SetMode(value); } }

	public int Padding { get { return GetPadding(); } set { SetPadding(value); } }

	public int AlgorithmClass { get { return GetAlgorithmClass(); } }
}
}
