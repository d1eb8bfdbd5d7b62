/*
 * Plain holder of two byte arrays, OID and Value, with no parsing or validation. The setters store
 * the given array reference and the getters return it as is.
 */
using System;
using SBUtils;

namespace SBX509Ext {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
public class TElOtherName : System.MarshalByRefObject
{
	internal byte[] FOID;
	internal byte[] FValue;

	public TElOtherName() : base()
	{
	}

	// property implementation
    public byte[] OID
    {
		get	{
			return FOID;
		}
		set	{
			FOID = value;
		}
	}

	public byte[] Value
	{
		get	{
			return FValue;
		}
		set	{
			FValue = value;
		}
	}
}
}
