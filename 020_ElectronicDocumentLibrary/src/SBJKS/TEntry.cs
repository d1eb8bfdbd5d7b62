using System;
using SBUtils;
using QUABELIO;

namespace SBJKS
{
	// Helper structure used to maintain key store entries.
	internal struct TEntry
	{
		/// <summary>
		/// Alias and creation date identify the entry inside the key store.
		/// </summary>
		internal string Alias; // Key store entry alias
		internal DateTime CreationDate; // Entry creation date
		// Encoded key for the key entry and for the trusted certificate entries in encoded form.
		internal byte[] EncodedKey;
		// The entry certificate chain for keys and one chain element for the trusted certificate entries.
		internal SBX509.TElX509Certificate[] Certificate_Chain;
		/// <summary>
		/// Cert_Count counts the filled slots of Certificate_Chain; trusted certificate entries
		/// hold one element.
		/// </summary>
		internal int Cert_Count; // The number of certificates in the chain
	}
}
