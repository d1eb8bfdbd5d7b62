/*
 * Runs one public-key operation of its owner on a separate thread and records the outcome. Before
 * the thread runs, the caller sets Operation, StreamInput and, in stream mode, the streams and
 * counts. Execute then dispatches to the owner's matching internal method, stores any verification
 * result, and reports back through the owner's OnThreadTerminate. The MetaClass singleton lets
 * code create instances through the meta-class constructors.
 */
namespace SBPublicKeyCrypto {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
internal class TElPublicKeyCryptoWorkingThread: SBThreading.TElThread {
    /// <summary>
    /// Reset at the start of each Execute; it becomes true only if the dispatched call returns
    /// without throwing.
    /// </summary>
    internal bool FSuccess;
    internal TElPublicKeyCrypto FOwner;
    internal TSBPublicKeyOperation FOperation;
    internal System.IO.Stream FInStream;
    internal System.IO.Stream FOutStream;
    internal System.IO.Stream FSigStream;
    internal int FCount;
    internal int FSigCount;
    internal TSBPublicKeyVerificationResult FVerificationResult;
    internal bool FStreamInput;
    internal string FErrorMessage;

    /// <summary>
    /// Signals cancellation to a progress callback whenever the thread has been asked to terminate.
    /// </summary>
    internal void ProgressHandler (long Total, long Current, object Data, ref bool Cancel) {
        Cancel = Terminated;
    }

    /// <summary>
    /// Exceptions never leave the thread: their message goes to FErrorMessage and Success stays
    /// false. OnThreadTerminate is called after the try block in both outcomes. An Operation that
    /// matches none of the six branches does nothing but still sets Success to true. Only the two
    /// verify operations write VerificationResult, so other operations keep its earlier value.
    /// </summary>
    protected override void Execute () {
        FSuccess = false;
        FErrorMessage = "";
        try {
            // Without stream input, the owner's parameterless methods run on data the owner
            // already holds.
            if (!FStreamInput) {
                if (FOperation == TSBPublicKeyOperation.pkoEncrypt) {
                    FOwner.InternalEncrypt();
                } else if (FOperation == TSBPublicKeyOperation.pkoDecrypt) {
                    FOwner.InternalDecrypt();
                } else if (FOperation == TSBPublicKeyOperation.pkoSign) {
                    FOwner.InternalSign();
                } else if (FOperation == TSBPublicKeyOperation.pkoSignDetached) {
                    FOwner.InternalSignDetached();
                } else if (FOperation == TSBPublicKeyOperation.pkoVerify) {
                    FVerificationResult = FOwner.InternalVerify();
                } else if (FOperation == TSBPublicKeyOperation.pkoVerifyDetached) {
                    FVerificationResult = FOwner.InternalVerifyDetached();
                }

            } else {
                // In stream mode every operation takes InStream and Count. All but detached
                // verification also take OutStream; detached verification takes SigStream and
                // SigCount instead.
                if (FOperation == TSBPublicKeyOperation.pkoEncrypt) {
                    FOwner.InternalEncrypt (FInStream, FOutStream, FCount);
                } else if (FOperation == TSBPublicKeyOperation.pkoDecrypt) {
                    FOwner.InternalDecrypt (FInStream, FOutStream, FCount);
                } else if (FOperation == TSBPublicKeyOperation.pkoSign) {
                    FOwner.InternalSign (FInStream, FOutStream, FCount);
                } else if (FOperation == TSBPublicKeyOperation.pkoSignDetached) {
                    FOwner.InternalSignDetached (FInStream, FOutStream, FCount);
                } else if (FOperation == TSBPublicKeyOperation.pkoVerify) {
                    FVerificationResult = FOwner.InternalVerify(FInStream, FOutStream, FCount);
                } else if (FOperation == TSBPublicKeyOperation.pkoVerifyDetached) {
                    FVerificationResult = FOwner.InternalVerifyDetached(FInStream, FSigStream, FCount, FSigCount);
                }
            }
            FSuccess = true;
        } catch (System.Exception E) {
            FErrorMessage = E.Message;
        }

        FOwner.OnThreadTerminate (this);
    }

    /// <summary>
    /// Starts with no owner, no streams and no error. Operation, the counts and VerificationResult
    /// keep their default values.
    /// </summary>
    public TElPublicKeyCryptoWorkingThread (bool CreateSuspended): base(CreateSuspended) {
        FOwner = null;
        FInStream = null;
        FOutStream = null;
        FSigStream = null;
        FStreamInput = false;
        FSuccess = false;
        FErrorMessage = "";
    }


    /// <summary>
    /// Always passes true as CreateSuspended, which leaves time to set the properties before the
    /// thread starts.
    /// </summary>
    public TElPublicKeyCryptoWorkingThread (TElPublicKeyCrypto Owner): this(true) {
        FOwner = Owner;
    }

    public System.IO.Stream InStream {
        get {
            return FInStream;
        }
        set {
            FInStream = value;
        }
    }

    public System.IO.Stream OutStream {
        get {
            return FOutStream;
        }
        set {
            FOutStream = value;
        }
    }

    public System.IO.Stream SigStream {
        get {
            return FSigStream;
        }
        set {
            FSigStream = value;
        }
    }

    public int Count {
        get {
            return FCount;
        }
        set {
            FCount = value;
        }
    }

    public int SigCount {
        get {
            return FSigCount;
        }
        set {
            FSigCount = value;
        }
    }

    public TSBPublicKeyOperation Operation {
        get {
            return FOperation;
        }
        set {
            FOperation = value;
        }
    }

    public TSBPublicKeyVerificationResult VerificationResult {
        get {
            return FVerificationResult;
        }
    }

    public bool StreamInput {
        get {
            return FStreamInput;
        }
        set {
            FStreamInput = value;
        }
    }

    public string ErrorMessage {
        get {
            return FErrorMessage;
        }
    }

    public bool Success {
        get {
            return FSuccess;
        }
    }

    public override SBThreading.TElThread.MetaClass GetMetaClass () {
        return TElPublicKeyCryptoWorkingThread.MetaClass.instance;
    }

    /// <summary>
    /// Meta class for this thread type. Its single instance is built in the static constructor and
    /// returned by both GetMetaClass and Instance.
    /// </summary>
    [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
    public new class MetaClass: SBThreading.TElThread.MetaClass {
        internal static readonly TElPublicKeyCryptoWorkingThread.MetaClass instance;

        protected internal MetaClass () {
        }

        public static TElPublicKeyCryptoWorkingThread.MetaClass Instance {
            get {
                return instance;
            }
        }

        static MetaClass () {
            instance = new TElPublicKeyCryptoWorkingThread.MetaClass();
        }

        public override System.Type ActualType {
            get {
                return typeof(TElPublicKeyCryptoWorkingThread);
            }
        }

        /// <summary>
        /// Extra factory that takes the owner, alongside the override that takes only
        /// CreateSuspended.
        /// </summary>
        public object @new (TElPublicKeyCrypto Owner) {
            return new TElPublicKeyCryptoWorkingThread(Owner);
        }

        public override object @new (bool CreateSuspended) {
            return new TElPublicKeyCryptoWorkingThread(CreateSuspended);
        }

    }

}
} // SBPublicKeyCrypto
