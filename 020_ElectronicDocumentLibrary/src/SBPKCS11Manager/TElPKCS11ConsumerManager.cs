/*
 * Forwards PKCS#11 consumer callbacks to an owning TElPKCS11Manager: a rescan clears and then
 * refreshes its objects, and session closing and notifications go to it. The unique ID is always
 * an empty array.
 */
namespace SBPKCS11Manager
{
	public class TElPKCS11ConsumerManager : SBPKCS11Base.TElPKCS11Consumer
	{
		/// <summary>
		/// Must be set before any override runs, since each one dereferences it without a null
		/// check.
		/// </summary>
		protected internal TElPKCS11Manager FOwner;

		protected internal override void RescanContents(SBPKCS11Base.TElPKCS11SessionInfo Session)
		{
			FOwner.ClearObjects();
			FOwner.RefreshObjects();
		}

		protected internal override byte[] GetUniqueID()
		{
			byte[] Result = SBUtils.__Global.EmptyArray;
			return Result;
		}

		protected internal override void CloseAllSessions(SBPKCS11Base.TElPKCS11SlotInfo Slot)
		{
			FOwner.CloseSession();
		}

		protected internal override uint HandleNotification(uint hSession, uint aEvent)
		{
			uint Result = 0;
			Result = FOwner.HandleNotification(hSession, aEvent);
			return Result;
		}
	}
}
