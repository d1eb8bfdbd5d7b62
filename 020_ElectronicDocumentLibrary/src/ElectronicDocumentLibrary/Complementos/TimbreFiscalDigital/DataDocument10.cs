using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital
   {
   /// <summary>
   /// Clase que construye la lista de información 
   /// </summary>
   public static class DataDocument10
      {
      /// <summary>
      /// Construye la lista de información
      /// </summary>
      /// <param name="fieldList"></param>
      public static void TimbreFiscalDigital(List<FieldBase> fieldList,
                                             Data data)
         {
         // The list is reused between calls, so it is emptied before the stamp's fields are
         // loaded.
         fieldList.Clear();

         fieldList.Add(data.Version);
         fieldList.Add(data.UUID);
         fieldList.Add(data.FechaTimbrado);
         fieldList.Add(data.SelloCFD);
         fieldList.Add(data.NumeroCertificadoSAT);
         fieldList.Add(data.SelloSAT);
         }
      }
   }
