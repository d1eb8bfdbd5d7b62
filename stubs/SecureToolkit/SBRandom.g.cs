// Stand-in for the SBRandom unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBRandom
{
    using global::ElectronicDocumentLibrary.Complementos.Conceptos.EmisionPorCuentaDeTerceros;
    using global::ElectronicDocumentLibrary.Complementos.Divisas;
    using global::ElectronicDocumentLibrary.Complementos.Donatarias;
    using global::ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario;
    using global::ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible;
    using global::ElectronicDocumentLibrary.Complementos.ImpuestosLocales;
    using global::ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD;
    using global::ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle;
    using global::ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital;
    using global::ElectronicDocumentLibrary.Document;
    using global::ElectronicDocumentLibrary.ReporteMensual;
    using global::SB3DES;
    using global::SBCryptoProv;
    using global::SBCryptoProvBuiltIn;
    using global::SBCryptoProvBuiltInPKI;
    using global::SBCryptoProvBuiltInSym;
    using global::SBCryptoProvPKCS11;
    using global::SBCryptoProvWin32;
    using global::SBCustomCertStorage;
    using global::SBMessages;
    using global::SBPKCS11CertStorage;
    using global::SBPublicKeyCrypto;
    using global::SBRDN;
    using global::SBSymmetricCrypto;
    using global::SBTSPClient;
    using global::SBUtils;
    using global::SBWinCertStorage;
    using global::SBX509;
    public partial class EElCryptoProviderError : Exception
    {
        public EElCryptoProviderError() { }
        public EElCryptoProviderError(dynamic a0) : base(Convert.ToString((object)a0)) { }
        public EElCryptoProviderError(dynamic a0, dynamic a1, dynamic a2) : base(Convert.ToString((object)a0)) { }
    }
    public partial class TElBlackboxCryptoProvider : SBCryptoProv.TElCustomCryptoProvider
    {
        public TElBlackboxCryptoProvider() { }
        public virtual TElCustomCryptoContext DecryptInit(byte[] AlgOID, byte[] AlgParams, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext DecryptInit(int Algorithm, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext EncryptInit(byte[] AlgOID, byte[] AlgParams, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext EncryptInit(int Algorithm, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext HashInit(byte[] AlgOID, byte[] AlgParams, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext HashInit(int Algorithm, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext SignInit(byte[] AlgOID, byte[] AlgParams, TElCustomCryptoKey Key, bool Detached, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext SignInit(int Algorithm, TElCustomCryptoKey Key, bool Detached, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext VerifyInit(byte[] AlgOID, byte[] AlgParams, TElCustomCryptoKey Key, byte[] SigBuffer, int SigStartIndex, int SigSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext VerifyInit(int Algorithm, TElCustomCryptoKey Key, byte[] SigBuffer, int SigStartIndex, int SigSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoKey DecryptKey(byte[] EncKey, int EncKeyStartIndex, int EncKeySize, byte[] EncKeyAlgOID, byte[] EncKeyAlgParams, TElCustomCryptoKey Key, byte[] KeyAlgOID, byte[] KeyAlgParams, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual byte[] HashFinal(TElCustomCryptoContext Context, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual int VerifyFinal(TElCustomCryptoContext Context, ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { throw Rechazo(); }
        public virtual void DecryptFinal(TElCustomCryptoContext Context, ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { }
        public virtual void DecryptUpdate(TElCustomCryptoContext Context, byte[] InBuffer, int InStartIndex, int InSize, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { }
        public virtual void EncryptFinal(TElCustomCryptoContext Context, ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { }
        public virtual void EncryptUpdate(TElCustomCryptoContext Context, byte[] InBuffer, int InStartIndex, int InSize, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { }
        public virtual void HashUpdate(TElCustomCryptoContext Context, byte[] Buffer, int StartIndex, int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { }
        public virtual void SignFinal(TElCustomCryptoContext Context, ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { }
        public virtual void SignUpdate(TElCustomCryptoContext Context, byte[] InBuffer, int InStartIndex, int InSize, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { }
        public virtual void VerifyUpdate(TElCustomCryptoContext Context, byte[] InBuffer, int InStartIndex, int InSize, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null) { }
        public virtual TElCustomCryptoKey CreateKey(byte[] AlgOID, byte[] AlgParams, TElRelativeDistinguishedName Params = null) { throw Rechazo(); }
        public virtual TElCustomCryptoKey CreateKey(int Algorithm, int Mode, TElRelativeDistinguishedName Params = null) { throw Rechazo(); }
        public virtual TElCustomCryptoKeyStorage CreateKeyStorage(bool Persistent, TElRelativeDistinguishedName Params = null) { throw Rechazo(); }
        public virtual void RandomInit(byte[] BaseData, int BaseStartIndex, int BaseDataSize, TElRelativeDistinguishedName Params = null) { }
        public dynamic Decrypt<T7,T9>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6, ref T7 a7, dynamic a8, ref T9 a9, dynamic a10, dynamic a11, dynamic a12) { throw Rechazo(); }
        public dynamic DoCreateObject(dynamic a0) { throw Rechazo(); }
        public dynamic DoDestroyObject(dynamic a0) { throw Rechazo(); }
        public virtual TElCustomCryptoKey CloneKey(TElCustomCryptoKey Key) { throw Rechazo(); }
        public virtual TElCustomCryptoProvider.MetaClass GetMetaClass() { throw Rechazo(); }
        public virtual bool IsAlgorithmSupported(byte[] AlgOID, byte[] AlgParams, int Mode) { throw Rechazo(); }
        public virtual bool IsAlgorithmSupported(int Algorithm, int Mode) { throw Rechazo(); }
        public virtual byte[] GetAlgorithmProperty(byte[] AlgOID, byte[] AlgParams, int Mode, byte[] PropID) { throw Rechazo(); }
        public virtual byte[] GetAlgorithmProperty(int Algorithm, int Mode, byte[] PropID) { throw Rechazo(); }
        public virtual int GetAlgorithmClass(byte[] AlgOID, byte[] AlgParams) { throw Rechazo(); }
        public virtual int GetAlgorithmClass(int Algorithm) { throw Rechazo(); }
        public virtual int RandomGenerate(int MaxValue) { throw Rechazo(); }
        public virtual void Deinit() { }
        public virtual void DeleteKey(ref TElCustomCryptoKey Key) { }
        public virtual void DeleteKeyStorage(ref TElCustomCryptoKeyStorage KeyStorage) { }
        public virtual void Init() { }
        public virtual void RandomGenerate(ref byte[] Buffer, int StartIndex, int Size) { }
        public virtual void RandomSeed(byte[] Data, int DataStartIndex, int DataSize) { }
        public virtual void ReleaseCryptoContext(ref TElCustomCryptoContext Context) { }
        public virtual void ReleaseKey(ref TElCustomCryptoKey Key) { }
        public virtual void ReleaseKeyStorage(ref TElCustomCryptoKeyStorage KeyStorage) { }
        public partial class MetaClass : SBCryptoProv.TElCustomCryptoProvider.MetaClass
        {
            public MetaClass() { }
            public virtual Type ActualType { get { throw Rechazo(); } set { } }
            public virtual object @new() { throw Rechazo(); }
            public virtual void SetAsDefault() { }
        }
    }
    public partial class TElBuiltInCryptoContext : SBCryptoProv.TElCustomCryptoContext
    {
        public TElBuiltInCryptoContext() { }
        public TElBuiltInCryptoContext(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4) { }
        public TElBuiltInCryptoContext(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5) { }
        public dynamic FContextType;
        public dynamic FHashFunction;
        public dynamic FOperation;
        public dynamic FPKICrypto;
        public dynamic FSpool;
        public dynamic FSymCrypto;
        protected internal override Int32 GetAlgorithm() { throw Rechazo(); }
        protected internal override Int32 GetAlgorithmClass() { throw Rechazo(); }
        protected internal override Int32 GetBlockSize() { throw Rechazo(); }
        protected internal override Int32 GetDigestSize() { throw Rechazo(); }
        protected internal override Int32 GetKeySize() { throw Rechazo(); }
        protected internal override Int32 GetMode() { throw Rechazo(); }
        protected internal override Int32 GetPadding() { throw Rechazo(); }
        protected internal override void SetBlockSize(Int32 Value) { throw Rechazo(); }
        protected internal override void SetDigestSize(Int32 Value) { throw Rechazo(); }
        protected internal override void SetKeySize(Int32 Value) { throw Rechazo(); }
        protected internal override void SetMode(Int32 Value) { throw Rechazo(); }
        protected internal override void SetPadding(Int32 Value) { throw Rechazo(); }
        public override TElCustomCryptoContext Clone([System.Runtime.InteropServices.DefaultParameterValue(null)] SBRDN.TElRelativeDistinguishedName Params) { throw Rechazo(); }
        public override byte[] GetContextProp(byte[] PropID, [System.Runtime.InteropServices.DefaultParameterValue(null)] byte[] Default) { throw Rechazo(); }
        public override long EstimateOutputSize(long InSize) { throw Rechazo(); }
        public override void SetContextProp(byte[] PropID, byte[] Value) { throw Rechazo(); }
    }
    public partial class TElBuiltInCryptoKey : SBCryptoProv.TElCustomCryptoKey
    {
        public TElBuiltInCryptoKey() { }
        public TElBuiltInCryptoKey(dynamic a0) { }
        public virtual void Generate(int Bits, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName), TSBProgressFunc ProgressFunc = default(TSBProgressFunc), object ProgressData = default(object)) { }
        public virtual TElCustomCryptoKey Clone(TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName)) { throw Rechazo(); }
        public virtual TElCustomCryptoKey ClonePublic(TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName)) { throw Rechazo(); }
        public virtual byte[] GetKeyProp(byte[] PropID, byte[] Default = default(byte[])) { throw Rechazo(); }
        public virtual void ExportPublic(ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName)) { }
        public virtual void ExportSecret(ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName)) { }
        public virtual void ImportPublic(byte[] Buffer, int StartIndex, int Size, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName)) { }
        public virtual void ImportSecret(byte[] Buffer, int StartIndex, int Size, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName)) { }
        public virtual void PrepareForEncryption(bool MultiUse = false) { }
        public virtual void PrepareForSigning(bool MultiUse = false) { }
        public dynamic FCryptoProvider;
        public dynamic FDisposed;
        public dynamic Mode;
        protected virtual TElCustomCryptoKeyStorage GetKeyStorage() { throw Rechazo(); }
        protected virtual bool GetIsExportable() { throw Rechazo(); }
        protected virtual bool GetIsPersistent() { throw Rechazo(); }
        protected virtual bool GetIsPublic() { throw Rechazo(); }
        protected virtual bool GetIsSecret() { throw Rechazo(); }
        protected virtual bool GetIsValid() { throw Rechazo(); }
        protected virtual int GetAlgorithm() { throw Rechazo(); }
        protected virtual int GetBits() { throw Rechazo(); }
        protected virtual void Dispose(bool Disposing) { }
        public virtual TElCustomCryptoKey.MetaClass GetMetaClass() { throw Rechazo(); }
        public virtual bool AsyncOperationFinished() { throw Rechazo(); }
        public virtual void CancelPreparation() { }
        public virtual void ClearPublic() { }
        public virtual void ClearSecret() { }
        public virtual void Reset() { }
        public virtual void SetKeyProp(byte[] PropID, byte[] Value) { }
        public partial class MetaClass : SBCryptoProv.TElCustomCryptoKey.MetaClass
        {
            public MetaClass() { }
            public virtual Type ActualType { get { throw Rechazo(); } set { } }
            public virtual object @new(TElCustomCryptoProvider CryptoProvider) { throw Rechazo(); }
        }
    }
    public partial class TElBuiltInDHCryptoKey : SBCryptoProv.TElCustomCryptoKey
    {
        public TElBuiltInDHCryptoKey() { }
        public TElBuiltInDHCryptoKey(dynamic a0) { }
    }
    public partial class TElBuiltInDSACryptoKey : SBCryptoProv.TElCustomCryptoKey
    {
        public TElBuiltInDSACryptoKey() { }
        public TElBuiltInDSACryptoKey(dynamic a0) { }
    }
    public partial class TElBuiltInRSACryptoKey : SBCryptoProv.TElCustomCryptoKey
    {
        public TElBuiltInRSACryptoKey() { }
        public TElBuiltInRSACryptoKey(dynamic a0) { }
    }
    public partial class TElBuiltInSymmetricCryptoKey : SBCryptoProv.TElCustomCryptoKey
    {
        public TElBuiltInSymmetricCryptoKey() { }
        public TElBuiltInSymmetricCryptoKey(dynamic a0, dynamic a1, dynamic a2) { }
    }
    public partial class TElChunkedEncryptingStream : System.IO.Stream
    {
        public TElChunkedEncryptingStream() { }
        public TElChunkedEncryptingStream(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4) { }
        public event SBUtils.TSBProgressEvent OnProgress;
        public override bool CanRead { get { return false; } }
        public override bool CanSeek { get { return false; } }
        public override bool CanWrite { get { return false; } }
        public override long Length { get { throw Rechazo(); } }
        public override long Position { get { throw Rechazo(); } set { throw Rechazo(); } }
        public override void Flush() { }
        public override int Read(byte[] buffer, int offset, int count) { throw Rechazo(); }
        public override long Seek(long offset, SeekOrigin origin) { throw Rechazo(); }
        public override void SetLength(long value) { throw Rechazo(); }
        public override void Write(byte[] buffer, int offset, int count) { throw Rechazo(); }
    }
    public partial class TElPKCS7EnvelopedData
    {
        public TElPKCS7EnvelopedData() { }
        public dynamic ContentEncryptionAlgorithm;
        public dynamic EncryptedContent;
        public dynamic RecipientCount;
        public dynamic Version;
        public dynamic this[dynamic index] { get { throw Rechazo(); } set { throw Rechazo(); } }
        public dynamic AddRecipient() { throw Rechazo(); }
        public dynamic RemoveRecipient(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElRandom
    {
        public TElRandom() { }
        public dynamic Generate(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic Generate<T0>(ref T0 a0, dynamic a1) { throw Rechazo(); }
        public dynamic Randomize(dynamic a0) { throw Rechazo(); }
        public dynamic Seed(dynamic a0) { throw Rechazo(); }
    }
    public partial class TSBLongwordPair
    {
        public TSBLongwordPair() { }
    }
}
