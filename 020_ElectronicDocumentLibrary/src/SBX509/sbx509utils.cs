/*
 * Plain data holders: a validity period, and DSA values P, Q, G, X and Y as TLInt numbers.
 */
using System;
using SBMath;

namespace SBX509
{
	public struct TValidity
	{
		public DateTime NotBefore;
		public DateTime NotAfter;
	}

	public struct TLongDSAParams
	{
		public TLInt P;
		public TLInt Q;
		public TLInt G;
		public TLInt X;
		public TLInt Y;
	}
}
