/*
 * Static helpers that fill a caller-owned List<FieldBase> with the fields of one document node:
 * customs import data, a partner, a property tax account, a withheld tax, an address or a line
 * item. Each method empties the list first, so after a call it holds only that node's fields, and
 * one list can be reused across calls. The fields are added in a fixed order, which is the order a
 * caller walking the list sees. The node's own FieldBase objects are added, and a null node fails
 * on its first property read.
 */
#region using directives

using System.Collections.Generic;
using ElectronicDocumentLibrary.Document;

#endregion

namespace ElectronicDocumentLibrary.Base
{
    public static class DataDocumentBase
    {
        #region Methods

        /// <summary>
        /// The list ends up as Numero, Fecha, Aduana.
        /// </summary>
        public static void InformacionAduanera(List<FieldBase> fieldList, Importacion importacion)
        {
            fieldList.Clear();
            fieldList.Add(importacion.Numero);
            fieldList.Add(importacion.Fecha);
            fieldList.Add(importacion.Aduana);
        }

        public static void Socio(List<FieldBase> fieldList, Socio socio)
        {
            fieldList.Clear();
            fieldList.Add(socio.Nombre);
            fieldList.Add(socio.RFC);
        }

        public static void CuentaPredial(List<FieldBase> fieldList, CuentaPredial cuentaPredial)
        {
            fieldList.Clear();
            fieldList.Add(cuentaPredial.Numero);
        }

        public static void Retencion(List<FieldBase> fieldList, Impuesto impuesto)
        {
            fieldList.Clear();
            fieldList.Add(impuesto.Importe);
            fieldList.Add(impuesto.Tipo);
        }

        /// <summary>
        /// Ten fields go in, from Calle to CodigoPostal. NumeroInterior and Referencia are added
        /// whether or not they hold a value.
        /// </summary>
        public static void Domicilio(List<FieldBase> fieldList, Domicilio domicilio)
        {
            fieldList.Clear();
            fieldList.Add(domicilio.Calle);
            fieldList.Add(domicilio.NumeroExterior);
            fieldList.Add(domicilio.NumeroInterior);
            fieldList.Add(domicilio.Colonia);
            fieldList.Add(domicilio.Localidad);
            fieldList.Add(domicilio.Referencia);
            fieldList.Add(domicilio.Municipio);
            fieldList.Add(domicilio.Estado);
            fieldList.Add(domicilio.Pais);
            fieldList.Add(domicilio.CodigoPostal);
        }

        public static void Parte(List<FieldBase> fieldList, Partida partida)
        {
            fieldList.Clear();
            fieldList.Add(partida.Cantidad);
            fieldList.Add(partida.Unidad);
            fieldList.Add(partida.NumeroIdentificacion);
            fieldList.Add(partida.Descripcion);
            fieldList.Add(partida.ValorUnitario);
            fieldList.Add(partida.Importe);
        }

        #endregion
    }
}
