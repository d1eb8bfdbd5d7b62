// Stand-in for the SBCryptoProvDefault unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBCryptoProvDefault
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
    using global::QUABELIO;
    using global::SBASN1;
    using global::SBASN1Tree;
    using global::SBCMS;
    using global::SBCRL;
    using global::SBCamellia;
    using global::SBConstants;
    using global::SBCryptoProv;
    using global::SBCryptoProvBuiltIn;
    using global::SBCryptoProvBuiltInPKI;
    using global::SBCryptoProvBuiltInSym;
    using global::SBCryptoProvPKCS11;
    using global::SBCryptoProvUtils;
    using global::SBCryptoProvWin32;
    using global::SBCustomCertStorage;
    using global::SBDES;
    using global::SBDSA;
    using global::SBElgamal;
    using global::SBJKS;
    using global::SBMD;
    using global::SBMSKeyBlob;
    using global::SBMath;
    using global::SBMessages;
    using global::SBOCSPClient;
    using global::SBOCSPCommon;
    using global::SBOCSPServer;
    using global::SBPEM;
    using global::SBPKCS10;
    using global::SBPKCS11Base;
    using global::SBPKCS11CertStorage;
    using global::SBPKCS12;
    using global::SBPKCS5;
    using global::SBPKCS7;
    using global::SBPKCS7Utils;
    using global::SBPKCS8;
    using global::SBPKIAsync;
    using global::SBPKICommon;
    using global::SBPublicKeyCrypto;
    using global::SBRC2;
    using global::SBRC4;
    using global::SBRDN;
    using global::SBRIPEMD;
    using global::SBRSA;
    using global::SBRabbit;
    using global::SBRevokedKeys;
    using global::SBSHA;
    using global::SBSHA2;
    using global::SBSMIMESignatures;
    using global::SBSRP;
    using global::SBSocket;
    using global::SBSymmetricCrypto;
    using global::SBTSPClient;
    using global::SBTSPCommon;
    using global::SBUtils;
    using global::SBWinCertStorage;
    using global::SBWinCrypt;
    using global::SBX509;
    using global::TALVADOR;
    public partial struct CK_MECHANISM
    {
        public dynamic mechanism;
        public dynamic pParameter;
        public dynamic ulParameterLen;
    }
    public partial class TElExternalCryptoProvider : SBCryptoProv.TElCustomCryptoProvider
    {
        public TElExternalCryptoProvider() { }
        public virtual TElCustomCryptoContext DecryptInit( byte[] AlgOID, byte[] AlgParams, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext DecryptInit( int Algorithm, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext EncryptInit( byte[] AlgOID, byte[] AlgParams, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext EncryptInit( int Algorithm, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext HashInit( byte[] AlgOID, byte[] AlgParams, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext HashInit( int Algorithm, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext SignInit( byte[] AlgOID, byte[] AlgParams, TElCustomCryptoKey Key, bool Detached, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext SignInit( int Algorithm, TElCustomCryptoKey Key, bool Detached, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext VerifyInit( byte[] AlgOID, byte[] AlgParams, TElCustomCryptoKey Key, byte[] SigBuffer, int SigStartIndex, int SigSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { throw Rechazo(); }
        public virtual TElCustomCryptoContext VerifyInit( int Algorithm, TElCustomCryptoKey Key, byte[] SigBuffer, int SigStartIndex, int SigSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { throw Rechazo(); }
        public virtual byte[] HashFinal( TElCustomCryptoContext Context, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { throw Rechazo(); }
        public virtual int VerifyFinal( TElCustomCryptoContext Context, ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { throw Rechazo(); }
        public virtual void DecryptFinal( TElCustomCryptoContext Context, ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { }
        public virtual void DecryptUpdate( TElCustomCryptoContext Context, byte[] InBuffer, int InStartIndex, int InSize, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { }
        public virtual void EncryptFinal( TElCustomCryptoContext Context, ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { }
        public virtual void EncryptUpdate( TElCustomCryptoContext Context, byte[] InBuffer, int InStartIndex, int InSize, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { }
        public virtual void HashUpdate( TElCustomCryptoContext Context, byte[] Buffer, int StartIndex, int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { }
        public virtual void SignFinal( TElCustomCryptoContext Context, ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { }
        public virtual void SignUpdate( TElCustomCryptoContext Context, byte[] InBuffer, int InStartIndex, int InSize, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { }
        public virtual void VerifyUpdate( TElCustomCryptoContext Context, byte[] InBuffer, int InStartIndex, int InSize, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, object ProgressData = null) { }
        public virtual TElCustomCryptoKey CreateKey(byte[] AlgOID, byte[] AlgParams, TElRelativeDistinguishedName Params = null) { throw Rechazo(); }
        public virtual TElCustomCryptoKey CreateKey(int Algorithm, int Mode, TElRelativeDistinguishedName Params = null) { throw Rechazo(); }
        public virtual TElCustomCryptoKeyStorage CreateKeyStorage(bool Persistent, TElRelativeDistinguishedName Params = null) { throw Rechazo(); }
        public virtual void RandomInit( byte[] BaseData, int BaseStartIndex, int BaseDataSize, TElRelativeDistinguishedName Params = null) { }
        public virtual Boolean IsAlgorithmSupported(Byte[] AlgOID, Byte[] AlgParams, int Mode) { throw Rechazo(); }
        public virtual Boolean IsAlgorithmSupported(int Algorithm, int Mode) { throw Rechazo(); }
        public virtual Byte[] GetAlgorithmProperty(Byte[] AlgOID, Byte[] AlgParams, int Mode, Byte[] PropID) { throw Rechazo(); }
        public virtual Byte[] GetAlgorithmProperty(int Algorithm, int Mode, Byte[] PropID) { throw Rechazo(); }
        public virtual Byte[] GetProviderProp(Byte[] PropID, Byte[] Default) { throw Rechazo(); }
        public virtual TElCustomCryptoKey CloneKey(TElCustomCryptoKey Key) { throw Rechazo(); }
        public virtual TElCustomCryptoKey DecryptKey(Byte[] EncKey, int EncKeyStartIndex, int EncKeySize, Byte[] EncKeyAlgOID, Byte[] EncKeyAlgParams, TElCustomCryptoKey Key, Byte[] KeyAlgOID, Byte[] KeyAlgParams, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData) { throw Rechazo(); }
        public virtual TElCustomCryptoProvider.MetaClass GetMetaClass() { throw Rechazo(); }
        public virtual int GetAlgorithmClass(Byte[] AlgOID, Byte[] AlgParams) { throw Rechazo(); }
        public virtual int GetAlgorithmClass(int Algorithm) { throw Rechazo(); }
        public virtual int RandomGenerate(int MaxValue) { throw Rechazo(); }
        public virtual void  Deinit() { }
        public virtual void  DeleteKey(ref TElCustomCryptoKey Key) { }
        public virtual void  DeleteKeyStorage(ref TElCustomCryptoKeyStorage KeyStorage) { }
        public virtual void  Init() { }
        public virtual void  RandomGenerate(ref Byte[] Buffer, int StartIndex, int Size) { }
        public virtual void  RandomSeed(Byte[] Data, int DataStartIndex, int DataSize) { }
        public virtual void  ReleaseCryptoContext(ref TElCustomCryptoContext Context) { }
        public virtual void  ReleaseKey(ref TElCustomCryptoKey Key) { }
        public virtual void  ReleaseKeyStorage(ref TElCustomCryptoKeyStorage KeyStorage) { }
        public virtual void  SetProviderProp(Byte[] PropID, Byte[] Value) { }
        public partial class MetaClass : SBCryptoProv.TElCustomCryptoProvider.MetaClass
        {
            public MetaClass() { }
            public virtual Object @new() { throw Rechazo(); }
            public virtual System.Type ActualType { get { throw Rechazo(); } set { } }
            public virtual void  SetAsDefault() { }
        }
    }
    public partial class __Global
    {
        public static dynamic DefaultCryptoProvider() { throw Rechazo(); }
    }
}
