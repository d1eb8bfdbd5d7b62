// Stand-in for the SBCryptoProvBuiltInSym unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBCryptoProvBuiltInSym
{
    using global::SBCryptoProvBuiltIn;
    using global::SBCryptoProvBuiltInPKI;
    using global::SBCryptoProvPKCS11;
    using global::SBCryptoProvWin32;
    using global::SBCustomCertStorage;
    using global::SBMessages;
    using global::SBPKCS11CertStorage;
    using global::SBPublicKeyCrypto;
    using global::SBSymmetricCrypto;
    using global::SBTSPClient;
    using global::SBX509;
    public partial class TElBuiltIn3DESSymmetricCrypto
    {
        public TElBuiltIn3DESSymmetricCrypto() { }
        public static dynamic MetaClass;
    }
    public partial class TElBuiltInAESSymmetricCrypto
    {
        public TElBuiltInAESSymmetricCrypto() { }
        public static dynamic MetaClass;
    }
    public partial class TElBuiltInBlowfishSymmetricCrypto
    {
        public TElBuiltInBlowfishSymmetricCrypto() { }
        public static dynamic MetaClass;
    }
    public partial class TElBuiltInCAST128SymmetricCrypto
    {
        public TElBuiltInCAST128SymmetricCrypto() { }
        public static dynamic MetaClass;
    }
    public partial class TElBuiltInDESSymmetricCrypto
    {
        public TElBuiltInDESSymmetricCrypto() { }
        public static dynamic MetaClass;
    }
    public partial class TElBuiltInRabbitSymmetricCrypto
    {
        public TElBuiltInRabbitSymmetricCrypto() { }
        public static dynamic MetaClass;
    }
    public partial class TElBuiltInSEEDSymmetricCrypto
    {
        public TElBuiltInSEEDSymmetricCrypto() { }
        public static dynamic MetaClass;
    }
    public partial class TElBuiltInSerpentSymmetricCrypto
    {
        public TElBuiltInSerpentSymmetricCrypto() { }
        public static dynamic MetaClass;
    }
    public partial class TElBuiltInTwofishSymmetricCrypto
    {
        public TElBuiltInTwofishSymmetricCrypto() { }
        public static dynamic MetaClass;
    }
}
