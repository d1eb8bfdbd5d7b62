/*
 * Produces the pipe-joined string for the bank statement complement. Get stores the data and runs
 * Execute from the complement base. Execute calls Calculate, which lists the account header fields
 * followed by three fields for each fiscal movement, and the values are then joined with pipes.
 * The data is held only for the duration of one Get call.
 */
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario
{
    public class FingerPrint10 : FingerPrintComplementoBase
    {
        /// <summary>
        /// Set only while Get runs; Calculate relies on it being non-null.
        /// </summary>
        private Data internalData;

        protected FingerPrint10() : base()
        {
            FieldList = new List<FieldBase>(2);
            internalData = null;
        }

        public string Get(Data data)
        {
            internalData = data;
            try
            {
                return Execute();
            }
            finally
            {
                // Cleared in finally so that a later call starts with an empty list and the data
                // is not kept after the call, even when building fails.
                FieldList.Clear();
                internalData = null;
            }
        }

        protected override void Calculate()
        {
            EstadoDeCuentaBancario();

            // Example: two fiscal movements give 3 + 2 × 3 = 9 fields, with the movements in list
            // order.
            for (var index = 0; index < internalData.Movimientos.Fiscales.Count; index++)
                MovimientoFiscal(internalData.Movimientos.Fiscales[index]);
        }

        private void MovimientoFiscal(MovimientoFiscal movimientoFiscal)
        {
            FieldList.Add(movimientoFiscal.Fecha);
            FieldList.Add(movimientoFiscal.RFCEnajenante);
            FieldList.Add(movimientoFiscal.Importe);
        }

        private void EstadoDeCuentaBancario()
        {
            FieldList.Add(internalData.Version);
            FieldList.Add(internalData.NumeroCuenta);
            FieldList.Add(internalData.NombreCliente);
        }

        #region ***Factories***

        public static FingerPrint10 NewEntity()
        {
            var result = new FingerPrint10();
            return result;
        }

        #endregion
    }
}
