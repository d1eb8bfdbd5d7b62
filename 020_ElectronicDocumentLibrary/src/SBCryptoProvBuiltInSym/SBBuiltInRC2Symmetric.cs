/*
 * Provides a built-in block cipher with 8-byte blocks for the symmetric crypto framework.
 * Constructors accept one numeric algorithm ID or the RC2-CBC OID, and key material is checked
 * when set. Each Initialize call expands the key value into the FKey schedule that EncryptBlock
 * and DecryptBlock use. A nested singleton MetaClass acts as a factory and answers which
 * algorithms are supported and their default lengths; the static helpers and GetMetaClass forward
 * to it.
 */
using System;
using System.Runtime.InteropServices;
using System.Security.Cryptography;

using SBMath;
using SBUtils;
using SBConstants;
using QUABELIO;

using SBCryptoProv;
using SBSymmetricCryptoError;
using SBBuiltInHMAC;
using SBBuiltInMD5;
using SBBuiltInSHA;
using SBBuiltInSymmetric;
using SBHashFunction;
using SBRandom;
using SBRC2;

namespace SBCryptoProvBuiltInSym
{
public class TElBuiltInRC2SymmetricCrypto : TElBuiltInSymmetricCrypto
{

protected UInt16[] FKey;

protected override void SetKeyMaterial(TElCustomCryptoKey Material)
{
	// The IV may be absent or exactly 8 bytes, one block; the key value must be 1 to 16 bytes, so
	// an empty key is rejected here.
	if (!(Material.IV == null || Material.IV.Length == 0 || Material.IV.Length == 8))
		throw new EElSymmetricCryptoError("Invalid key material");

	if (Material.Value == null || Material.Value.Length < 1 || Material.Value.Length > 16)
		throw new EElSymmetricCryptoError("Invalid key material");

	base.SetKeyMaterial(Material);
}

protected override void EncryptBlock(byte[] Buffer, int Index, ref byte[] OutBuffer, int OutIndex)
{
	byte[] Block = new byte[8], Result = new byte[8];

	// Each block call handles exactly 8 bytes, so Buffer must hold 8 bytes from Index and
	// OutBuffer 8 bytes from OutIndex; data passes through local blocks.
	SBUtils.__Global.Move(Buffer, Index, Block, 0, 8);
	SBRC2.__Global.Encrypt(Block, FKey, out Result);
	SBUtils.__Global.Move(Result, 0, OutBuffer, OutIndex, 8);
}

protected override void DecryptBlock(byte[] Buffer, int Index, ref byte[] OutBuffer, int OutIndex)
{
	byte[] Block = new byte[8], Result = new byte[8];

	SBUtils.__Global.Move(Buffer, Index, Block, 0, 8);
	SBRC2.__Global.Decrypt(Block, FKey, out Result);
	SBUtils.__Global.Move(Result, 0, OutBuffer, OutIndex, 8);
}

public TElBuiltInRC2SymmetricCrypto(Int32 AlgID, [System.Runtime.InteropServices.DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode) : base(Mode)
{
	// Only the numeric ID 28676 is accepted; any other value throws before FBlockSize is set.
	if (AlgID == 28676)
	{
	}
	else
	{
		throw new EElSymmetricCryptoError(String.Format("Unsupported algorithm ({0})", AlgID));
	}
	FBlockSize = 8;
}

public TElBuiltInRC2SymmetricCrypto(byte[] AlgOID, [System.Runtime.InteropServices.DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode) : base(AlgOID, Mode)
{
	if (SBUtils.__Global.CompareContent(AlgOID, SBConstants.__Global.SB_OID_RC2_CBC))
	{
		// With the OID form only the default and CBC modes are allowed; any other mode throws.
		if ((Mode != TSBBuiltInSymmetricCryptoMode.cmDefault && Mode != TSBBuiltInSymmetricCryptoMode.cmCBC))
			throw new EElSymmetricCryptoError("Invalid cipher mode of operation");

		FOID = AlgOID;
	}
	else
	{
		throw new EElSymmetricCryptoError(String.Format("Unsupported algorithm ({0})", SBUtils.__Global.OIDToStr(AlgOID)));
	}
	FBlockSize = 8;
}

/// <summary>
/// Without an algorithm argument, construction chains to the numeric constructor with 28676.
/// </summary>
public TElBuiltInRC2SymmetricCrypto([System.Runtime.InteropServices.DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode) : this(28676, Mode)
{
}

public override void InitializeEncryption()
{
	// The schedule is rebuilt from FKeyMaterial.Value on each initialization, so key material set
	// since the last call takes effect here.
	base.InitializeEncryption();
	if (FKey == null || FKey.Length != 64)  FKey = new UInt16[64];
	SBRC2.__Global.ExpandKey(FKeyMaterial.Value, out FKey);
}

public override void InitializeDecryption()
{
	base.InitializeDecryption();
	if (FKey == null || FKey.Length != 64)  FKey = new UInt16[64];
	SBRC2.__Global.ExpandKey(FKeyMaterial.Value, out FKey);
}

public new class MetaClass : TElBuiltInSymmetricCrypto.MetaClass
{
	/// <summary>
	/// Created once in the static constructor and shared by all the static helpers and
	/// GetMetaClass.
	/// </summary>
	internal static readonly TElBuiltInRC2SymmetricCrypto.MetaClass instance;
	protected internal MetaClass() : base()
	{
	}

	public static TElBuiltInRC2SymmetricCrypto.MetaClass Instance
	{
		get
		{
			return instance;
		}
	}
	static MetaClass()
	{
		instance = new TElBuiltInRC2SymmetricCrypto.MetaClass();
	}

	public override System.Type ActualType
	{
		get
		{
			return typeof(TElBuiltInRC2SymmetricCrypto);
		}
	}

	public override Object @new([System.Runtime.InteropServices.DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode)
	{
		return new TElBuiltInRC2SymmetricCrypto(Mode);
	}

	public override Object @new(byte[] AlgOID, [System.Runtime.InteropServices.DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode)
	{
		return new TElBuiltInRC2SymmetricCrypto(AlgOID, Mode);
	}

	public override Object @new(Int32 AlgID, [System.Runtime.InteropServices.DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode)
	{
		return new TElBuiltInRC2SymmetricCrypto(AlgID, Mode);
	}

	protected internal override void GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen)
	{
		// The defaults are 16-byte keys and 8-byte blocks whatever OID or ID is passed.
		KeyLen = 16;
		BlockLen = 8;
	}

	protected internal override void GetDefaultKeyAndBlockLengths(Int32 AlgID, ref int KeyLen, ref int BlockLen)
	{
		KeyLen = 16;
		BlockLen = 8;
	}

	protected internal override bool IsAlgorithmSupported(byte[] AlgOID)
	{
		bool result;
		// These checks accept exactly the values the constructors accept, so a supported answer
		// means construction will not reject the algorithm.
		result = SBUtils.__Global.CompareContent(AlgOID, SBConstants.__Global.SB_OID_RC2_CBC);
		return result;
	}

	protected internal override bool IsAlgorithmSupported(Int32 AlgID)
	{
		bool result;
		result = (AlgID == 28676);
		return result;
	}

}

protected static void GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen)
{
	TElBuiltInRC2SymmetricCrypto.MetaClass.instance.GetDefaultKeyAndBlockLengths(OID, ref KeyLen, ref BlockLen);
}

protected static void GetDefaultKeyAndBlockLengths(Int32 AlgID, ref int KeyLen, ref int BlockLen)
{
	TElBuiltInRC2SymmetricCrypto.MetaClass.instance.GetDefaultKeyAndBlockLengths(AlgID, ref KeyLen, ref BlockLen);
}

protected static bool IsAlgorithmSupported(byte[] AlgOID)
{
	return TElBuiltInRC2SymmetricCrypto.MetaClass.instance.IsAlgorithmSupported(AlgOID);
}

protected static bool IsAlgorithmSupported(Int32 AlgID)
{
	return TElBuiltInRC2SymmetricCrypto.MetaClass.instance.IsAlgorithmSupported(AlgID);
}

public override TElBuiltInSymmetricCrypto.MetaClass GetMetaClass()
{
	return TElBuiltInRC2SymmetricCrypto.MetaClass.instance;
}

}

}
