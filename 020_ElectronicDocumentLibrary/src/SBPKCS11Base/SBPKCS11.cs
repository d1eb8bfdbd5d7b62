/*
 * Keeps a list of loaded PKCS#11 provider libraries with use counts, and decodes the X.509
 * key-usage extension into separate flags. LoadModule either returns an existing entry for a name
 * already loaded and raises its count, or loads the library, reads its info and slot list and adds
 * a new TElPKCS11Module. UnloadModule lowers the count and, at zero, finalizes and unloads the
 * library. FList is guarded by the FRes write lock, while FLoadLock serializes whole loads, and
 * the shared notification callback delegate stays pinned by a GCHandle while the list holds any
 * module.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using SBASN1Tree;

namespace SBPKCS11Base
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TElPKCS11ModuleList : IDisposable
    {
        /// <summary>
        /// Set by the first Dispose, so later calls do nothing.
        /// </summary>
        private bool FDisposed;
        internal ArrayList FList;
        internal SBSharedResource.TElSharedResource FRes;
        /// <summary>
        /// Serializes whole LoadModule calls. It is separate from FRes, so UnloadModule can still
        /// take FRes while a slow driver load runs.
        /// </summary>
        private readonly object FLoadLock = new object();

        protected internal int GetModuleCount()
        {
            return FList.Count;
        }

        /// <summary>
        /// Each UnloadModule call lowers the use count by one and removes the module only at zero,
        /// so the loop keeps calling on the same first entry until it is gone. For example, a
        /// module loaded three times is released after three iterations, and every module is
        /// unloaded whatever its outstanding uses.
        /// </summary>
        protected internal void ClearList()
        {
            while (FList.Count > 0)
                UnloadModule(FList[0] as TElPKCS11Module);
        }

        /// <summary>
        /// Assigns the callback delegate once for the type; the GCHandle allocated in DoLoadModule
        /// pins this delegate.
        /// </summary>
        static TElPKCS11ModuleList()
        {
            __Global.PKCS11NotifyCallbackEvent = __Global.PKCS11NotifyCallback;
        }

        /// <summary>
        /// Zero-based index into FList. An index outside 0..ModuleCount-1 makes the ArrayList
        /// indexer throw ArgumentOutOfRangeException.
        /// </summary>
        protected internal TElPKCS11Module GetModules(int Index)
        {
            return FList[Index] as TElPKCS11Module ;
        }

        /// <summary>
        /// With Disposing true, every module is unloaded before FList and FRes are freed, because
        /// UnloadModule uses both. FreeAndNil leaves the fields null.
        /// </summary>
        protected void Dispose(bool Disposing)
        {
            if (!FDisposed)
            {
                try
                {
                    if (Disposing)
                    {
                        ClearList();
                        object Obj = FList;
                        SBUtils.__Global.FreeAndNil(ref Obj);
                        FList = Obj as ArrayList;
                        Obj = FRes;
                        SBUtils.__Global.FreeAndNil(ref Obj);
                        FRes = Obj as SBSharedResource.TElSharedResource;
                    }
                    FDisposed = true;
                }
                finally
                {

                }
            }
        }

        public TElPKCS11ModuleList()
        {
            FList = new ArrayList();
            FRes = new SBSharedResource.TElSharedResource();
            FDisposed = false;
        }

        public void Dispose()
        {
            Dispose(true);
        }

        public TElPKCS11Module LoadModule(String ModuleName)
        {
            lock (FLoadLock)
                return DoLoadModule(ModuleName);
        }

        /// <summary>
        /// Runs under FLoadLock. It first looks the name up case-insensitively under the FRes write
        /// lock. A match gets its slots refreshed and UseCount raised, and the same object is
        /// returned without loading the library again.
        /// </summary>
        private TElPKCS11Module DoLoadModule(String ModuleName)
        {
            IntPtr HLib = new IntPtr();
            SBPKCS11Common.TPKCS11Info Info = new SBPKCS11Common.TPKCS11Info();
            FRes.WaitToWrite();

            try
            {
                for (int i = 0, ForEndVar0 = FList.Count - 1; i <= ForEndVar0; i++)
                {
                    if (String.Compare((FList[i] as TElPKCS11Module).Name, ModuleName, true) == 0)
                    {
                        TElPKCS11Module Obj = (FList[i]) as TElPKCS11Module;
                        for (int j = 0, ForEndVar1 = Obj.SlotCount - 1; j <= ForEndVar1; j++)
                            Obj.get_Slot(j).Refresh();
                        Obj.UseCount++;
                        return Obj;
                    }
                }
            }
            finally
            {
                // The write lock is released before the driver is loaded. Loads themselves are
                // serialized by FLoadLock, so the same new name is loaded and added only once.
                FRes.Done();
            }



            // A result of -2 is reported with the Win32 last error as a library that could not be
            // loaded. Any other non-OK value is passed on as the provider's own return code.
            int Result = (int)__Global.LoadExternalModule(ModuleName, ref HLib);
            if ((HLib == IntPtr.Zero) || (Result != (int)__Global.CKR_OK))
            {
                if (Result == -2)
                    throw new SBUtils.ECertStorageError("PKCS#11 provider DLL could not be found or loaded", Marshal.GetLastWin32Error(), 0);
                else
                    throw new SBUtils.ECertStorageError("PKCS#11 provider DLL function returned fatal error", Result, 0);
            }


            TElPKCS11Module Module = new TElPKCS11Module();
            try
            {
                // FInit is what UnloadModule checks before calling C_Finalize on this module.
                Module.FInit = true;
                Module.FHLib = HLib;
                __Global.C_GetInfo(Module.HLib, ref Info);
                Module.FProviderDescription = __Global.GetPKCS11String(Info.libraryDescription, 32);
                uint SlotCount = 0;
                uint[] SlotList = null;
                // Slot listing takes two steps. With a null list pointer the call only stores the
                // slot count. The array is then allocated and pinned so the native code can write
                // the IDs into it, and the second call may update SlotCount, which bounds the loop
                // below.
                __Global.PKCS11CheckError(__Global.C_GetSlotList(Module.HLib, 0, IntPtr.Zero, ref SlotCount));
                if (SlotCount > 0)
                {
                    SBUtils.__Global.SetLength(ref SlotList, (int)SlotCount);
                    GCHandle tmph = GCHandle.Alloc(SlotList, GCHandleType.Pinned);
                    try
                    {
                        __Global.PKCS11CheckError(__Global.C_GetSlotList(Module.HLib, 0, Marshal.UnsafeAddrOfPinnedArrayElement(SlotList, 0), ref SlotCount));
                    }
                    finally
                    {
                        tmph.Free();
                    }

                    for (int i = 0; i < SlotCount; i++)
                    {
                        // Each slot is added to the module, linked back to it and given its ID
                        // before Refresh is called on it.
                        TElPKCS11SlotInfo Slot = new TElPKCS11SlotInfo();
                        Module.FSlotList.Add(Slot);
                        Slot.FModule = Module;
                        Slot.FSlotID = SlotList[i];
                        Slot.Refresh();
                    }
                }

                Module.Name = ModuleName;
                Module.UseCount = 1;
                // The write lock is taken again only for the list update, so the module appears in
                // FList only once it is fully built.
                FRes.WaitToWrite();
                try
                {
                    FList.Add(Module);
                    // The first module in the list pins the callback delegate; UnloadModule frees
                    // the pin when the list becomes empty again.
                    if (FList.Count == 1)
                        __Global.PKCS11NotifyCallbackEventPin = GCHandle.Alloc(__Global.PKCS11NotifyCallbackEvent);
                }
                finally
                {
                    FRes.Done();
                }


                return Module;
            }
            catch
            {
                // On any failure while building, the new module is disposed and the original
                // exception is rethrown unchanged.
                Module.Dispose();
                throw;
            }
        }

        /// <summary>
        /// Each call undoes one LoadModule, and the module stays usable until its count reaches
        /// zero. At zero, the slots are released and C_Finalize is called if the module was
        /// initialized, then the entry is removed and freed.
        /// </summary>
        public void UnloadModule(TElPKCS11Module aModule)
        {
            FRes.WaitToWrite();
            try
            {
                aModule.UseCount = aModule.UseCount - 1;
                if (aModule.UseCount == 0)
                {
                    if (aModule.FInit)
                    {
                        aModule.ReleaseSlots();
                        __Global.C_Finalize(aModule.HLib, 0);
                        aModule.FInit = false;
                    }
                    // The library handle is saved before the module object is freed, because the
                    // library is unloaded only after that.
                    System.IntPtr Module = aModule.HLib;
                    FList.Remove(aModule);
                    object Obj = aModule;
                    SBUtils.__Global.FreeAndNil(ref Obj);
                    aModule = Obj as TElPKCS11Module;
                    __Global.UnloadExternalModule(Module);
                    // Releases the callback pin taken when the first module was added.
                    if (FList.Count == 0)
                        __Global.PKCS11NotifyCallbackEventPin.Free();
                }
            }
            finally
            {
                FRes.Done();
            }
        }

        public int ModuleCount
        {
            get
            {
                return GetModuleCount();
            }
        }

        [IndexerName("Modules")]
        public TElPKCS11Module this[int Index]
        {
            get
            {
                return GetModules(Index) as TElPKCS11Module;
            }
        }
    }
}

namespace SBX509Ext
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TElKeyUsageExtension : TElCustomExtension
    {
        protected internal bool FDigitalSignature;

        protected internal bool FNonRepudiation;

        protected internal bool FKeyEncipherment;

        protected internal bool FDataEncipherment;

        protected internal bool FKeyAgreement;

        protected internal bool FKeyCertSign;

        protected internal bool FCRLSign;

        protected internal bool FEncipherOnly;

        protected internal bool FDecipherOnly;

        /// <summary>
        /// Resets all nine usage flags to false.
        /// </summary>
        protected internal override void Clear()
        {
            FDigitalSignature = false;
            FNonRepudiation = false;
            FKeyEncipherment = false;
            FDataEncipherment = false;
            FKeyAgreement = false;
            FKeyCertSign = false;
            FCRLSign = false;
            FEncipherOnly = false;
            FDecipherOnly = false;
        }

        protected internal override byte[] GetOID()
        {
            // Fixed OID content bytes for this extension. SetOID below ignores its argument, so
            // the OID cannot be changed.
            return new byte[] { 0x55, 0x1D, 0x0F };
        }

        protected internal override void SetOID(byte[] Value)
        {

        }

        /// <summary>
        /// The value must load as exactly one BIT STRING, otherwise RaiseInvalidExtensionError is
        /// called. In a DER BIT STRING the first content byte counts the unused bits, so the flags
        /// start at Buf[1], most significant bit first.
        /// </summary>
        protected internal override void SetValue(byte[] Value)
        {
            base.SetValue(Value);
            byte[] Buf = null;
            SBUtils.__Global.SetLength(ref Buf, 0);
            TElASN1ConstrainedTag ASN1 = new TElASN1ConstrainedTag();
            try
            {
                if (ASN1.LoadFromBuffer(Value))
                {
                    if ((ASN1.Count == 1) &&
                        (ASN1.GetField(0).CheckType(
                            QUABELIO.__Global.SB_ASN1_BIT_STRING, false)))
                    {
                        Buf = (ASN1.GetField(0) as TElASN1SimpleTag).Content;
                        int len = ((Buf == null) ? 0 : Buf.Length);
                        // Example: content bytes 05 A0 give Buf[1] = 1010 0000. DigitalSignature
                        // and KeyEncipherment become true, and the other six flags from this byte
                        // become false.
                        if (len >= 2)
                        {
                            FDigitalSignature = (Buf[1] & 0x80)
                                == 0x80;
                            FNonRepudiation = (Buf[1] & 0x40)
                                == 0x40;
                            FKeyEncipherment = (Buf[1] & 0x20)
                                == 0x20;
                            FDataEncipherment = (Buf[1] & 0x10)
                                == 0x10;
                            FKeyAgreement = (Buf[1] & 0x08)
                                == 0x08;
                            FKeyCertSign = (Buf[1] & 0x04)
                                == 0x04;
                            FCRLSign = (Buf[1] & 0x02)
                                == 0x02;
                            FEncipherOnly = (Buf[1] & 0x01)
                                == 0x01;
                        }
                        // DecipherOnly is the ninth bit, the top bit of the second data byte, and
                        // is present only when the string is longer than eight bits. When the
                        // content is shorter, the flags for the missing bytes are not assigned
                        // here.
                        if (len >= 3)
                        {
                            FDecipherOnly = (Buf[2] & 0x80)
                                == 0x80;
                        }
                    }
                    else
                        RaiseInvalidExtensionError();
                }
                else
                    RaiseInvalidExtensionError();
            }
            finally
            {
                object Obj = ASN1;
                SBUtils.__Global.FreeAndNil(ref Obj);
            }
        }

        public TElKeyUsageExtension()
        {

        }

        public bool DigitalSignature
        {
            get
            {
                return FDigitalSignature;
            }
            set
            {
                FDigitalSignature = value;
            }
        }

        public bool NonRepudiation
        {
            get
            {
                return FNonRepudiation;
            }
            set
            {
                FNonRepudiation = value;
            }
        }

        public bool KeyEncipherment
        {
            get
            {
                return FKeyEncipherment;
            }
            set
            {
                FKeyEncipherment = value;
            }
        }

        public bool DataEncipherment
        {
            get
            {
                return FDataEncipherment;
            }
            set
            {
                FDataEncipherment = value;
            }
        }

        public bool KeyAgreement
        {
            get
            {
                return FKeyAgreement;
            }
            set
            {
                FKeyAgreement = value;
            }
        }

        public bool KeyCertSign
        {
            get
            {
                return FKeyCertSign;
            }
            set
            {
                FKeyCertSign = value;
            }
        }

        public bool CRLSign
        {
            get
            {
                return FCRLSign;
            }
            set
            {
                FCRLSign = value;
            }
        }

        public bool EncipherOnly
        {
            get
            {
                return FEncipherOnly;
            }
            set
            {
                FEncipherOnly = value;
            }
        }

        public bool DecipherOnly
        {
            get
            {
                return FDecipherOnly;
            }
            set
            {
                FDecipherOnly = value;
            }
        }
    }
}
