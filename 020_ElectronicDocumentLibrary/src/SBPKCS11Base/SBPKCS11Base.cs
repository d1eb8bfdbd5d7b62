/*
 * Enums for PKCS#11 certificate category and type, plus a session notification event whose handler
 * can set AbortOperation. A native notify callback uses uint handles and an IntPtr.
 */
using System;
using SBUtils;
using SBTypes;

using SBPKCS11Base;

namespace SBPKCS11Base
{
    public enum TElPKCS11CertificateCategory
    {
        pccUnspecified,
        pccTokenUser,
        pccAuthority,
        pccOtherEntity
    }

    public enum TElPKCS11CertificateType
    {
        pctX509,
        pctWTLS,
        pctAttribute,
        pctVendorDefined
    }

    public delegate void TElPKCSNotifyEvent(object Sender, TElPKCS11SessionInfo SessionInfo, uint NotificationFlag, ref bool AbortOperation);

    public delegate uint TPKCS11NotifyCallback(uint hSession, uint aEvent, IntPtr pApplication);
}
