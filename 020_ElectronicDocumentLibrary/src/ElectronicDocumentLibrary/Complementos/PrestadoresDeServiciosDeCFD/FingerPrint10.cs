/*
 * Collects the six fields of the CFD service-provider complement into FieldList for the base
 * class's Execute. Get stores the data in internalData only for the length of the call, and
 * Calculate reads it from there. The finally block empties FieldList and drops the reference
 * whether Execute returns or throws, so each call starts from an empty list.
 */
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Document;

namespace ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD
{
    public class FingerPrint10 : FingerPrintComplementoBase
    {
        private Data internalData;


        public string Get(ref Data data)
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
            FieldList.Add(internalData.Nombre);
            FieldList.Add(internalData.RFC);
            FieldList.Add(internalData.NumeroCertificado);
            FieldList.Add(internalData.FechaAutorizacion);
            FieldList.Add(internalData.NumeroAutorizacion);
            FieldList.Add(internalData.Sello);
        }


        protected FingerPrint10()
        {
            FieldList = new List<FieldBase>(6);
            internalData = null;
        }


        public static FingerPrint10 NewEntity()
        {
            var internalConcept = new FingerPrint10();
            return internalConcept;
        }
    }
}
