/*
 * Fills a list owned by the caller with the fields of one bank-statement element: the statement
 * header, a normal movement or a fiscal movement. Each method empties the list first, so after a
 * call the list holds only that element's fields, in the order they were added. One list can
 * therefore be reused across calls.
 */
using System;
using System.Collections.Generic;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario
{
    public static class DataDocument10
    {
        public static void EstadoDeCuentaBancario(List<ElectronicDocumentLibrary.Base.FieldBase> fieldList, ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario.Data data)
        {
            fieldList.Clear();
            // Five header fields, with Version first and Sucursal last.
            fieldList.Add(data.Version);
            fieldList.Add(data.NumeroCuenta);
            fieldList.Add(data.NombreCliente);
            fieldList.Add(data.Periodo);
            fieldList.Add(data.Sucursal);
        }

        /// <summary>
        /// Seven fields, from Fecha through SaldoAlCorte.
        /// </summary>
        public static void MovimientoNormal(List<ElectronicDocumentLibrary.Base.FieldBase> fieldList, ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario.MovimientoNormal movimiento)
        {
            fieldList.Clear();
            fieldList.Add(movimiento.Fecha);
            fieldList.Add(movimiento.Referencia);
            fieldList.Add(movimiento.Descripcion);
            fieldList.Add(movimiento.Importe);
            fieldList.Add(movimiento.Moneda);
            fieldList.Add(movimiento.SaldoInicial);
            fieldList.Add(movimiento.SaldoAlCorte);
        }

        /// <summary>
        /// Same order as MovimientoNormal, with RFCEnajenante inserted after Descripcion, which
        /// gives eight fields.
        /// </summary>
        public static void MovimientoFiscal(List<ElectronicDocumentLibrary.Base.FieldBase> fieldList, ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario.MovimientoFiscal movimiento)
        {
            fieldList.Clear();
            fieldList.Add(movimiento.Fecha);
            fieldList.Add(movimiento.Referencia);
            fieldList.Add(movimiento.Descripcion);
            fieldList.Add(movimiento.RFCEnajenante);
            fieldList.Add(movimiento.Importe);
            fieldList.Add(movimiento.Moneda);
            fieldList.Add(movimiento.SaldoInicial);
            fieldList.Add(movimiento.SaldoAlCorte);
        }
    }
}
