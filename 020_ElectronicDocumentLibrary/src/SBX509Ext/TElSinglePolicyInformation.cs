/*
 * Holds one certificate policy entry, made of a policy identifier as raw bytes and a CPS URI
 * string. It also carries a user notice object that the constructor creates.
 */
using System;
using System.Runtime.InteropServices;
namespace SBX509Ext
{
[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
public class TElSinglePolicyInformation : MarshalByRefObject
{
	protected internal byte[] FPolicyIdentifier;
	protected internal string FCPSURI;
	protected internal TElUserNotice FUserNotice;

	public TElSinglePolicyInformation()
		: base()
	{
		FUserNotice = new TElUserNotice();
	}

	public byte[] PolicyIdentifier
	{
		get
		{
			return FPolicyIdentifier;
		}
		set
		{
			FPolicyIdentifier = value;
		}
	}

	public string CPSURI
	{
		get
		{
			return FCPSURI;
		}
		set
		{
			FCPSURI = value;
		}
	}

	/// <summary>
	/// This property has no setter, so callers edit the notice object in place.
	/// </summary>
	public TElUserNotice UserNotice
	{
		get
		{
			return FUserNotice;
		}
	}
} // TElSinglePolicyInformation class
} // namespace SBX509Ext
