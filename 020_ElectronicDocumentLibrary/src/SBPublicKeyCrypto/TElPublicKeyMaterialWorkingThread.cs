/*
 * Runs public key generation for an owning key material object on a background thread. Execute
 * picks the DSA call with separate sizes when the owner is DSA material and QBits is nonzero;
 * otherwise it uses the single-size call. It records the success flag or the exception message,
 * then hands itself back to the owner through OnThreadTerminate. Bits and QBits must be set before
 * the thread runs, which the suspended Owner constructor allows.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using SBASN1Tree;
using SBBlowfish;
using SBMD;
using SBMath;
using SBMD5;
using SBRandom;
using SBSHA256;
using SBSHA512;
using SBSignificantDigits;
namespace SBPublicKeyCrypto
{
	using System;
	using SBPublicKey;
	using SBConstants;
	using SBUtils;

using SBSignificantDigits;

	using SBThreading;
	
	/// <summary>
	/// <p>Declaration of the TElPublicKeyMaterialWorkingThread class.</p>
	/// <p>TElPublicKeyMaterialWorkingThread class is a thread that generates public key material.</p>
	/// </summary>
	/// <seealso cref="TElPublicKeyMaterial" />
	/// <seealso cref="TElThread" />
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]

	internal class TElPublicKeyMaterialWorkingThread : TElThread
	{
	
		internal bool FSuccess;
		internal int FBits;
		internal int FQBits;
		internal TElPublicKeyMaterial FOwner;
		internal string FErrorMessage;
		
		internal void ProgressHandler(long Total, long Current, object Data, ref bool Cancel)
		{
			// The cancel flag follows Terminated, so a progress callback can stop generation once
			// termination has been requested.
			Cancel = this.Terminated;
		}

		protected override void Execute()
		{
			// Cleared first so that a run which throws leaves Success false.
			FSuccess = false;
			try
			{
				// For example, a DSA owner with QBits 160 gets both sizes; with QBits 0, or for
				// any other owner, only Bits is passed.
				if (((FOwner is TElDSAKeyMaterial)) && (FQBits != 0))
				{
					((TElDSAKeyMaterial)FOwner).InternalGenerate(FBits, FQBits);
				}
				else
				{
					FOwner.InternalGenerate(FBits);
				}
				FSuccess = true;
			}
			catch (Exception E)
			{
				// Only the message is kept and the exception is not rethrown, so callers must
				// check Success and ErrorMessage.
				FErrorMessage = E.Message;
			}
			// Runs after both success and failure, once the result fields are final.
			FOwner.OnThreadTerminate(this);
		}

		public TElPublicKeyMaterialWorkingThread(bool CreateSuspended) : base(CreateSuspended)
		{
			FSuccess = false;
			FBits = 0;
			FQBits = 0;
			FErrorMessage = "";
			FOwner = null;
		}

		/// <summary>
		/// Delegates with CreateSuspended true, so the thread waits until the caller sets the sizes
		/// and starts it.
		/// </summary>
		public TElPublicKeyMaterialWorkingThread(TElPublicKeyMaterial Owner) : this(true)
		{
			FOwner = Owner;
		}
		/// <summary>
		/// <p>Indicates whether the key material generation has been performed successfully.</p>
		/// </summary>
		public bool Success
		{
			get { return FSuccess; }
		}


		public int Bits
		{
			get { return FBits; }
			set { FBits = value; }
		}


		public int QBits
		{
			get { return FQBits; }
			set { FQBits = value; }
		}


		public string ErrorMessage
		{
			get { return FErrorMessage; }
		}
		
		public override SBThreading.TElThread.MetaClass GetMetaClass() { return TElPublicKeyMaterialWorkingThread.MetaClass.instance; }

		[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]

		public new class MetaClass : SBThreading.TElThread.MetaClass
		{
			/// <summary>
			/// A single shared instance that creates threads of this type from a class reference.
			/// </summary>
			internal static readonly TElPublicKeyMaterialWorkingThread.MetaClass instance = new MetaClass();

			protected internal MetaClass() {}


			public static MetaClass Instance
			{
				get { return instance; }
			}

			public override Type ActualType { get {  return typeof(TElPublicKeyMaterialWorkingThread); } }
			public object @new(TElPublicKeyMaterial Owner)
			{
				return new TElPublicKeyMaterialWorkingThread(Owner);
			}
			public override object @new(bool CreateSuspended)
			{
				return new TElPublicKeyMaterialWorkingThread(CreateSuspended);
			}
		}
	} // TElPublicKeyMaterialWorkingThread

}
