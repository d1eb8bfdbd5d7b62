/*
 * Wraps one PKCS#11 session handle on a slot and closes it, logs in and logs out through the
 * slot's module library. The login count is kept on the slot and shared by all of its sessions. As
 * a result, only the first Login and the matching last Logout actually reach the token.
 */
namespace SBPKCS11Base {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
public class TElPKCS11SessionInfo {
    protected internal TElPKCS11Consumer FConsumer;
    protected internal TElPKCS11SlotInfo FSlot;
    protected internal uint FHandle;

    public TElPKCS11SessionInfo () {
    }

    /// <summary>
    /// Returns false when the handle is already 0. Otherwise any error from closing is swallowed
    /// and the handle is set to 0, so the method returns true even when the close call failed.
    /// </summary>
    public bool Close () {
        bool closed;
        if (Handle != 0) {
            try {
                __Global.PKCS11CheckError(__Global.C_CloseSession(FSlot.FModule.HLib, FHandle));
            } catch {
            }
            FHandle = 0;
            closed = true;
        } else {
            closed = false;
        }

        return closed;
    }

    public void Login (int UserType, string PIN) {
        string auth;
        int authSize;
        SBPKCS11Common.TPKCS11SessionInfo info = default(SBPKCS11Common.TPKCS11SessionInfo);
        // Only the first login on the slot calls C_Login and sends the PIN, and only when the slot
        // needs one; otherwise it sends an empty string of size 0. That first login then reads
        // session info and asks every consumer on the slot to rescan. Later calls only raise the
        // count.
        if (FSlot.FLoggedIn == 0) {
            if (FSlot.PinNeeded()) {
                auth = PIN;
                int pinLength = PIN == null ? 0 : PIN.Length;
                authSize = pinLength;
            } else {
                auth = "";
                authSize = 0;
            }
            __Global.PKCS11CheckError(__Global.C_Login(FSlot.FModule.HLib, FHandle, UserType, auth, (uint)authSize));
            __Global.PKCS11CheckError(__Global.C_GetSessionInfo(FSlot.FModule.HLib, FHandle, ref info));
            int last = FSlot.FConsumers.Count - 1;
            int i = 0;
            if (i <= last) {
                last++;
                do {
                    (FSlot.FConsumers[i] as TElPKCS11Consumer).RescanContents(this);
                    i++;
                } while (i != last);
            }

        }

        FSlot.FLoggedIn = FSlot.FLoggedIn + 1;
    }

    /// <summary>
    /// Must be paired with Login. The count is lowered first, and C_Logout is called only when it
    /// reaches 0.
    /// </summary>
    public void Logout () {
        FSlot.FLoggedIn = FSlot.FLoggedIn - 1;
        if (FSlot.FLoggedIn == 0) {
            __Global.PKCS11CheckError(__Global.C_Logout(FSlot.FModule.HLib, FHandle));
        }
    }

    public TElPKCS11Consumer Consumer {
        get {
            return FConsumer;
        }
    }

    public TElPKCS11SlotInfo Slot {
        get {
            return FSlot;
        }
    }

    public uint Handle {
        get {
            return FHandle;
        }
    }

}
} // SBPKCS11Base
