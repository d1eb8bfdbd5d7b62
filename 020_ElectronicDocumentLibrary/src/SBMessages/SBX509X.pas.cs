/*
 * Declares a certificate subclass that adds nothing beyond metaclass plumbing. GetMetaClass
 * returns one shared MetaClass object. That object's ActualType reports TElFakedX509Certificate,
 * and its two @new overloads construct one, with or without an owner component. Code that holds
 * only the metaclass can therefore create this exact type.
 */
using System;
using System.ComponentModel;
using SBUtils;

namespace SBMessages
{
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
internal class TElFakedX509Certificate : SBX509.TElX509Certificate
{
	public override SBX509.TElX509Certificate.MetaClass GetMetaClass()
	{
		return TElFakedX509Certificate.MetaClass.instance;
	}

	public TElFakedX509Certificate(System.ComponentModel.Component Owner) : base(Owner)
	{
	}

	public TElFakedX509Certificate() : base()
	{
	}

	[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
	public new class MetaClass : SBX509.TElX509Certificate.MetaClass
	{
		internal static readonly MetaClass instance;
		protected internal MetaClass()
		{
		}
		public static MetaClass Instance
		{
			get
			{
				return instance;
			}
		}
		/// <summary>
		/// The singleton is built once in the static constructor, so Instance and GetMetaClass
		/// never return null.
		/// </summary>
		static MetaClass()
		{
			instance = new MetaClass();
		}
		public override System.Type ActualType
		{
			get
			{
				return typeof(TElFakedX509Certificate);
			}
		}
		public object @new()
		{
			return new TElFakedX509Certificate();
		}
		public object @new(System.ComponentModel.Component Owner)
		{
			return new TElFakedX509Certificate(Owner);
		}
	}
}
}
