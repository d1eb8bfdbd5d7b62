/*
 * Hooks for OCSP work. One is a status check that returns a certificate's status, revocation
 * reason and times through ref parameters. The others are a certificate-needed hook and a
 * signature validity hook.
 */
using System;
using QUABELIO;
using SBCustomCertStorage;
using SBUtils;
using SBRandom;
using SBCRL;
using SBPublicKeyCrypto;
using SBX509Ext;
using SBX509;
using SBASN1Tree;
using SBLDAPTypes;

using SBOCSPCommon;

namespace SBOCSPCommon
{
    public delegate void TSBCertificateOCSPCheckEvent(object Sender, byte[] HashAlgOID, byte[] IssuerNameHash, byte[] IssuerKeyHash, byte[] CertificateSerial, ref short CertStatus, ref int Reason, ref DateTime RevocationTime, ref DateTime ThisUpdate, ref DateTime NextUpdate);

    public delegate void TSBOCSPCertificateNeededEvent(object Sender, ref TElX509Certificate Certificate);

    public delegate void TSBOCSPSignatureValidateEvent(object Sender, ref bool Valid);

}
