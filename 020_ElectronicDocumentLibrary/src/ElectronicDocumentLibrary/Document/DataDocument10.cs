/*
 * Decides which fields of each document part the version 1.0 layout writes. Each method clears the
 * shared list it receives and refills it with the part's fields in attribute order, ready for
 * WriteData. Later layouts override these methods.
 */
using System;
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document
{
    /// <summary>
    /// Estructura del XML para la versión 1.0 del CFDv2
    /// </summary>
    public class DataDocument10
    {
        public virtual void Comprobante(List<FieldBase> fieldList, Data data)
        {
            // Clearing first is needed because the same list is reused for every element; without
            // it, fields left from the previous element would be written onto this one.
            fieldList.Clear();
            fieldList.Add(data.Version);
            fieldList.Add(data.Serie);
            fieldList.Add(data.Folio);
            fieldList.Add(data.Fecha);
            fieldList.Add(data.Sello);
            fieldList.Add(data.NumeroAprobacion);
            fieldList.Add(data.FormaPago);
            fieldList.Add(data.NumeroCertificado);
            fieldList.Add(data.Certificado);
        }

        public virtual void Concepto(List<FieldBase> fieldList, Concepto concepto)
        {
            fieldList.Clear();
            fieldList.Add(concepto.Cantidad);
            fieldList.Add(concepto.Unidad);
            fieldList.Add(concepto.Descripcion);
            fieldList.Add(concepto.ValorUnitario);
            fieldList.Add(concepto.Importe);
        }

        public virtual void Traslado(List<FieldBase> fieldList, Traslado traslado)
        {
            fieldList.Clear();
            fieldList.Add(traslado.Importe);
            fieldList.Add(traslado.Tipo);
        }

        /// <summary>
        /// This layout defines no fields for partidas or for the Impuestos totals; DataDocument20
        /// overrides both.
        /// </summary>
        public virtual void Parte(List<FieldBase> fieldList, Partida partida)
        {
        }

        public virtual void Impuestos(List<FieldBase> fieldList, Impuestos impuestos)
        {
        }
        protected DataDocument10()
        {
        }

        public static DataDocument10 NewEntity()
        {
            DataDocument10 data = new DataDocument10();
            return data;
        }
    }
}
