/*
 * Enums that choose which Windows certificate store location to open, which CryptoAPI provider
 * type to use, and what kind of store it is, from system or registry to LDAP or in-memory.
 */
using resourcestrings_sbwincertstorage;
using SBCipherProvWin32;
using SBSHA1;
using SBMD;
using ElmanovMLTNET;
using SBConstants;
using SBUtils;
using SBPublicKeyCrypto;
using SBWinCAPICommon;
using SBX509;
using SBCustomCertStorage;
using SBASN1Tree;
using SBRSA;
using SBX509Ext;
using SBLEX;
using SBLDAPTypes;
using SBDH;
using SBDSA;

using SBWinCertStorage;

namespace SBWinCertStorage
{
    public enum TSBStorageAccessType
    {
        atCurrentService,
        atCurrentUser,
        atCurrentUserGroupPolicy,
        atLocalMachine,
        atLocalMachineEnterprise,
        atLocalMachineGroupPolicy,
        atServices,
        atUsers
    }

    public enum TSBStorageProviderType
    {
        /// <summary>
        /// ptDefault is the zero value, so leaving the provider type unset selects it.
        /// </summary>
        ptDefault,
        ptBaseDSSDH,
        ptBaseDSS,
        ptBase,
        ptRSASchannel,
        ptRSASignature,
        ptEnhancedDSSDH,
        ptEnhancedRSAAES,
        ptEnhanced,
        ptBaseSmartCard,
        ptStrong
    }

    public enum TSBStorageType
    {
        stSystem,
        stRegistry,
        stLDAP,
        stMemory
    }
}
