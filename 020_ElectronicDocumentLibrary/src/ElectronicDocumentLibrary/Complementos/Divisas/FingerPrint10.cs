/*
 * Builds a field list from a Divisas Data object, which the base class's Execute turns into a
 * string. Get keeps the data in internalData for the length of one call only.
 */
using System;
using System.Collections.Generic;

namespace ElectronicDocumentLibrary.Complementos.Divisas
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
                // Because this runs in finally, FieldList and internalData are reset even when
                // Execute throws, so the next Get starts from an empty list.
                FieldList.Clear();
                internalData = null;
            }
        }

        protected override void Calculate()
        {
            Donatarias();
        }


        private void Donatarias()
        {
            // Version is added before TipoOperacion, and FieldList keeps that order.
            FieldList.Add(internalData.Version);
            FieldList.Add(internalData.TipoOperacion);
        }

        protected FingerPrint10() : base()
        {
            FieldList = new List<ElectronicDocumentLibrary.Base.FieldBase>(2);

            internalData = null;
        }

        public static FingerPrint10 NewEntity()
        {
            FingerPrint10 entity = new FingerPrint10();
            
            return entity;
        }
    }
}
