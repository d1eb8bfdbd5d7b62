/*
 * Resolves a certificate flagged as PKCS#11-owned back to its storage context. The certificate's
 * StorageName is parsed into token serial, hash, slot ID, module ID and consumer ID. The lookup
 * then walks the global module list, that module's slots, the slot's consumers and the owning
 * storage's context list, in that order. A miss at any stage returns null; only a wrong ownership
 * flag or an unparsable StorageName throws. The class also holds error message strings and a
 * helper that strips leading zero bytes.
 */
using System;

using SBX509;
using SBUtils;
using SBPKCS11Base;
namespace SBPKCS11CertStorage
{
	[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet=System.Runtime.InteropServices.CharSet.Auto)]
public class __Global
{

  internal const string SPKCS11ProviderNotOpened = "PKCS#11 storage is not opened";

  internal const string SNoPKCS11ProviderSpecified = "No PKCS#11 provider DLL has been specified";

  internal const string SIndexOutOfBounds = "Index out of bounds";

  internal const string SAlgorithmDoesNotSupportEncryption = "Certificate algorithm ({0}) does not support encryption";

  internal const string SAlgorithmDoesNotSupportSigning = "Certificate algorithm ({0}) does not support signing";

  internal const string SInternalError = "Internal error";

  internal const string SNotPKCS11Certificate = "Not a PKCS#11 certificate";

	
  public static TElPKCS11StgCtx GetContextByCertificate(TElX509Certificate Cert)
  {
    TElPKCS11StgCtx Result;
    string TokenSerial = null;
    uint SlotID = 0;
    string Hash = null;
    byte[] ModuleID = null;
    byte[] ConsumerID = null;
    TElPKCS11Module Module;
    int Index;
    int i;

    if (Cert.BelongsTo != SBX509.__Global.BT_PKCS11)
      throw new ECertStorageError(SNotPKCS11Certificate);

    if (!vd(Cert.StorageName, ref TokenSerial, ref SlotID, ref Hash, ref ModuleID, ref ConsumerID))
      throw new ECertStorageError(SNotPKCS11Certificate);

    Result = null;
    TElPKCS11CertStorage FCertStorage = null;

    Index = -1;
    // Module IDs are compared as raw bytes against each module's UniqueID, and the first match
    // wins.
    for (i = 0; i <= SBPKCS11Base.__Global.ModuleList.ModuleCount - 1; i++)
    {
      Module = SBPKCS11Base.__Global.ModuleList[i];
      if (SBUtils.__Global.CompareMem(ModuleID, Module.UniqueID))
      {
        Index = i;
        break;
      }
    }
    if (Index == -1)
      return Result;
    Module = SBPKCS11Base.__Global.ModuleList[Index];

    Index = -1;
    // A slot must match both the numeric slot ID and the token serial, so the same slot number
    // holding a different token is not accepted.
    for (i = 0; i <= Module.SlotCount - 1; i++)
      if (Module.get_Slot(i).SlotID == SlotID && Module.get_Slot(i).TokenSerial == TokenSerial)
      {
        Index = i;
        break;
      }
    if (Index == -1)
      return Result;
    TElPKCS11SlotInfo Slot = Module.get_Slot(Index);

    Index = -1;
    // Consumers of any other type are skipped; for storage consumers, the owning storage's
    // UniqueID is compared with ConsumerID.
    for (i = 0; i <= Slot.ConsumerCount - 1; i++)
      if (Slot[i] is TElPKCS11ConsumerCertStorage)
      {
        FCertStorage = (Slot[i] as TElPKCS11ConsumerCertStorage).FOwner;
        if (SBUtils.__Global.CompareMem(ConsumerID, FCertStorage.UniqueID))
        {
          Index = i;
          break;
        }
      }
    if (Index == -1)
      return Result;

    // FCertStorage is re-read from the matched slot entry, because after the loop it holds the
    // owner of the last consumer inspected.
    if (Slot[Index] is TElPKCS11ConsumerCertStorage)
    {
      FCertStorage = (Slot[Index] as TElPKCS11ConsumerCertStorage).FOwner;
      Index = -1;
      for (i = 0; i <= FCertStorage.FCtxList.Count - 1; i++)
        if ((FCertStorage.FCtxList[i] as TElPKCS11StgCtx).Hash == Hash)
        {
          Index = i;
          break;
        }
      if (Index == -1)
        return Result;
    }
    // Index now refers to a position in FCtxList, not to a slot consumer.
    if (FCertStorage != null)
      Result = FCertStorage.FCtxList[Index] as TElPKCS11StgCtx;
    return Result;
  }

  /// <summary>
  /// Skips leading zero bytes within the first Size bytes and copies the rest; for example,
  /// {0,0,5,7} with Size 4 gives {5,7}.
  /// </summary>
  internal static byte[] TruncateZeros(byte[] Buffer, int Size)
  {
    int I;

    I = 0;
    while (I < Size
      && Buffer[I] == 0)
      I++;
    return SBUtils.__Global.CloneBuffer(Buffer, I, Size - I);
  }

  /// <summary>
  /// The text before the first CRLF is discarded. The following CRLF-terminated fields are read in
  /// order: token serial, hash, decimal slot ID, module ID and consumer ID. On failure, outputs
  /// already assigned keep their values.
  /// </summary>
  private static bool vd(string S, ref string TokenSerial, ref uint SlotID, ref string Hash, ref byte[] ModuleID, ref byte[] ConsumerID)
  {
    bool Result = false;

    int I = S.IndexOf("\r\n");
    if (I < 0)
      return Result;
    string st = S.Substring(I + 2);
    I = st.IndexOf("\r\n");
    if (I < 0)
      return Result;
    TokenSerial = st.Substring(0, I);
    st = st.Substring(I + 2);
    I = st.IndexOf("\r\n");
    if (I < 0)
      return Result;
    Hash = st.Substring(0, I);
    st = st.Substring(I + 2);
    I = st.IndexOf("\r\n");
    if (I < 0)
      return Result;
    try
    {
      // Non-numeric or out-of-range slot IDs make Parse throw, which is reported as false.
      SlotID = UInt32.Parse(st.Substring(0, I));
    }
    catch
    {
      return Result;
    }
    st = st.Substring(I + 2);
    I = st.IndexOf("\r\n");
    if (I < 0)
      return Result;
    try
    {
      int Len;

      // Sized at two characters per byte (32 characters give 16), then trimmed to the length the
      // conversion reports.
      Len = I / 2;
      SBUtils.__Global.SetLength(ref ModuleID, Len);
      SBUtils.__Global.StringToBinary(st.Substring(0, I), ref ModuleID, ref Len);
      SBUtils.__Global.SetLength(ref ModuleID, Len);
    }
    catch
    {
      return Result;
    }
    st = st.Substring(I + 2);
    I = st.IndexOf("\r\n");
    if (I < 0)
      return Result;
    try
    {
      int Len;

      Len = I / 2;
      SBUtils.__Global.SetLength(ref ConsumerID, Len);
      SBUtils.__Global.StringToBinary(st.Substring(0, I), ref ConsumerID, ref Len);
      SBUtils.__Global.SetLength(ref ConsumerID, Len);
    }
    catch
    {
      return Result;
    }
    return true;
  }

}

}
