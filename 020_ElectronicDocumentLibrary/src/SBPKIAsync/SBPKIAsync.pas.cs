/*
 * Provides a shared, lazily created TElPublicKeyAsyncCalculator and the error messages used by
 * asynchronous public key operations.
 */
using SBUtils;

namespace SBPKIAsync
{
	public sealed class __Global
	{
		private __Global()
		{
		}

		/// <summary>
		/// The first call creates the calculator; later calls return the same instance until
		/// GlobalAsyncCalc is set to another value.
		/// </summary>
		public static TElPublicKeyAsyncCalculator GetGlobalAsyncCalculator()
		{
			if (GlobalAsyncCalc == null)
			{
				GlobalAsyncCalc = new TElPublicKeyAsyncCalculator();
			}
			return GlobalAsyncCalc;
		}
		
		/// <summary>
		/// It is internal, so other code in the assembly can read it or replace the shared
		/// instance.
		/// </summary>
		internal static TElPublicKeyAsyncCalculator GlobalAsyncCalc = null;
		internal const string SNotAnElgamalSigningToken = "Not an Elgamal signing token";
		internal const string SNotADSASigningToken = "Not a DSA signing token";
		internal const string SNotAPrimeGenerationToken = "Not a prime generation token";
		internal const string SNotAnElgamalEncryptionToken = "Not an Elgamal encryption token";
		internal const string SNotAnRSAGenerationToken = "Not an RSA generation token";
		internal const string SNotADSAGenerationToken = "Not a DSA generation token";
		internal const string SNotAnElgamalGenerationToken = "Not an Elgamal generation token";
		internal const string SRSAGenerationFailed = "RSA generation failed";
		internal const string SRSAPrivateKeyDecodingFailed = "RSA private key decoding failed";
		internal const string SDSAGenerationFailed = "DSA generation failed";
		internal const string SElgamalGenerationFailed = "Elgamal generation failed";
		internal const string SComputationCanceled = "Public key computation canceled";
	}
}
