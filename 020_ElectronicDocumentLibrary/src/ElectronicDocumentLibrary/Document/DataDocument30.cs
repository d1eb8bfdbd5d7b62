/*
 * Defines the field layout of the top-level voucher element for this document version. It
 * overrides only Comprobante and inherits every other element layout from DataDocument20.
 */
using System;
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;



namespace ElectronicDocumentLibrary.Document
{
    public class DataDocument30 : DataDocument20
    {
        /// <summary>
        /// Funcion principal que debe de ser heredada
        /// </summary>
        public override void Comprobante(List<FieldBase> fieldList, Data data)
        {
            // Clears the list first, so it ends up holding exactly these 17 fields. Their order
            // here is the order in which callers receive them, so inserting or moving a field
            // changes the resulting output order.
            fieldList.Clear();
            fieldList.Add(data.Version);
            fieldList.Add(data.Serie);
            fieldList.Add(data.Folio);
            fieldList.Add(data.Fecha);
            fieldList.Add(data.Sello);
            fieldList.Add(data.FormaPago);
            fieldList.Add(data.NumeroCertificado);
            fieldList.Add(data.Certificado);
            fieldList.Add(data.CondicionesPago);
            fieldList.Add(data.SubTotal);
            fieldList.Add(data.Descuento);
            fieldList.Add(data.MotivoDescuento);
            fieldList.Add(data.TipoCambio);
            fieldList.Add(data.Moneda);
            fieldList.Add(data.Total);
            fieldList.Add(data.MetodoPago);
            fieldList.Add(data.TipoComprobante);
        }

        #region ***Factories***

        /// <summary>
        /// Each call returns a new instance.
        /// </summary>
        public static DataDocument30 NewEntity()
        {
            var result = new DataDocument30();
            return result;
        }

        #endregion
    }
}
