/*
 * Represents one asynchronous public-key computation run on a TElPublicKeyComputationThread bound
 * to this token. The constructor creates that thread, registers the token with its owner and
 * allocates eight big integers. The ElGamal, prime, RSA and DSA fields are all aliases of those
 * eight slots. Begin methods copy inputs into the token or into the thread's fields. Start then
 * resumes the thread at the owner's priority. When the thread ends, OnThreadTerminate clears
 * FThread, which Finished and Wait poll. Dispose stops and waits for the thread, unregisters from
 * the owner and destroys the big integers.
 */
using System;
using System.Runtime.InteropServices;

using SBUtils;
using SBCryptoProv;
using SBMath;

namespace SBPKIAsync
{
    /// <summary>
    /// Key computation token class
    /// </summary>
    [StructLayout(LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)] 
    public class TElPublicKeyComputationToken : System.IDisposable
    {
        /// <summary>
        /// Becomes null once the worker reports termination. Finished, Wait and Dispose test for
        /// that, while the Begin methods need it still set.
        /// </summary>
        internal SBThreading.TElThread FThread;
        internal bool FThreadFinished;
        internal TElPublicKeyAsyncCalculator FOwner;
        internal TSBPublicKeyComputationTokenType FTokenType;

        // common intums
        internal TLInt[] FLIntArray = new TLInt[8];
        // for elgamal computation
        internal TLInt FElgA;
        internal TLInt FElgP;
        internal TLInt FElgQ;
        internal TLInt FElgR;
        internal TLInt FElgT1;
        internal TLInt FElgT2;
        internal TLInt FElgT3;
        internal TLInt FElgKInv;

        // for prime generation
        internal TLInt FPrime;
        
        // for rsa computation
        internal TLInt FRSAM;
        internal TLInt FRSAPrivExp;
        internal TLInt FRSAPubExp;
        internal TLInt FRSAPrime1;
        internal TLInt FRSAPrime2;
        internal TLInt FRSAExp1;
        internal TLInt FRSAExp2;
        internal TLInt FRSACoeff;

        // for DSA computation        
        internal TLInt FDSAP;
        internal TLInt FDSAQ;
        internal TLInt FDSAG;
        internal TLInt FDSAY;
        internal TLInt FDSAX;
        internal TLInt FDSAT1;
        internal TLInt FDSAR;
        internal TLInt FDSAK;

        // for export/import
        internal byte[] FKeyBlob;

        /// <summary>
        /// An opaque value for the caller; the token never reads it.
        /// </summary>
        internal object FData;
        internal bool FDisposed;

        /// <summary>
        /// Copies the thread's FFinished flag before dropping the reference. The thread frees
        /// itself because FreeOnTerminate is set in the constructor, so the token must not keep it.
        /// </summary>
        internal void OnThreadTerminate(object Sender)
        {
            FThreadFinished = ((TElPublicKeyComputationThread)(Sender)).FFinished;
            FThread = null;
        }

        /// <summary>
        /// True as soon as the thread has ended. Whether the thread's own FFinished flag was set is
        /// kept separately in FThreadFinished.
        /// </summary>
        internal bool GetFinished()
        {
            return FThread == null;
        }

        /// <summary>
        /// Every Begin method must run while FThread is still set, because G, Y and Bits go into
        /// fields of the worker thread. P and Q are copied into the token's shared slots.
        /// </summary>
        protected internal void BeginElgamalEncryption(TLInt P, TLInt G, TLInt Y)
        {
            SBMath.__Global.LCopy(ref FElgP, P);
            SBMath.__Global.LCopy2(((TElPublicKeyComputationThread)(FThread)).FElgG, G);
            SBMath.__Global.LCopy2(((TElPublicKeyComputationThread)(FThread)).FElgY, Y);
        }

        protected internal void BeginElgamalSigning(TLInt P, TLInt G)
        {
            SBMath.__Global.LCopy(ref FElgP, P);
            SBMath.__Global.LCopy2(((TElPublicKeyComputationThread)(FThread)).FElgG, G);
        }

        protected internal void BeginPrimeGeneration(int Bits)
        {
            ((TElPublicKeyComputationThread)(FThread)).FBits = Bits;
        }

        protected internal void BeginDSASigning(TLInt P, TLInt Q, TLInt G)
        {
            SBMath.__Global.LCopy(ref FDSAP, P);
            SBMath.__Global.LCopy(ref FDSAQ, Q);        
            SBMath.__Global.LCopy2(((TElPublicKeyComputationThread)(FThread)).FElgG, G);
        }

        protected internal void BeginRSAGeneration(int Bits)
        {
            ((TElPublicKeyComputationThread)(FThread)).FBits = Bits;
        }

        protected internal void BeginDSAGeneration(int Bits)
        {
            ((TElPublicKeyComputationThread)(FThread)).FBits = Bits;
        }

        protected internal void BeginElgamalGeneration(int Bits)
        {
            ((TElPublicKeyComputationThread)(FThread)).FBits = Bits;
        }

        /// <summary>
        /// Start and Resume do the same thing: apply the owner's current Priority and resume the
        /// thread. Both do nothing once the thread has gone.
        /// </summary>
        protected internal void Start()
        {
            if (FThread != null)
            {
            	FThread.Priority = FOwner.Priority;
            	FThread.Resume();
            }
        }
        
        protected internal void Resume()
        {
        	if (FThread != null)
        	{
	            FThread.Priority = FOwner.Priority;
	            FThread.Resume();
            }
        }

