/*
 * Models one bank-statement movement as typed fields, each named after its XML attribute. The
 * fields are date, reference, description, amount, currency, opening balance and closing balance.
 * MovimientoNormalList is the collection of movements. Each new item it creates is tagged
 * MovimientoECB and takes the list's own namespace.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario
{
	public class MovimientoNormal : ObjectBase
	{

		#region Propiedades

		public FieldDateTime Fecha { get; private set; }
		public FieldString Referencia { get; private set; }
		public FieldString Descripcion { get; private set; }
		public FieldDouble Importe { get; private set; }
		public FieldString Moneda { get; private set; }
		public FieldDouble SaldoInicial { get; private set; }
		public FieldDouble SaldoAlCorte { get; private set; }
		#endregion

		#region Constructor

		/// <summary>
		/// Protected, so only NewEntity or a subclass creates instances.
		/// </summary>
		protected MovimientoNormal()
		{
			Fecha = FieldDateTime.NewEntity("fecha");
			Referencia = FieldString.NewEntity("referencia");
			Descripcion = FieldString.NewEntity("descripcion");
			Importe = FieldDouble.NewEntity("importe");
			Moneda = FieldString.NewEntity("moneda");
			SaldoInicial = FieldDouble.NewEntity("saldoInicial");
			SaldoAlCorte = FieldDouble.NewEntity("saldoAlCorte");
		}
		#endregion

		#region Métodos estáticos

		public static MovimientoNormal NewEntity(string tagName, string nameSpace)
		{
			var self = new MovimientoNormal { TagNameField = tagName };
			self.AddToCleanList();
			self.SetNameSpace(nameSpace);
			self.Clear();
			return self;
		}

		#endregion

		/// <summary>
		/// Registers all seven fields in declaration order; a field left out here would be missed
		/// by whatever the base class does with ObjectList.
		/// </summary>
		protected override void AddToCleanList()
		{
			ObjectList.Add(Fecha);
			ObjectList.Add(Referencia);
			ObjectList.Add(Descripcion);
			ObjectList.Add(Importe);
			ObjectList.Add(Moneda);
			ObjectList.Add(SaldoInicial);
			ObjectList.Add(SaldoAlCorte);
		}
	}

	public class MovimientoNormalList : ListBase<MovimientoNormal>
	{
		protected override MovimientoNormal CreateObjectOfList()
		{
			// The item tag is fixed as MovimientoECB whatever tag the list itself carries.
			return MovimientoNormal.NewEntity("MovimientoECB",NameSpace);
		}

		private MovimientoNormalList() { }

		public static MovimientoNormalList NewEntity(string tagName, string nameSpace)
		{
			// Unlike MovimientoNormal.NewEntity, this factory registers nothing and does not call
			// Clear.
			var self = new MovimientoNormalList { TagNameField = tagName };
			self.SetNameSpace(nameSpace);
			return self;
		}


	}
}
