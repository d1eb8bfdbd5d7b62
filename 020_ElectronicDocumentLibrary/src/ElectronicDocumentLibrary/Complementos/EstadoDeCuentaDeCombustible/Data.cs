/*
 * Holds the fuel account statement complement: version, operation type, account number, subtotal,
 * total and a nested Conceptos collection. The private constructor creates every member. NewEntity
 * then registers all six in ObjectList, applies the namespace and clears them.
 */
using System;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible
{
    public class Data : ObjectBase
	{
		#region Propiedades

		public FieldString Version { get; private set; }
		public FieldString TipoOperacion { get; private set; }
		public FieldString NumeroCuenta { get; private set; }
		public FieldDouble SubTotal { get; private set; }
		public FieldDouble Total { get; private set; }
		public Conceptos Conceptos { get; private set; }
		#endregion

		#region Métodos de clase

		protected override void AddToCleanList()
		{
			ObjectList.Add(Version);
			ObjectList.Add(TipoOperacion);
			ObjectList.Add(NumeroCuenta);
			ObjectList.Add(SubTotal);
			ObjectList.Add(Total);
			ObjectList.Add(Conceptos);
		}
		#endregion

		#region Constructor

		private Data()
		{
			Version = FieldString.NewEntity("version");
			TipoOperacion = FieldString.NewEntity("tipoOperacion");
			// The XML attribute name is "numeroDeCuenta", which differs from the property name
			// NumeroCuenta.
			NumeroCuenta = FieldString.NewEntity("numeroDeCuenta");
			SubTotal = FieldDouble.NewEntity("subTotal");
			Total = FieldDouble.NewEntity("total");
			// The type is fully qualified here so that it names the type and not the property of
			// the same name. The collection's tag and "ecc:" prefix are fixed and do not depend on
			// the nameSpace given to NewEntity.
			Conceptos = ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible.Conceptos.NewEntity("Conceptos", "ecc:");
		}
		#endregion

		#region Métodos estáticos

		public static Data NewEntity(string tagName, string nameSpace)
		{
			var self = new Data {TagNameField = tagName};
			self.AddToCleanList();
			self.SetNameSpace(nameSpace);
			self.Clear();
			return self;
		}
		#endregion
	}
}
