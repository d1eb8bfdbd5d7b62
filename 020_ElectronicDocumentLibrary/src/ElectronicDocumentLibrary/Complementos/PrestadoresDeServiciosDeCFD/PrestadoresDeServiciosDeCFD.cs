/*
 * Chooses the version-specific writer and reader for the PrestadoresDeServiciosDeCFD complemento,
 * and only version 10 is handled. Save turns data.Version.Value into an int through SaveVersion,
 * and Load reads the version from the node through LoadVersion. Version 10 goes to a Save10 or
 * Load10 that is created on first use and then kept, and any other number throws
 * ArgumentOutOfRangeException.
 */
using System;
using System.Xml;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD
   {
   /// <summary>
   /// Clase que implementa las versiones del complemento
   /// </summary>
   internal class PrestadoresDeServiciosDeCFD : Base
      {
      private FingerPrint10 fingerPrint10;

      private Save10 save10;
      private Load10 load10;

      public bool Save(XmlNode complemento,
                       Data data,
                       bool headerNameSpace,
                       ref string errorText)
         {
         int version = 0;

         if(!SaveVersion(ComplementoType.PrestadoresDeServiciosDeCFD,
                         data.Version.Value,
                         ref version,
                         ref errorText))
            {
            return false;
            }

         switch (version)
            {
            case 10:

               if (save10 == null)
                  {
                  save10 = Save10.NewEntity();
                  }

               // Save10 appends its element to complemento itself, so the true returned below
               // reflects only the version check.
               save10.Save(complemento, data, headerNameSpace);
               break;
            default:
               throw new ArgumentOutOfRangeException();
            }

         return true;
         }

      public bool Load(XmlNode complemento,
                       Data data,
                       ref string errorText)
         {
         int version = 0;

         if(!LoadVersion(ComplementoType.PrestadoresDeServiciosDeCFD,
                         complemento,
                         ref version,
                         ref errorText))
            {
            return false;
            }

         switch (version)
            {
            case 10:

               if (load10 == null)
                  {
                  load10 = Load10.NewEntity();
                  }

               return load10.Load(complemento.CreateNavigator(),
                                  data);

            default:
               throw new ArgumentOutOfRangeException();
            }
         }

      /// <summary>
      /// Always returns an empty string, so this complemento adds nothing to the fingerprint built
      /// by ComplementoBussines.
      /// </summary>
      public string FingerPrint(Data data)
         {
         return string.Empty;
         }

      /// <summary>
      /// A node with no version attribute, or an empty one, is taken as version 10 without calling
      /// the base check. Any other value goes to the base class for validation.
      /// </summary>
      protected override bool LoadVersion(ComplementoType complementoType,
                                          XmlNode complemento,
                                          ref int version,
                                          ref string errorText)
         {
         errorText = string.Empty;

         string value = LoadBase.GetAttributeValue(complemento, "version");

         if (string.IsNullOrEmpty(LoadBase.GetAttributeValue(complemento, "version")))
            {
            version = 10;
            return true;
            }

         return base.LoadVersion(complementoType,
                                 complemento,
                                 ref version,
                                 ref errorText);
         }

      private PrestadoresDeServiciosDeCFD()
         { }

      public static PrestadoresDeServiciosDeCFD NewEntity()
         {
         return new PrestadoresDeServiciosDeCFD();
         }
      }
   }
