namespace ElectronicDocumentLibrary.Manage
   {
   /// <summary>
   /// Parámetros de evento Folio
   /// </summary>
   public class ValidatingFolioEventArgs
      {
      /// <summary>
      /// Versión del Folio
      /// </summary>
      public int Version { get; internal set; }

      /// <summary>
      /// Año del Folio
      /// </summary>
      public int Year { get; internal set; }

      /// <summary>
      /// RFC del Folio
      /// </summary>
      public string RFC { get; internal set; }

      /// <summary>
      /// Serie del Folio
      /// </summary>
      public string Serie { get; internal set; }

      /// <summary>
      /// Número del Folio
      /// </summary>
      public int Folio { get; internal set; }

      /// <summary>
      /// Número a aprovación del Folio
      /// </summary>
      public int NumeroAprobacion { get; internal set; }

      /// <summary>
      /// Indica si el Folio es válido o no
      /// </summary>
      public bool IsValid { get; set; }

      private ValidatingFolioEventArgs()
         {
         IsValid = true;
         }

      /// <summary>
      /// Nueva instancia de la clase
      /// </summary>
      /// <returns></returns>
      public static ValidatingFolioEventArgs NewEntity()
         {
         ValidatingFolioEventArgs validatingFolioEventArgs = new ValidatingFolioEventArgs();

         return validatingFolioEventArgs;
         }
      }
   }
