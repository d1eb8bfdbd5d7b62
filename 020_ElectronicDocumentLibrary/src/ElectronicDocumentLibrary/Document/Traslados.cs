/*
 * Defines the tax section of a document. Traslado adds a rate to Impuesto. Traslados and
 * Retenciones are lists whose new items are tagged Traslado and Retencion and take the list's
 * namespace. Impuestos groups the totals withheld and transferred with both lists. Impuestos
 * creates the two lists with an empty namespace, and its NewEntity then calls SetNameSpace with
 * the value given.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Document;

namespace ElectronicDocumentLibrary.Document
{
    public class Traslado : Impuesto
    {
        #region Propiedades
        public FieldDouble Tasa { get; private set; }
        #endregion

        #region Métodos de clase
        /// <summary>
        /// The base fields are registered first, so the rate follows the tax type and amount.
        /// </summary>
        protected override void AddToCleanList()
        {
            base.AddToCleanList();
            ObjectList.Add(Tasa);
            
        }
        #endregion

        #region Constructor
		/// <summary>
		/// Impuesto's constructor runs first, so Tipo and Importe already exist when Tasa is
		/// created.
		/// </summary>
		private Traslado()
        {
            Tasa = FieldDouble.NewEntity("tasa");
        }
        #endregion

        #region Métodos estáticos
        public static Traslado NewEntity(string tagName, string nameSpace)
        {
            var self = new Traslado { TagNameField = tagName };
            self.AddToCleanList();
            self.SetNameSpace(nameSpace);
            self.Clear();
            return self;
        }
        #endregion
    }

    public class Traslados : ListBase<Traslado>
    {
        protected override Traslado CreateObjectOfList()
        {
			// Each new transfer item takes the list's current namespace.
			return Traslado.NewEntity("Traslado", NameSpace);
        }

        private Traslados() { }

        public static Traslados NewEntity(string tagName, string nameSpace)
        {
            var self = new Traslados { TagNameField = tagName };
            self.SetNameSpace(nameSpace);
            // Traslados.NewEntity calls Clear; Retenciones.NewEntity below does not.
            self.Clear();
            return self;
        }
    }

    public class Retenciones : ListBase<Impuesto>
    {
        protected override Impuesto CreateObjectOfList()
        {
            return Impuesto.NewEntity("Retencion", NameSpace);
        }

        private Retenciones() { }

        public static Retenciones NewEntity(string tagName, string nameSpace)
        {
            var self = new Retenciones { TagNameField = tagName };
            self.SetNameSpace(nameSpace);
            return self;
        }
    }

    public class Impuestos : ObjectBase
    {
        #region Propiedades

        public FieldDouble TotalRetenciones { get; private set; }
        public FieldDouble TotalTraslados { get; private set; }

        public Retenciones Retenciones { get; private set; }
        public Traslados Traslados { get; private set; }

        #endregion

        #region Métodos de clase

        protected override void AddToCleanList()
        {
            ObjectList.Add(TotalRetenciones);
            ObjectList.Add(TotalTraslados);

            ObjectList.Add(Retenciones);
            ObjectList.Add(Traslados);
        }

        #endregion

        #region Constructor

        private Impuestos()
        {
            // The attribute names are totalImpuestosTrasladados and totalImpuestosRetenidos.
            // Creation order here does not matter, because AddToCleanList sets the registration
            // order.
            TotalTraslados = FieldDouble.NewEntity("totalImpuestosTrasladados");
            TotalRetenciones = FieldDouble.NewEntity("totalImpuestosRetenidos");

            // The property names match their types, so these static NewEntity calls resolve to the
            // list types' factories.
            Retenciones = Retenciones.NewEntity("Retenciones", "");
            Traslados = Traslados.NewEntity("Traslados", "");
        }

        #endregion

        #region Métodos estáticos

        public static Impuestos NewEntity(string tagName, string nameSpace)
        {
            var self = new Impuestos { TagNameField = tagName };
            self.AddToCleanList();
            self.SetNameSpace(nameSpace);
            self.Clear();
            return self;
        }

        #endregion
    }
}
