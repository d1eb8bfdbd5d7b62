/*
 * Builds the version 2.0 pipe-delimited string of a document by extending FingerPrint10 with a
 * complements section. Get stores the data and the complement service in protected fields and
 * calls Execute. It always resets both fields and FieldList, even when building fails. Execute
 * takes the string built by the base class, drops its last character and appends the text the
 * complement service returns. It then puts a pipe back at the end. The overrides choose which
 * fields the base adds for the header, concepts, taxes, transfers, parts and customs entries, and
 * in what order.
 */
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos;
using Shared;

namespace ElectronicDocumentLibrary.Document
{
    public class FingerPrint20 : FingerPrint10
    {
        #region Variables privadas

        /// <summary>
        /// Set only for the duration of Get; CalculateComplementos reads it.
        /// </summary>
        protected ComplementoBussines InternalComplementoBussines;
        #endregion

        #region Métodos públicos

        public string Get(Data data, ComplementoBussines complementoBussines)
        {
            InternalData = data;
            InternalComplementoBussines = complementoBussines;

            try
            {
                return Execute();
            }
            finally
            {
                FieldList.Clear();
                InternalData = null;
                InternalComplementoBussines = null;
            }
        }

        protected override string Execute()
        {
            var rute = base.Execute();

            // The base string must contain at least one character, or Remove throws. Suppose the
            // base returns "…|b||" and the complement text is "c|d". The result is then
            // "…|b|c|d|". With an empty complement text the result is again "…|b||".
            rute = rute.Remove(rute.Length - 1);
            rute += CalculateComplementos(InternalData.Complementos);

            return rute + '|';
        }

        /// <summary>
        /// The header fields in string order, from version through total.
        /// </summary>
        protected override void Comprobante()
        {
            FieldList.Add(InternalData.Version);
            FieldList.Add(InternalData.Serie);
            FieldList.Add(InternalData.Folio);
            FieldList.Add(InternalData.Fecha);
            FieldList.Add(InternalData.NumeroAprobacion);
            FieldList.Add(InternalData.AnioAprobacion);
            FieldList.Add(InternalData.TipoComprobante);
            FieldList.Add(InternalData.FormaPago);
            FieldList.Add(InternalData.CondicionesPago);
            FieldList.Add(InternalData.SubTotal);
            FieldList.Add(InternalData.Descuento);
            FieldList.Add(InternalData.Total);
        }

        protected override void Concepto(Concepto concepto)
        {
            FieldList.Add(concepto.Cantidad);
            FieldList.Add(concepto.Unidad);
            FieldList.Add(concepto.NumeroIdentificacion);
            FieldList.Add(concepto.Descripcion);
            FieldList.Add(concepto.ValorUnitario);
            FieldList.Add(concepto.Importe);
        }

        /// <summary>
        /// The base adds the withholding entries, and the total withheld follows them.
        /// </summary>
        protected override void Retenciones()
        {
            base.Retenciones();
            FieldList.Add(InternalData.Impuestos.TotalRetenciones);
        }

        /// <summary>
        /// The total transferred likewise follows the base transfer entries.
        /// </summary>
        protected override void Traslados()
        {
            base.Traslados();
            FieldList.Add(InternalData.Impuestos.TotalTraslados);
        }

        /// <summary>
        /// For each transfer, the order is type, rate, amount.
        /// </summary>
        protected override void Traslado(Traslado traslado)
        {
            FieldList.Add(traslado.Tipo);
            FieldList.Add(traslado.Tasa);
            FieldList.Add(traslado.Importe);
        }

        protected override void BuildInformacionAduanera(InformacionAduanera informacionAduanera)
        {
            // Each customs entry in the collection is added in turn; an empty collection adds
            // nothing.
            for (int i = 0; i < informacionAduanera.Count; i++)
                InformacionAduanera(informacionAduanera[i]);
        }

        /// <summary>
        /// For each part its own fields go into the string, followed by its customs entries.
        /// </summary>
        protected override void BuildPartes(Partes partes)
        {
            for (int i = 0; i < partes.Count; i++)
            {
                FieldList.Add(partes[i].Cantidad);
                FieldList.Add(partes[i].Unidad);
                FieldList.Add(partes[i].NumeroIdentificacion);
                FieldList.Add(partes[i].Descripcion);
                FieldList.Add(partes[i].ValorUnitario);
                FieldList.Add(partes[i].Importe);
                BuildInformacionAduanera(partes[i].InformacionAduanera);
            }
        }

        protected virtual string CalculateComplementos(ComplementoList complementos)
        {
            // The document's complements are rendered by the complement service, and its text is
            // inserted before the closing pipe.
            return InternalComplementoBussines.FingerPrint(complementos, false);
        }

        private string Get(Data data)
        {
            return string.Empty;
        }
        #endregion

        #region Constructor

        /// <summary>
        /// The constructor is protected, so the class can be subclassed; callers use NewEntity.
        /// </summary>
        protected FingerPrint20()
        {
        }
        #endregion

        #region Métodos estáticos

        public static FingerPrint20 NewEntity()
        {
            var self = new FingerPrint20();
            return self;
        }
        #endregion
    }
}
