/*
 * Declares the callbacks a PKCS#11 consumer must supply: closing a slot's sessions, rescanning a
 * session, handling session events, and giving an ID that UniqueID exposes.
 */
using System;
using System.Security.Cryptography;


using SBUtils;

using SBInterfaceProv;

using SBPKCS11;

using SBX509;
using SBRandom;
using SBCryptoProv;

using SBSchemaConst;
using SBPKCS11Objects;

using SBPKCS11Templates;
using SBPKCS11Base;

using SBPKCS11Lib;

using SBPKCS11Err;

namespace SBPKCS11Base
{
public abstract class TElPKCS11Consumer
{

protected internal abstract void CloseAllSessions(TElPKCS11SlotInfo Slot);

protected internal abstract byte[] GetUniqueID();

protected internal abstract UInt32 HandleNotification(UInt32 hSession, UInt32 aEvent);

protected internal abstract void RescanContents(TElPKCS11SessionInfo Session);

public TElPKCS11Consumer()
{
}

public byte[] UniqueID { get { return GetUniqueID(); } }

}

}
