/*
 * Holds the foreign-currency complement's version and operation type as field objects, named after
 * their XML attributes "version" and "tipoOperacion". NewEntity sets the tag name, registers both
 * fields in ObjectList, applies the namespace and clears the fields. The private constructor means
 * every instance goes through that sequence.
 */
using System;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos.Divisas;

namespace ElectronicDocumentLibrary.Complementos.Divisas
{
    public class Data : ObjectBase
    {
        #region Propiedades

        public FieldString Version { get; private set; }
        public FieldString TipoOperacion { get; private set; }

        #endregion

        #region Métodos de clase

        protected override void AddToCleanList()
        {
            ObjectList.Add(Version);
            ObjectList.Add(TipoOperacion);
        }

        #endregion

        #region Constructor

        private Data()
        {
            Version = FieldString.NewEntity("version");
            TipoOperacion = FieldString.NewEntity("tipoOperacion");
        }

        #endregion

        #region Métodos estáticos

        public static Data NewEntity(string tagName, string nameSpace)
        {
			var self = new Data{TagNameField = tagName};
	        // Registration comes before SetNameSpace and Clear, so those calls can reach the
	        // listed fields.
	        self.AddToCleanList();
	        self.SetNameSpace(nameSpace);
	        self.Clear();
	        return self;
		}

        #endregion
    }
}
