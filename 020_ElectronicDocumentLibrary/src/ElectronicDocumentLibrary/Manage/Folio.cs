using Shared;

namespace ElectronicDocumentLibrary.Manage
   {
   /// <summary>
   /// Clase que almacena los folios del servicio web
   /// </summary>
   internal class Folio
      {
      /// <summary>
      /// Folio inicial
      /// </summary>
      public int Inicial { get; private set; }

      /// <summary>
      /// Folio final
      /// </summary>
      public int Final { get; set; }

      private Folio()
         { }

      /// <summary>
      /// Solicita una nueva instancia de la clase
      /// </summary>
      /// <param name="inicial"></param>
      /// <param name="final"></param>
      /// <returns></returns>
      public static Folio NewEntity(string inicial,
                                    string final)
         {
         Folio folio = new Folio();

         folio.Inicial = int.Parse(inicial);
         folio.Final = int.Parse(final);

         return folio;
         }
      }

   /// <summary>
   /// Clase con descripción de Service
   /// </summary>
   public class FolioDescription
      {
      /// <summary>
      /// Valor RFC
      /// </summary>
      public string RFC { get; private set; }

      /// <summary>
      /// Valor número de aprobación
      /// </summary>
      public int NumeroAprobacion { get; private set; }

      /// <summary>
      /// Valor año de aprobación
      /// </summary>
      public int AnioAprobacion { get; private set; }

      /// <summary>
      /// Valor serie
      /// </summary>
      public string Serie { get; private set; }

      /// <summary>
      /// Valor folio inicial
      /// </summary>
      public int FolioInicial { get; private set; }

      /// <summary>
      /// Valor folio final
      /// </summary>
      public int FolioFinal { get; private set; }

      private FolioDescription()
         {
         }

      /// <summary>
      /// Only assigns the values. It does not check that folioInicial is no greater than
      /// folioFinal.
      /// </summary>
      internal static FolioDescription NewEntity(string rfc,
                                                 int numeroAprobacion,
                                                 int anioAprobacion,
                                                 string serie,
                                                 int folioInicial,
                                                 int folioFinal)
         {
         FolioDescription folioDescription = new FolioDescription();

         folioDescription.RFC = rfc;
         folioDescription.NumeroAprobacion = numeroAprobacion;
         folioDescription.AnioAprobacion = anioAprobacion;
         folioDescription.Serie = serie;
         folioDescription.FolioFinal = folioFinal;
         folioDescription.FolioInicial = folioInicial;

         return folioDescription;
         }
      }
   }
