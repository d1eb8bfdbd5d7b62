/*
 * Field layout for version 2.0, derived from DataDocument10. It overrides every list-building
 * method, adds fields that the 1.0 layout lacks, and fills the two methods that the 1.0 layout
 * leaves empty. The order of the Add calls is the order in which WriteData appends the attributes.
 */
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document
{
    public class DataDocument20 : DataDocument10
    {
        /// <summary>
        /// Compared with 1.0, AnioAprobacion is added after NumeroAprobacion. Payment conditions,
        /// amounts, discount reason, payment method and document type are appended at the end, and
        /// any that are unassigned are still skipped when written.
        /// </summary>
        public override void Comprobante(List<FieldBase> fieldList, Data data)
        {
            fieldList.Clear();
            fieldList.Add(data.Version);
            fieldList.Add(data.Serie);
            fieldList.Add(data.Folio);
            fieldList.Add(data.Fecha);
            fieldList.Add(data.Sello);
            fieldList.Add(data.NumeroAprobacion);
            fieldList.Add(data.AnioAprobacion);
            fieldList.Add(data.FormaPago);
            fieldList.Add(data.NumeroCertificado);
            fieldList.Add(data.Certificado);
            fieldList.Add(data.CondicionesPago);
            fieldList.Add(data.SubTotal);
            fieldList.Add(data.Descuento);
            fieldList.Add(data.MotivoDescuento);
            fieldList.Add(data.Total);
            fieldList.Add(data.MetodoPago);
            fieldList.Add(data.TipoComprobante);
        }

        public override void Concepto(List<FieldBase> fieldList, Concepto concepto)
        {
            fieldList.Clear();
            fieldList.Add(concepto.Cantidad);
            fieldList.Add(concepto.Unidad);
            // NumeroIdentificacion sits between Unidad and Descripcion, a field the 1.0 concept
            // layout does not have.
            fieldList.Add(concepto.NumeroIdentificacion);
            fieldList.Add(concepto.Descripcion);
            fieldList.Add(concepto.ValorUnitario);
            fieldList.Add(concepto.Importe);
        }

        public override void Traslado(List<FieldBase> fieldList, Traslado traslado)
        {
            fieldList.Clear();
            fieldList.Add(traslado.Importe);
            fieldList.Add(traslado.Tipo);
            // Tasa is the only addition over the 1.0 traslado layout.
            fieldList.Add(traslado.Tasa);
        }

        public override void Parte(List<FieldBase> fieldList, Partida partida)
        {
            fieldList.Clear();
            fieldList.Add(partida.Cantidad);
            fieldList.Add(partida.Unidad);
            fieldList.Add(partida.NumeroIdentificacion);
            fieldList.Add(partida.Descripcion);
            fieldList.Add(partida.ValorUnitario);
            fieldList.Add(partida.Importe);
        }

        public override void Impuestos(List<FieldBase> fieldList, Impuestos impuestos)
        {
            fieldList.Clear();
            fieldList.Add(impuestos.TotalRetenciones);
            fieldList.Add(impuestos.TotalTraslados);
        }

        protected DataDocument20()
        {
        }
        /// <summary>
        /// Hides the base factory with new, so DataDocument10.NewEntity still returns the 1.0
        /// layout; to get this layout, call the factory on DataDocument20.
        /// </summary>
        public new static DataDocument20 NewEntity()
        {
            DataDocument20 data = new DataDocument20();
            return data;
        }
    }
}
