/*
 * Builds the pipe-delimited string for the third-party issuance complement of a concept. Get
 * stores the data in a field and returns what Execute produces, and it always clears FieldList and
 * the stored data afterwards, even if building throws. Calculate is the override that fills
 * FieldList. It adds the issuer fields, then the third party's address and customs entry, then
 * each part followed by that part's customs entries, and finally the property account.
 */
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos.Conceptos.EmisionPorCuentaDeTerceros;

namespace ElectronicDocumentLibrary.Complementos.Conceptos.EmisionPorCuentaDeTerceros
{
    public class FingerPrintComplemento : FingerPrintComplementoBase
    {
        #region Variables privadas

        /// <summary>
        /// Set only while one Get call runs, so that Calculate and its helpers can reach the data
        /// without parameters; reset to null afterwards.
        /// </summary>
        private Data internalData;
        #endregion

        #region Métodos públicos

        /// <summary>
        /// The data is taken by ref but is never reassigned here.
        /// </summary>
        public string Get(ref Data data)
        {
            internalData = data;

            try
            {
                return Execute();
            }
            finally
            {
                // The same instance and list are reused across calls, so clearing here keeps
                // fields from one call out of the next.
                FieldList.Clear();
                internalData = null;
            }
        }

		/// <summary>
		/// The order of the calls sets the field order in the pipe-delimited string. As in the XML
		/// writer, each Parte comes with its own customs entries.
		/// </summary>
		protected override void Calculate()
		{
			PorCuentaDeTerceros();

			Domicilio(internalData.InformacionFiscalTercero);
			InformacionAduanera(internalData.InformacionFiscalTercero.InformacionAduanera);

			for (int i = 0; i < internalData.InformacionFiscalTercero.Partes.Count; i++)
			{
				var parte = internalData.InformacionFiscalTercero.Partes[i];
				FieldList.Add(parte.Cantidad);
				FieldList.Add(parte.Unidad);
				FieldList.Add(parte.NumeroIdentificacion);
				FieldList.Add(parte.Descripcion);
				FieldList.Add(parte.ValorUnitario);
				FieldList.Add(parte.Importe);

				for (int j = 0; j < parte.InformacionAduanera.Count; j++)
					InformacionAduanera(parte.InformacionAduanera[j]);
			}

            CuentaPredial(internalData.InformacionFiscalTercero.CuentaPredial);
		}

		/// <summary>
		/// The issuer fields go in as version, RFC, then name.
		/// </summary>
		private void PorCuentaDeTerceros()
        {
            FieldList.Add(internalData.Version);
			FieldList.Add(internalData.RFC);
			FieldList.Add(internalData.Nombre);
		}
        #endregion

        #region Constructor

        /// <summary>
        /// The constructor is protected; instances are created through NewEntity.
        /// </summary>
        protected FingerPrintComplemento()
        {
            // The capacity of 2 is only an initial size, and the list grows as Calculate adds
            // fields.
            FieldList = new List<FieldBase>(2);
            internalData = null;
        }
        #endregion

        #region Métodos estáticos

        public static FingerPrintComplemento NewEntity()
        {
            var self = new FingerPrintComplemento();
            return self;
        }
        #endregion
    }
}
