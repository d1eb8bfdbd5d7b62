/*
 * Fills a Data object for the PorCuentadeTerceros complemento from an XPath navigator. It walks
 * that element, its first InformacionFiscalTercero and, beneath that, an optional
 * InformacionAduanera, every Parte with all of its InformacionAduanera children, and an optional
 * CuentaPredial. For each node, a DataDocument or DataDocumentBase call first fills the shared
 * FieldList with the fields of the target object, and LoadData is then given the matching node, so
 * the two calls must stay paired in that order.
 */
using System.Collections.Generic;
using System.Xml.XPath;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.Conceptos.EmisionPorCuentaDeTerceros
   {
   /// <summary>
   /// Clase que carga la información de un XML y la almacena en un complemento
   /// </summary>
   public class Load10 : LoadBase
      {
      private Data internalData;

      /// <summary>
      /// Carga el documento 
      /// </summary>
      /// <param name="parent"></param>
      /// <param name="data"></param>
      public void LoadInformation(XPathNavigator parent,
                                  ref Data data)
         {
         internalData = data;

         // Cleared up front, so a document without the element leaves data empty rather than
         // holding values from an earlier load.
         data.Clear();

         try
            {
            XPathNodeIterator _currentNode = parent.SelectChildren("PorCuentadeTerceros", URI);

            if (_currentNode.Count == 0)
               return;

            _currentNode.MoveNext();

            DataDocument.PorCuentaDeTerceros(FieldList, internalData);

            LoadData(_currentNode.Current);

            _currentNode = _currentNode.Current.SelectChildren("InformacionFiscalTercero", URI);

            // Without an InformacionFiscalTercero child the load ends here with only the
            // PorCuentadeTerceros fields filled; aduanera, partes and cuenta predial are looked
            // for only beneath that element.
            if (_currentNode.Count == 0)
               return;

            _currentNode.MoveNext();

            var _informacionFiscalTercero = _currentNode.Current;

            DataDocumentBase.Domicilio(
               FieldList,
               internalData.InformacionFiscalTercero);

            LoadData(_informacionFiscalTercero);

            _currentNode = _informacionFiscalTercero.SelectChildren("InformacionAduanera", URI);

            if (_currentNode.Count > 0)
               {
               _currentNode.MoveNext();

               DataDocumentBase.InformacionAduanera(
                  FieldList,
                  internalData.InformacionFiscalTercero.InformacionAduanera);

               LoadData(_currentNode.Current);
               }

            _currentNode = _informacionFiscalTercero.SelectChildren("Parte", URI);

            for (int i = 0; i < _currentNode.Count; i++)
               {
               internalData.InformacionFiscalTercero.Partes.AddRange(_currentNode.Count);

               _currentNode.MoveNext();

               var _parte = _currentNode.Current;

               DataDocumentBase.Parte(
                  FieldList,
                  internalData.InformacionFiscalTercero.Partes[i]);

               LoadData(_parte);

               XPathNodeIterator _currentNodeAux = _parte.SelectChildren("InformacionAduanera", URI);

               for (int j = 0; j < _currentNodeAux.Count; j++)
                  {
                  internalData.InformacionFiscalTercero.Partes[i].InformacionAduanera.AddRange(_currentNodeAux.Count);

                  DataDocumentBase.InformacionAduanera(
                     FieldList,
                     internalData.InformacionFiscalTercero.Partes[i].InformacionAduanera[j]);

                  _currentNodeAux.MoveNext();

                  LoadData(_currentNodeAux.Current);
                  }
               }

            _currentNode = _informacionFiscalTercero.SelectChildren("CuentaPredial", URI);

            if (_currentNode.Count > 0)
               {
               _currentNode.MoveNext();

               DataDocumentBase.CuentaPredial(
                  FieldList,
                  internalData.InformacionFiscalTercero.CuentaPredial);

               LoadData(_currentNode.Current);
               }
            }
         finally
            {
            // Runs on every exit, including the early returns, so no reference to the caller's
            // data is kept and the next call starts with an empty FieldList.
            internalData = null;
            FieldList.Clear();
            }
         }

      private Load10()
         {
         FieldList = new List<FieldBase>(5);

         internalData = null;
         }

      public static Load10 NewEntity()
         {
         Load10 load = new Load10();

         return load;
         }
      }
   }
