/*
 * Writes one version 10 PrestadoresDeServiciosDeCFD element under a parent node. The namespace is
 * declared on the document root or on the element, depending on headerNameSpace. DataDocument10
 * registers the data's fields in FieldList, which are then written and the element is appended.
 * URI is copied from the namespace value, so created elements match the declaration.
 */
using System.Xml;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD
   {
   /// <summary>
   /// Clase comunica la información del complemento con el documento XML
   /// </summary>
   public class Save10 : SaveBase
      {
      public void Save(XmlNode parent,
                       Data data,
                       bool headerNameSpace)
         {
         try
            {
            if (parent.OwnerDocument == null)
               return;

            XmlNode complemento = parent.OwnerDocument.CreateElement(data.TagName,
                                                                     URI);

            if (complemento.OwnerDocument == null)
               return;

            BuildNameSpace(headerNameSpace ? complemento.OwnerDocument.DocumentElement : complemento);

            DataDocument10.PrestadoresServiciosCFD(FieldList, data);

            WriteData(complemento);

            parent.AppendChild(complemento);
            }
         finally
            {
            // Clears the shared FieldList on every exit, including the early returns, so the next
            // Save starts empty.
            FieldList.Clear();
            }
         }

      private Save10()
         {
         NameSpaceDefinition.SchemaLocation.Value = "http://www.sat.gob.mx/psgecfd http://www.sat.gob.mx/sitio_internet/cfd/ecc/psgecfd.xsd";
         NameSpaceDefinition.NameSpace.Value = "xmlns:psgecfd";
         NameSpaceDefinition.NameSpaceValue.Value = "http://www.sat.gob.mx/psgecfd";

         URI = NameSpaceDefinition.NameSpaceValue.Value;
         }

      public static Save10 NewEntity()
         {
         Save10 save = new Save10();

         return save;
         }
      }
   }
