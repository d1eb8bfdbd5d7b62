/*
 * Builds the five timbre fields in a fixed order for the base class's Execute. Get holds the data
 * only while Execute runs, and its finally block clears both the list and the stored data, even on
 * an exception.
 */
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital
{
    public class FingerPrint10 : FingerPrintComplementoBase
    {
        private Data internalData;

        public string Get(Data data)
        {
            internalData = data;

            try
            {
                return Execute();
            }
            finally
            {
                FieldList.Clear();
                internalData = null;
            }
        }

        protected override void Calculate()
        {
            TimbreFiscalDigital();
        }

        private void TimbreFiscalDigital()
        {
            FieldList.Add(internalData.Version);
            FieldList.Add(internalData.UUID);
            FieldList.Add(internalData.FechaTimbrado);
            FieldList.Add(internalData.SelloCFD);
            FieldList.Add(internalData.NumeroCertificadoSAT);
        }

        protected FingerPrint10()
        {
            // A capacity of 5 matches the five fields that TimbreFiscalDigital adds on each call.
            FieldList = new List<FieldBase>(5);
            internalData = null;
        }

        public static FingerPrint10 NewEntity()
        {
            var response = new FingerPrint10();

            return response;
        }
    }
}
