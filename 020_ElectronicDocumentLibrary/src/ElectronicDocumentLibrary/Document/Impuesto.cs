/*
 * Models a single tax entry with a tax type and an amount, under the attribute names "impuesto"
 * and "importe". Traslado extends it with a rate. NewEntity registers the fields, applies the
 * namespace and clears them.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Document;

namespace ElectronicDocumentLibrary.Document
{
	public class Impuesto : ObjectBase
	{
        #region Propiedades

        public FieldString Tipo { get; private set; }
        public FieldDouble Importe { get; private set; }
        #endregion

        #region Métodos de clase

        /// <summary>
        /// A subclass calls this first, so the type and amount are registered ahead of its own
        /// fields.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(Tipo);
            ObjectList.Add(Importe);
        }
        #endregion

        #region Constructor

		/// <summary>
		/// Protected rather than private, so Traslado can derive from it.
		/// </summary>
		protected Impuesto()
        {
            Tipo = FieldString.NewEntity("impuesto");
            Importe = FieldDouble.NewEntity("importe");
        }
        #endregion
        #region Métodos estáticos

        public static Impuesto NewEntity(string tagName, string nameSpace)
        {
            var self = new Impuesto {TagNameField = tagName};
            self.AddToCleanList();
            self.SetNameSpace(nameSpace);
            self.Clear();
            return self;
        }
        #endregion
    }
}