        /// <summary>
        /// Terminate only asks the thread to stop. Code that needs it gone must poll FThread
        /// afterwards, as Wait and Dispose do.
        /// </summary>
        protected internal void Stop()
        {
        	if (FThread != null)
           		FThread.Terminate();
        }

        /// <summary>
        /// Polls every 50 ms with no timeout, so it blocks until OnThreadTerminate clears FThread.
        /// </summary>
        protected internal void Wait()
        {
            while (true)
            {
               if (FThread == null)
               		break;
                System.Threading.Thread.Sleep(50);
            }
        }

        protected internal void Dispose(bool Disposing)
        {
            TLInt[] tmp;
            int stop2;
            int i;
            // FDisposed turns repeated calls into no-ops.
            if(!FDisposed)
                try
                {
                    if(Disposing)
                    {
                        if(FThread != null)
                        {
                            Stop();
                            // Same polling as Wait, but every 100 ms.
                            while (true)
                            {
                                if (FThread == null)
                                	break;
                                System.Threading.Thread.Sleep(100);
                            }
                        }
                        // Unregisters from the owner, reversing AddTokenToList in the constructor.
                        FOwner.Release(this);
                        tmp = FLIntArray;
                        if(tmp != null)
                            stop2 = tmp.Length - 1;
                        else
                            stop2 = 0 - 1;
                        {
                            i = 0;
                            if (i <= stop2) {
                                stop2++;
                                do
                                {
                                    // Destroying through the array frees each big integer once,
                                    // since every algorithm field is an alias of one of these
                                    // eight slots.
                                    SBMath.__Global.LDestroy(ref FLIntArray[i]);
                                    i++;
                                } while (i != stop2);
                            }
                        }
                        GC.SuppressFinalize(this);
                    }
                    // When Disposing is false, the token is only marked disposed; nothing is
                    // stopped or freed.
                    FDisposed = true;
                }
                finally
                {

                }
        }

        /// <summary>
        /// Creates TElPublicKeyComputationToken instance
        /// </summary>
        /// <param name="TokenType">Type of computation</param>
        /// <param name="Owner">Creator class</param>
        public TElPublicKeyComputationToken(TSBPublicKeyComputationTokenType TokenType, TElPublicKeyAsyncCalculator Owner) : base()
        {
            TLInt[] tmp;
            int stop1;
            int i;
            // FreeOnTerminate makes the thread free itself when it ends, which is why
            // OnThreadTerminate drops FThread.
            FThread = new TElPublicKeyComputationThread(this);
            FThread.FreeOnTerminate = true;
            FTokenType = TokenType;
            FOwner = Owner;
            FOwner.AddTokenToList(this);
            tmp = FLIntArray;
            if(tmp != null)
                stop1 = tmp.Length - 1;
            else
                stop1 = 0 - 1;
            {
                i = 0;
                if (i <= stop1) {
                    stop1++;
                    do
                    {
                        SBMath.__Global.LCreate(out FLIntArray[i]);
                        i++;
                    } while (i != stop1);
                }
            }
            // The eight slots are shared across algorithms. Slot 0 is FElgA, FPrime, FRSAM and
            // FDSAP at once, and slot 1 is FElgP, FRSAPrivExp and FDSAQ. A token therefore holds
            // values for one computation type at a time.
            FElgA = FLIntArray[0];
            FElgP = FLIntArray[1];
            FElgQ = FLIntArray[2];
            FElgR = FLIntArray[3];
            FElgT1 = FLIntArray[4];
            FElgT2 = FLIntArray[5];
            FElgT3 = FLIntArray[6];
            FElgKInv = FLIntArray[7];
            FPrime = FLIntArray[0];
            FRSAM = FLIntArray[0];
            FRSAPrivExp = FLIntArray[1];
            FRSAPubExp = FLIntArray[2];
            FRSAPrime1 = FLIntArray[3];
            FRSAPrime2 = FLIntArray[4];
            FRSAExp1 = FLIntArray[5];
            FRSAExp2 = FLIntArray[6];
            FRSACoeff = FLIntArray[7];
            FDSAP = FLIntArray[0];
            FDSAQ = FLIntArray[1];
            FDSAG = FLIntArray[2];
            FDSAY = FLIntArray[3];
            FDSAX = FLIntArray[4];
            FDSAT1 = FLIntArray[5];
            FDSAR = FLIntArray[6];
            FDSAK = FLIntArray[7];
            FDisposed = false;
        }

        /// <summary>
        /// Releases all resources associated with the token
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
        }

        /// <summary>
        /// Cancels the specified computaion token
        /// </summary>
        public void Cancel()
        {
        	if (FThread != null)
        	{
	            // Unlike Stop, this waits for the thread to end, so it blocks the caller until the
	            // thread reacts to Terminate.
	            FThread.Terminate();
	            Wait();
            }
        }

        /// <summary>
        /// The type of computation including Token
        /// </summary>
        public TSBPublicKeyComputationTokenType TokenType
        {
            get
            {
                return FTokenType;
            }
        }

        /// <summary>
        /// Shows if the computation is finished or not
        /// </summary>
        public bool Finished
        {
            get
            {
                return GetFinished();
            }
        }

        /// <summary>
        /// Account data allocated for the token
        /// </summary>
        public object Data
        {
            get
            {
                return FData;
            }
            set
            {
                FData = value;
            }
        }
    }
}
