using ElectronicDocumentLibrary.Base;
using System.Collections.Generic;
using System.Xml.XPath;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible
{
  public class Load10 : LoadBase
  {
    private Data internalData;

    /// <summary>
    /// Data is cleared first. If there is no EstadoDeCuentaCombustible child, the method returns
    /// true and the data stays empty.
    /// </summary>
    public bool Load(XPathNavigator parent, Data data)
    {
      internalData = data;
      internalData.Clear();
      try
      {
        XPathNodeIterator nodeIterator = parent.SelectChildren("EstadoDeCuentaCombustible", "http://www.sat.gob.mx/ecc");
        if (nodeIterator.Count == 0)
          return true;

        // Only the first matching root node is read.
        nodeIterator.MoveNext();
        var look = nodeIterator.Current;
        DataDocument10.EstadoCuentaCombustible(FieldList, internalData);
        LoadData(look);

        nodeIterator = look.SelectChildren("Conceptos", "http://www.sat.gob.mx/ecc");
        if (nodeIterator.Count > 0)
        {
          nodeIterator.MoveNext();
          nodeIterator = nodeIterator.Current.SelectChildren("ConceptoEstadoDeCuentaCombustible", "http://www.sat.gob.mx/ecc");

          if (nodeIterator.Count > 0)
          {
            // The list is sized before the loop so that Conceptos[count] can be indexed. For
            // example, with two concept nodes, AddRange(2) runs, and then count 0 and count 1 each
            // advance the iterator with MoveNext.
            internalData.Conceptos.AddRange(nodeIterator.Count);
            for (int count = 0; count < nodeIterator.Count; count++)
            {
              nodeIterator.MoveNext();
              var conceptLook = nodeIterator.Current;
              DataDocument10.Concepto(FieldList, internalData.Conceptos[count]);
              LoadData(conceptLook);

              XPathNodeIterator trasladosIterator = conceptLook.SelectChildren("Traslados", "http://www.sat.gob.mx/ecc");
              if (trasladosIterator.Count > 0)
              {
                trasladosIterator.MoveNext();
                XPathNodeIterator conceptIterator = trasladosIterator.Current.SelectChildren("Traslado", "http://www.sat.gob.mx/ecc");
                if (conceptIterator.Count > 0)
                {
                  // Traslados are sized the same way for each concept, and conceptCount restarts
                  // at 0 for every concept.
                  internalData.Conceptos[count].Traslados.AddRange(conceptIterator.Count);
                  for (int conceptCount = 0; conceptCount < conceptIterator.Count; conceptCount++)
                  {
                    conceptIterator.MoveNext();
                    DataDocument10.Traslado(FieldList, internalData.Conceptos[count].Traslados[conceptCount]);
                    LoadData(conceptIterator.Current);
                  }
                }
              }
            }
          }
        }
        return true;
      }
      finally
      {
        internalData = null;
        FieldList.Clear();
      }
    }

    private Load10()
    {
      FieldList = new List<FieldBase>();
      internalData = null;
    }

    public static Load10 NewEntity()
    {
      var entity = new Load10();
      return entity;
    }
  }
}
