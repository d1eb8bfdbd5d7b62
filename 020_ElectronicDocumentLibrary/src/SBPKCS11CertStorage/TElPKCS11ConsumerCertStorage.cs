/*
 * Adapts a TElPKCS11CertStorage to the consumer callbacks by forwarding each one to the owner in
 * FOwner, which must be set before any callback runs.
 */
using System;
using System.Security.Cryptography;




using SBMath;
using SBUtils;
using SBConstants;
using SBASN1Tree;

using SBPublicKeyCrypto;

using SBRDN;
using SBX509;

using SBCryptoProv;

using SBCertValidation;

using SBPKCS11;
using SBInterfaceProv;
using SBRandom;

using SBSchemaConst;
using SBPKCS11Objects;

using SBPKCS11Base;

using SBPKCS11Templates;
using SBPKCS11Lib;

using SBPKCS11Err;
using TElPKCS11Consumer = SBPKCS11Base.TElPKCS11Consumer;

namespace SBPKCS11CertStorage
{
public class TElPKCS11ConsumerCertStorage : TElPKCS11Consumer
{

protected internal TElPKCS11CertStorage FOwner;

protected internal override void RescanContents(TElPKCS11SessionInfo Session)
{
	// Certificates for the session are cleared before the slot's handles are refreshed; the slot
	// index is the session's position in the owner's session list.
	FOwner.ClearCerts(Session);
	FOwner.RefreshSlotCertHandles(FOwner.FSessionList.IndexOf(Session));
}

protected internal override byte[] GetUniqueID()
{
	byte[] result;
	result = FOwner.UniqueID;
	return result;
}

protected internal override void CloseAllSessions(TElPKCS11SlotInfo Slot)
{
	FOwner.CloseAllSessions(Slot);
}

protected internal override UInt32 HandleNotification(uint hSession, uint aEvent)
{
	UInt32 result;
	result = FOwner.HandleNotification(hSession, aEvent);
	return result;
}

}

}
