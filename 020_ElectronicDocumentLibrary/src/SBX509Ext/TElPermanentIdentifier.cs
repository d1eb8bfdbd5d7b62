using System;
using System.Runtime.InteropServices;
using SBASN1Tree;
using QUABELIO;
using SBUtils;

namespace SBX509Ext
{
	/*
	 *  ASN.1 Representation of the Permanent Identifier Extension. Defined in RFC 4043
	 *
	 *   PermanentIdentifier ::= SEQUENCE {
	 *      identifierValue    UTF8String OPTIONAL,
	 *      assigner           OBJECT IDENTIFIER  OPTIONAL
	 *	}
	 * 
	 */

	[StructLayout(LayoutKind.Auto, CharSet = CharSet. Auto)] 
	public class TElPermanentIdentifier : MarshalByRefObject
	{
		/// <summary>
		/// Both values are kept as raw bytes, and either may be left unset because both fields are
		/// OPTIONAL.
		/// </summary>
		internal byte[] FPermanentIdentifier;

		internal byte[] FAssigner;

		public TElPermanentIdentifier() : base()
		{
		}

		public byte[] PermanentIdentifier 
		{ 
			get 
			{ 
				return FPermanentIdentifier; 
			} 
			set 
			{ 
				FPermanentIdentifier = value; 
			} 
		}

		public byte[] Assigner 
		{ 
			get 
			{ 
				return FAssigner; 
			} 
			set 
			{ 
				FAssigner = value; 
			} 
		}
	}
}
