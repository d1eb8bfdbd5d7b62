/*
 * Wraps a PKCS#11 provider library for component-style use: Open loads the module named by
 * DLLName, OpenSession opens a session on a slot and fills a cached object list, and Close tears
 * the session and module down in that order. FObjects is rebuilt by RefreshObjects, which
 * enumerates token handles and wraps each in a class-specific object; the indexer and Count read
 * this cache. FModule and FSession are shared by every token call, so object methods need Open and
 * OpenSession to have run first. HandleNotification filters notifications by session and forwards
 * them to the OnNotification event, whose handler can ask for the operation to be aborted.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using SBPKCS11Base;
using SBPKCS11Common;

namespace SBPKCS11Manager
{
    /// <exclude/>
    [StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
    [System.ComponentModel.ToolboxItem(true)]
    public class TElPKCS11Manager: System.ComponentModel.Component
    {
        protected internal bool FDisposed;
        /// <summary>
        /// Loaded provider module, set by Open and cleared by Close; every C_ call in this class
        /// passes its HLib.
        /// </summary>
        protected internal TElPKCS11Module FModule;
        /// <summary>
        /// Current session, set by OpenSession and cleared by CloseSession; HandleNotification,
        /// RefreshObjects, both handle-based RemoveObject paths and AddObject read its Handle.
        /// </summary>
        protected internal TElPKCS11SessionInfo FSession;
        /// <summary>
        /// Cache of TElPKCS11Object wrappers for the current session. RefreshObjects rebuilds it,
        /// AddObject appends to it, and ClearObjects frees its entries.
        /// </summary>
        protected internal ArrayList FObjects;
        /// <summary>
        /// True between a successful Open and Close; OpenSession, CloseSession, RefreshObjects and
        /// RemoveObject(int) throw when it is false.
        /// </summary>
        protected internal bool FOpened;
        protected internal string FDLLName;
        protected internal TElPKCSNotifyEvent FOnNotification;
        /// <summary>
        /// Consumer handed to the module when a session opens and registered with that session's
        /// slot; its FOwner points back to this manager.
        /// </summary>
        protected internal TElPKCS11ConsumerManager FPKCS11Consumer;
        /// <summary>
        /// Normal GCHandle to this instance, allocated in the constructor and freed in Dispose,
        /// which keeps the manager from being collected in between.
        /// </summary>
        protected internal System.Runtime.InteropServices.GCHandle gchSelf;

        /// <summary>
        /// Returns 0 without raising the event when hSession is not the current session's handle.
        /// Otherwise it returns 1 only if the handler set the abort flag.
        /// </summary>
        protected internal uint HandleNotification(uint hSession, uint aEvent)
        {
            uint result = 0;

            if ( hSession != FSession.Handle )
                return result;
            bool b_abort = false;
            // CKN_SURRENDER becomes flag 0 and any other event flag 1. For example, a
            // CKN_SURRENDER whose handler sets the abort flag passes 0 here and makes the method
            // return 1.
            DoNotification(FSession, aEvent != (uint)TSBPKCS11Notification.CKN_SURRENDER ? (uint)1 : (uint)0, ref b_abort);

            if ( b_abort )
                result = 1;
            return result;
        }

        /// <summary>
        /// Virtual hook for subclasses. The default raises OnNotification only when a handler is
        /// attached and otherwise leaves AbortOperation as it was.
        /// </summary>
        protected internal virtual void DoNotification(TElPKCS11SessionInfo SessionInfo, uint NotificationFlag, ref bool AbortOperation)
        {
            if ( FOnNotification != null )
                FOnNotification(this, SessionInfo, NotificationFlag, ref AbortOperation);
        }

        /// <summary>
        /// Does nothing when the name is unchanged. Otherwise it closes an open storage so FModule
        /// never belongs to a library other than FDLLName. The new library is loaded only on the
        /// next Open.
        /// </summary>
        protected internal void SetDLLName(string Value)
        {
            if ( FDLLName != Value )
            {
                if ( FOpened )
                    Close();
                FDLLName = Value;
            }
        }

        /// <summary>
        /// Reads one attribute with a two-call pattern. The first C_GetAttributeValue passes a null
        /// pValue so the module reports only the length. A buffer of that size is then pinned and
        /// the call is repeated to fill it. A zero-length attribute skips the second call. If the
        /// first call fails, its code goes to PKCS11CheckError, and if that returns, result is
        /// still null.
        /// </summary>
        protected internal byte[] GetObjectAttribute(uint hSession, uint hObject, uint Attribute)
        {
            byte[] result = null;
            TPKCS11Attribute Attr;
            Attr._type = Attribute;
            Attr.ulValueLen = 0;
            Attr.pValue = IntPtr.Zero;
            uint rv = SBPKCS11Base.__Global.C_GetAttributeValue(FModule.HLib, hSession, hObject, ref Attr, 1);
            if ( rv == 0 )
            {
                SBUtils.__Global.SetLength(ref result,(int) Attr.ulValueLen);
                if ( (result?.Length ?? 0) > 0 )
                {
                    // The array is pinned so the address given to native code stays valid, and the
                    // finally block unpins it even when the error check on the second call throws.
                    System.Runtime.InteropServices.GCHandle h = GCHandle.Alloc(result, System.Runtime.InteropServices.GCHandleType.Pinned);
                    Attr.pValue = System.Runtime.InteropServices.Marshal.UnsafeAddrOfPinnedArrayElement(result, 0);
                    try
                    {
                        SBPKCS11Base.__Global.PKCS11CheckError(SBPKCS11Base.__Global.C_GetAttributeValue(FModule.HLib, hSession, hObject, ref Attr, 1));
                    }
                    finally
                    {
                        h.Free();
                    }
                }
            }
            else
                SBPKCS11Base.__Global.PKCS11CheckError(rv);
            return result;
        }

        /// <summary>
        /// Returns the handle of the first object whose CKA_CLASS and CKA_ID both match. It returns
        /// 0 when nothing matches, when C_FindObjects fails, or when the init returns 18 or 19; any
        /// other init failure goes to PKCS11CheckError.
        /// </summary>
        protected internal uint GetObjectByID(uint hSession, uint ObjectClass, byte[] ID)
        {
            uint result = 0;
            uint hObjCnt = 0;
            TPKCS11Attribute[] Attr = new TPKCS11Attribute[2];

            Attr[0].ulValueLen = 4;
            // Pinning boxes ObjectClass, so the module reads a pinned copy of the 4-byte value
            // rather than the parameter itself.
            GCHandle h = System.Runtime.InteropServices.GCHandle.Alloc(ObjectClass, GCHandleType.Pinned);
            Attr[0].pValue = h.AddrOfPinnedObject();
            Attr[0]._type = 0 /* CKA_CLASS */;

            Attr[1]._type = 258 /* CKA_ID */;
            Attr[1].ulValueLen = (uint)((ID?.Length) ?? 0);
            GCHandle h1 = System.Runtime.InteropServices.GCHandle.Alloc(ID, GCHandleType.Pinned);
            Attr[1].pValue = System.Runtime.InteropServices.Marshal.UnsafeAddrOfPinnedArrayElement(ID, 0);

            GCHandle h2 = System.Runtime.InteropServices.GCHandle.Alloc(Attr, GCHandleType.Pinned);
            uint rv = SBPKCS11Base.__Global.C_FindObjectsInit(FModule.HLib, hSession, System.Runtime.InteropServices.Marshal.UnsafeAddrOfPinnedArrayElement(Attr, 0), 2);

            // The pins are released right after C_FindObjectsInit and before any C_FindObjects
            // call.
            h.Free();
            h1.Free();
            h2.Free();
            if ( rv == 0 )
            {
                rv = SBPKCS11Base.__Global.C_FindObjects(FModule.HLib, hSession, ref result, 1, ref hObjCnt);
                if ( rv != 0 || hObjCnt == 0 )
                    result = 0;
                // The search is finalized after every successful init, even when nothing was
                // found, so the session can start another search.
                SBPKCS11Base.__Global.C_FindObjectsFinal(FModule.HLib, hSession);
                return result;
            }
            else
                if ( rv != 18 && rv != 19 )
                SBPKCS11Base.__Global.PKCS11CheckError(rv);
            return 0;
        }

        /// <summary>
        /// Same search as GetObjectByID with CKA_SUBJECT as a third criterion, so class, ID and
        /// subject must all match. The return and error rules are the same.
        /// </summary>
        protected internal uint GetObjectBySubjectID(uint hSession, uint ObjectClass, byte[] Subject, byte[] ID)
        {
            uint result = 0;
            uint hObjCnt = 0;
            TPKCS11Attribute[] Attr = new TPKCS11Attribute[3];

            Attr[0].ulValueLen = 4;
            GCHandle h = System.Runtime.InteropServices.GCHandle.Alloc(ObjectClass, GCHandleType.Pinned);
            Attr[0].pValue = h.AddrOfPinnedObject();
            Attr[0]._type = 0 /* CKA_CLASS */;

            Attr[1].ulValueLen = (uint)((ID?.Length) ?? 0);
            GCHandle h1 = System.Runtime.InteropServices.GCHandle.Alloc(ID, GCHandleType.Pinned);
            Attr[1].pValue = System.Runtime.InteropServices.Marshal.UnsafeAddrOfPinnedArrayElement(ID, 0);
            Attr[1]._type = 258 /* CKA_ID */;

            Attr[2].ulValueLen = (uint)((Subject?.Length) ?? 0);
            GCHandle h2 = System.Runtime.InteropServices.GCHandle.Alloc(Subject, GCHandleType.Pinned);
            Attr[2].pValue = System.Runtime.InteropServices.Marshal.UnsafeAddrOfPinnedArrayElement(Subject, 0);
            Attr[2]._type = 257 /* CKA_SUBJECT */;

            GCHandle h3 = System.Runtime.InteropServices.GCHandle.Alloc(Attr, GCHandleType.Pinned);

            uint rv = SBPKCS11Base.__Global.C_FindObjectsInit(FModule.HLib, hSession, System.Runtime.InteropServices.Marshal.UnsafeAddrOfPinnedArrayElement(Attr, 0), 3);
            h.Free();
            h1.Free();
            h2.Free();
            h3.Free();
            if ( rv == 0 )
            {
                rv = SBPKCS11Base.__Global.C_FindObjects(FModule.HLib, hSession, ref result, 1, ref hObjCnt);
                if ( rv != 0 || hObjCnt == 0 )
                    result = 0;
                SBPKCS11Base.__Global.C_FindObjectsFinal(FModule.HLib, hSession);
                return result;
            }
            else
                if ( rv != 18 && rv != 19 )
                SBPKCS11Base.__Global.PKCS11CheckError(rv);
            return 0;
        }

        protected internal byte[] GetObjectID(uint hSession, uint hObject)
        {
            return GetObjectAttribute(hSession, hObject, 258 /* CKA_ID */);
        }

        /// <summary>
        /// Uses an as cast, so an entry of another type yields null; an out-of-range Index throws
        /// from the ArrayList.
        /// </summary>
        protected internal TElPKCS11Object GetObjects(int Index)
        {
            return FObjects[Index] as TElPKCS11Object;
        }

        protected internal int GetCount()
        {
            return FObjects.Count;
        }

        /// <summary>
        /// Frees entries from the end so each RemoveAt takes the last element and nothing shifts;
        /// the list is empty afterwards.
        /// </summary>
        protected internal void ClearObjects()
        {
            while ( FObjects.Count > 0 )
            {
                TElPKCS11Object o = FObjects[FObjects.Count - 1] as TElPKCS11Object;
                object o1 = o;
                SBUtils.__Global.FreeAndNil(ref o1);

                o = o1 as TElPKCS11Object;
                FObjects.RemoveAt(FObjects.Count - 1);
            }
        }

        /// <exclude/>
        protected override void Dispose(bool Disposing)
        {
            // Only the Disposing path releases resources: the session and module, the consumer,
            // the object list and gchSelf. base.Dispose runs in the finally block even if one of
            // these steps throws.
            if ( !FDisposed )
            {
                try
                {
                    if ( Disposing )
                    {
                        // Close must run before the consumer is freed, because CloseSession still
                        // passes FPKCS11Consumer to RemoveConsumer.
                        Close();
                        object o = FPKCS11Consumer;
                        SBUtils.__Global.FreeAndNil(ref o);
                        FPKCS11Consumer = o as TElPKCS11ConsumerManager;
                        o = FObjects;
                        SBUtils.__Global.FreeAndNil(ref o);
                        FObjects = o as System.Collections.ArrayList;
                        gchSelf.Free();
                        GC.SuppressFinalize(this);
                    }
                }
                finally
                {
                    base.Dispose(Disposing);
                }
            }
        }

        /// <summary>
        /// Creates the empty cache, the self handle and a consumer linked back to this manager. No
        /// library is loaded until Open.
        /// </summary>
        public TElPKCS11Manager(System.ComponentModel.Component Owner) : base()
        {
            FObjects = new System.Collections.ArrayList();
            gchSelf = GCHandle.Alloc(this);
            FPKCS11Consumer = new TElPKCS11ConsumerManager();
            FPKCS11Consumer.FOwner = this;
        }

        public TElPKCS11Manager()  :  this(null)
        {
        }

        /// <summary>
        /// Closes the storage. 
        /// </summary>
        public void Close()
        {
            if ( !FOpened )
                return ;
            // The session is closed before its module is unloaded. CloseSession uses FSession
            // directly, so it is called only when a session is open.
            if ( FSession != null )
                CloseSession();
            // The module is released through the shared ModuleList, and FModule is then cleared so
            // no later call reaches the unloaded library through this field.
            SBPKCS11Base.__Global.ModuleList.UnloadModule(FModule);
            FModule = null;
            FOpened = false;
        }

        /// <summary>
        /// Opens the storage. 
        /// </summary>
        public void Open()
        {
            // The license check runs on every call, even when the storage is already open.
            SBUtils.__Global.CheckLicenseKey();

            if ( FOpened )
                return ;
            // A null name and an empty name are both rejected.
            if ( (FDLLName?.Length ?? 0) == 0 )
                throw new EPKCS11ManagerError("No PKCS#11 provider DLL has been specified");
            FModule = SBPKCS11Base.__Global.ModuleList.LoadModule(FDLLName);

            FOpened = true;
        }

        /// <summary>
        /// Opens the session through the module and registers the consumer with the session's slot
        /// when a session was returned. It then rebuilds the object cache for that session before
        /// returning it.
        /// </summary>
        public TElPKCS11SessionInfo OpenSession(int SlotIndex, bool ReadOnly)
        {
            if ( !(FOpened) )
                throw new EPKCS11ManagerError("PKCS#11 storage is not opened", -1, 0);
            FSession = FModule.OpenSession(SlotIndex, ReadOnly, FPKCS11Consumer);
            if ( FSession !=  null )
                FSession.Slot.AddConsumer(FPKCS11Consumer);

            RefreshObjects();
            return FSession;
        }

        /// <summary>
        /// The consumer is unregistered from the slot before the module closes the session, and
        /// FSession is cleared last; a session must be open.
        /// </summary>
        public void CloseSession()
        {
            if ( !(FOpened) )
                throw new EPKCS11ManagerError("PKCS#11 storage is not opened", -1, 0);
            FSession.Slot.RemoveConsumer(FPKCS11Consumer);
            FModule.CloseSession(FSession);
            FSession =  null;
        }

        /// <summary>
        /// Linear search by token handle; returns the first matching index, or -1 if there is none.
        /// </summary>
        public int IndexOfObject(uint Handle)
        {
            int result = -1;

            int last = FObjects.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                if ( (FObjects[i] as TElPKCS11Object).Handle == Handle )
                {
                    result = i;
                    break;
                }
            }
            return result;
        }

        /// <summary>
        /// Matches by reference, not by handle, so an equal but distinct wrapper gives -1.
        /// </summary>
        public int IndexOfObject(TElPKCS11Object AnObject)
        {
            int result = -1;

            int last = FObjects.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                if ( FObjects[i] ==  AnObject )
                {
                    result = i;
                    break;
                }
            }
            return result;
        }

        /// <summary>
        /// Destroys the object on the token through the current session and passes the return code
        /// to PKCS11CheckError; this method does not touch FObjects.
        /// </summary>
        public void RemoveObject(uint Handle)
        {
            SBPKCS11Base.__Global.PKCS11CheckError(SBPKCS11Base.__Global.C_DestroyObject(FModule.HLib, FSession.Handle, Handle));
        }

        public void RemoveObject(TElPKCS11Object AnObject)
        {
            // A null object or handle 0 is ignored, so nothing is sent to the module.
            if ( AnObject ==  null || AnObject.Handle == 0 )
                return ;
            RemoveObject(AnObject.Handle);
        }

        /// <summary>
        /// Rebuilds FObjects from an unfiltered search: a null template with count 0 matches every
        /// object the session can see. Handles arrive 16 at a time. Each handle's CKA_CLASS picks
        /// the wrapper type, and each wrapper loads its properties and is appended. Init results 18
        /// and 19 leave the cache empty without an error.
        /// </summary>
        public void RefreshObjects()
        {
            uint cnt = default(uint);
            uint[] h = new uint[16];

            if ( !(FOpened) )
                throw new SBUtils.ECertStorageError("PKCS#11 storage is not opened", -1, 0);
            // The old wrappers are freed before searching, so the cache is empty even if the
            // search then fails.
            ClearObjects();
            uint rv = SBPKCS11Base.__Global.C_FindObjectsInit(FModule.HLib, FSession.Handle, IntPtr.Zero, 0);

            if ( rv == 0 )
            {
                while ( true )
                {
                    // The batch buffer is pinned only for the C_FindObjects call that fills it.
                    GCHandle tempGCHandle = GCHandle.Alloc(h, GCHandleType.Pinned);

                    rv = SBPKCS11Base.__Global.C_FindObjects(FModule.HLib, FSession.Handle, Marshal.UnsafeAddrOfPinnedArrayElement(h, 0), 16, ref cnt);
                    tempGCHandle.Free();

                    // An error or an empty batch ends the loop; the search is still finalized
                    // below.
                    if ( rv != 0 || cnt ==  0 )
                        break;
                    uint last = cnt - 1;
                    for (uint i = 0; i <= last; i++)
                    {
                        TElPKCS11Object Obj;
                        byte[] b = GetObjectAttribute(FSession.Handle, h[i], 0 /* CKA_CLASS */);

                        if ( (b != null) && ((b?.Length ?? 0) == 4) )
                        {
                            // CKA_CLASS is assembled from 4 bytes in little-endian order. For
                            // example, bytes 03 00 00 00 give 3 and a private key wrapper. A class
                            // value of any other length falls back to the generic TElPKCS11Object.
                            switch ((uint)(((uint)b[3] << 24) + ((uint)b[2] << 16) + ((uint)(b[1] << 8)) + b[0]))
                            {
                                case 0 /* CKO_DATA */ :
                                    Obj = new TElPKCS11DataObject(this);
                                    break;
                                case 1 /* CKO_CERTIFICATE */ :
                                    Obj = new TElPKCS11CertificateObject(this);
                                    break;
                                case 2 /* CKO_PUBLIC_KEY */ :
                                    Obj = new TElPKCS11PublicKeyObject(this);
                                    break;
                                case 3 /* CKO_PRIVATE_KEY */ :
                                    Obj = new TElPKCS11PrivateKeyObject(this);
                                    break;
                                case 4 /* CKO_SECRET_KEY */ :
                                    Obj = new TElPKCS11SecretKeyObject(this);
                                    break;
                                default:
                                    Obj = new TElPKCS11Object(this);
                                    break;
                            }
                        }
                        else
                            Obj = new TElPKCS11Object(this);
                        Obj.FHandle = h[i];
                        Obj.LoadProperties();
                        FObjects.Add(Obj);
                    }

                    // A batch shorter than 16 means the search is exhausted. For example, 35
                    // objects come back as 16, 16 and 3, and the loop stops after the third. With
                    // exactly 32, the next call returns 0 and the earlier check stops it.
                    if ( cnt < 16 )
                        break;
                }

                SBPKCS11Base.__Global.C_FindObjectsFinal(FModule.HLib, FSession.Handle);
            }
            else
                if ( rv != 18 && rv != 19 )
                SBPKCS11Base.__Global.PKCS11CheckError(rv);

        }

        public void RemoveObject(int Index)
        {
            if ( !(FOpened) )
                throw new EPKCS11ManagerError("PKCS#11 storage is not opened", -1, 0);

            // Index is checked against the cache, not the token, and must lie in 0..Count-1.
            if ( (Index < 0) || (Index > FObjects.Count - 1) )
                throw new EPKCS11ManagerError("Index out of bounds", Marshal.GetLastWin32Error(), 0);
            this.RemoveObject((FObjects[Index] as TElPKCS11Object).Handle);
        }

        /// <summary>
        /// Creates a token object only for TElPKCS11DataObject instances and returns false for any
        /// other type. The template holds CKA_CLASS 0, CKA_TOKEN 1, the label, the application and
        /// a copy of Value. On success the new handle is stored in the object, its properties are
        /// reloaded and it is appended to FObjects.
        /// </summary>
        public bool AddObject(TElPKCS11Object AnObject)
        {
            bool result = false;

            if ( AnObject is  TElPKCS11DataObject )
            {
                TPKCS11Attribute[] Template = new TPKCS11Attribute[0];
                byte ObjectClassVType = (byte)1;
                uint ObjectClassV = 0;
                // CKO_DATA
                GCHandle ObjectClass = GCHandle.Alloc(ObjectClassV, GCHandleType.Pinned);
                SBPKCS11Base.__Global.PKCS11AddAttribute(ref Template, 0 /* CKA_CLASS */, ObjectClass.AddrOfPinnedObject(), 4);
                // CKA_TOKEN takes a one-byte value, so a byte rather than a uint is pinned with
                // length 1.
                GCHandle ObjectType = GCHandle.Alloc(ObjectClassVType, GCHandleType.Pinned);
                SBPKCS11Base.__Global.PKCS11AddAttribute(ref Template, 1 /* CKA_TOKEN */, ObjectType.AddrOfPinnedObject(), 1);
                string Lbl = (AnObject as TElPKCS11DataObject).Label_;
                byte[] LblAsBytes = SBUtils.__Global.BytesOfString(Lbl);
                GCHandle LblPtr = GCHandle.Alloc(LblAsBytes, GCHandleType.Pinned);
                SBPKCS11Base.__Global.PKCS11AddAttribute(ref Template, 3 /* CKA_LABEL */, Marshal.UnsafeAddrOfPinnedArrayElement(LblAsBytes, 0), (uint)((LblAsBytes?.Length) ?? 0));
                string Application = (AnObject as TElPKCS11DataObject).Application;
                byte[] ApplicationAsBytes = SBUtils.__Global.BytesOfString(Application);
                GCHandle ApplicationPtr = GCHandle.Alloc(ApplicationAsBytes, GCHandleType.Pinned);
                SBPKCS11Base.__Global.PKCS11AddAttribute(ref Template, 16 /* CKA_APPLICATION */, Marshal.UnsafeAddrOfPinnedArrayElement(ApplicationAsBytes, 0), (uint)((ApplicationAsBytes?.Length) ?? 0));
                int ValueLength = (((AnObject as TElPKCS11DataObject).Value?.Length ?? 0));
                byte[] ValueAsBytes = null;
                // Value is copied into a fresh array of the same length, and that copy is what
                // gets pinned and sent.
                SBUtils.__Global.SetLength(ref ValueAsBytes, ValueLength);
                SBUtils.__Global.Move((AnObject as TElPKCS11DataObject).Value, 0, ValueAsBytes, 0, ValueLength);
                GCHandle ValueAsBytesPtr = GCHandle.Alloc(ValueAsBytes, GCHandleType.Pinned);

                SBPKCS11Base.__Global.PKCS11AddAttribute(ref Template, 17 /* CKA_VALUE */, Marshal.UnsafeAddrOfPinnedArrayElement(ValueAsBytes, 0), (uint)ValueLength);

                // The template array is pinned only around C_CreateObject. The buffers it points
                // to stay pinned until after LoadProperties.
                GCHandle TP = GCHandle.Alloc(Template, GCHandleType.Pinned);
                uint HObj = default(uint);

                try
                {
                    SBPKCS11Base.__Global.PKCS11CheckError(SBPKCS11Base.__Global.C_CreateObject(FModule.HLib, FSession.Handle, Marshal.UnsafeAddrOfPinnedArrayElement(Template, 0), (uint)((Template?.Length) ?? 0), ref HObj));
                }
                finally
                {
                    TP.Free();
                }

                (AnObject as TElPKCS11DataObject).FHandle = HObj;

                AnObject.LoadProperties();
                FObjects.Add(AnObject);
                ObjectClass.Free();
                ObjectType.Free();
                LblPtr.Free();
                ApplicationPtr.Free();
                ValueAsBytesPtr.Free();
                result = true;
            }

            return result;
        }

        /// <summary>
        /// Accesses the requested PKCS#11 <see cref="TElPKCS11Object">object</see>.  
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("Objects")]
        public TElPKCS11Object this[int Index]
        {
            get { return GetObjects(Index); }
        }

        /// <summary>
        /// Indicates the total number of PKCS#11 <see cref="TElPKCS11Object">objects</see> in internal container.  
        /// </summary>
        public int Count
        {
            get { return GetCount(); }
        }

        /// <summary>
        /// Holds the active PKCS#11 provider module.  
        /// </summary>
        public TElPKCS11Module Module
        {
            get { return FModule; }
        }

        /// <summary>
        /// Assigning a different name closes an open storage; see SetDLLName.
        /// </summary>
        public string DLLName
        {
            get { return FDLLName; }
            set { SetDLLName(value);}
        }

        /// <summary>
        /// Occurs when notifications are sent from the PKCS#11 provider.  
        /// </summary>
        public event TElPKCSNotifyEvent OnNotification
        {
            add
            {
                FOnNotification = Delegate.Combine(FOnNotification, value) as TElPKCSNotifyEvent;
            }
            remove
            {
                // Removing a handler that was never added leaves the delegate unchanged. Removing
                // the last one sets it to null, so DoNotification then raises nothing.
                FOnNotification = Delegate.Remove(FOnNotification, value) as TElPKCSNotifyEvent;
            }
        }
    }
}
