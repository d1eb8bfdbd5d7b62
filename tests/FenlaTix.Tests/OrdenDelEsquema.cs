using System.Collections.Generic;
using System.Linq;
using System.Xml;
using Xunit;

namespace FenlaTix.Tests
{
    /// <summary>
    /// Checks a serialised complement against the xs:sequence of each of its nodes, written out from
    /// the published XSD: every node with child elements must be listed, its children must be
    /// elements the sequence names, and they must come in the sequence's order.
    /// </summary>
    public static class OrdenDelEsquema
    {
        public static void Revisar(XmlElement nodo, IDictionary<string, string> secuencias, string ruta = null)
        {
            ruta = ruta == null ? nodo.LocalName : ruta + "/" + nodo.LocalName;
            var hijos = nodo.ChildNodes.OfType<XmlElement>().ToList();
            if (hijos.Count == 0)
                return;
            Assert.True(secuencias.ContainsKey(ruta), "El esquema no da hijos a " + ruta);
            var secuencia = secuencias[ruta].Split(' ').ToList();
            int anterior = -1;
            foreach (var hijo in hijos)
            {
                int posicion = secuencia.IndexOf(hijo.LocalName);
                Assert.True(posicion >= 0, ruta + " no lleva " + hijo.LocalName);
                if (posicion < anterior)
                    Assert.Fail(ruta + ": " + hijo.LocalName + " va antes que " + secuencia[anterior]);
                anterior = posicion;
                Revisar(hijo, secuencias, ruta);
            }
        }
    }
}
