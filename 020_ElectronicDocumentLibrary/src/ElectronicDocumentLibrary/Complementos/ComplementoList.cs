using System;
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos.Divisas;
using ElectronicDocumentLibrary.Complementos.Donatarias;
using ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario;
using ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible;
using ElectronicDocumentLibrary.Complementos.ImpuestosLocales;
using ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD;
using ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle;
using ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital;

namespace ElectronicDocumentLibrary.Complementos
{
    /// <summary>
    /// Representa una colección de complementos de los documentos electrónicos.
    /// </summary>
    public class ComplementoList : IBase, IRandomData
    {
        /// <summary>
        /// objectList and complementoTypeList stay parallel: every add, insert and delete touches
        /// both at the same index.
        /// </summary>
        private readonly List<ObjectBase> objectList;
        private readonly List<ComplementoType> complementoTypeList;
        private string tagNameField;

        /// <summary>
        /// Obtiene la cantidad de complementos disponibles en la colección.
        /// </summary>
        public int Count { get { return this.objectList.Count; } }
        
        /// <summary>
        /// Obtiene el nombre del espacio de nombres.
        /// </summary>
        public string NameSpace { get; private set; }

        /// <summary>
        /// Obtiene la etiqueta del nombre del complemento.
        /// </summary>
        public string TagName
        {
            get
            {
                // The prefix is prepended, e.g. "cfdi:" + "Complemento" gives "cfdi:Complemento".
                return NameSpace + tagNameField;
            }
        }

        /// <summary>
        /// Limpia la lista de complementos
        /// </summary>
        public void Clear()
        {
            objectList.Clear();
            complementoTypeList.Clear();
        }

        /// <summary>
        /// Obtiene el valor que indica si tiene complementos asignados.
        /// </summary>
        public bool IsAssigned
        {
            // Read from the type list, which always has the same count as objectList.
            get { return this.complementoTypeList.Count > 0; }
        }

        /// <summary>
        /// Asignar el espacio de nombres a los complementos.
        /// </summary>
        /// <param name="nameSpace">Espacio de nombres.</param>
        public void SetNameSpace(string nameSpace)
        {
            NameSpace = nameSpace;
        }

        #region IRandomData Members
        public void FillWithRandomData()
        {
        }
        #endregion

        /// <summary>
        /// Inserta un complemento en la lista de complementos.
        /// </summary>
        /// <param name="complementoType">Tipo de complemento.</param>
        /// <returns>Regresa el índice del complemento.</returns>
        public int Add(ComplementoType complementoType)
        {
            // Duplicates are allowed; the same complement type can be added more than once.
            complementoTypeList.Add(complementoType);
            objectList.Add(CreateComplemetoData(complementoType));

            // Count already includes the new item, so this is its index.
            return Count - 1;
        }

        /// <summary>
        /// Insertar un complemento en una posición definida de la colección de complementos.
        /// </summary>
        /// <param name="index">Posición de inserción.</param>
        /// <param name="complementoType">Tipo de complemento.</param>
        public void Insert(int index, ComplementoType complementoType)
        {
            // An index outside 0..Count lets List.Insert throw before either list is changed.
            complementoTypeList.Insert(index, complementoType);
            objectList.Insert(index, CreateComplemetoData(complementoType));
        }

        /// <summary>
        /// Eliminar un complemento mediante su indice.
        /// </summary>
        /// <param name="index">Indice del complemento a eliminar de la lista.</param>
        public void Delete(int index)
        {
            // An out-of-range index is ignored silently, while Data and Type throw for the same
            // input.
            if(index < 0 || index >= Count)
            {
                return;
            }

            objectList.RemoveAt(index);
            complementoTypeList.RemoveAt(index);
        }

        /// <summary>
        /// Obtener la información de un complemento.
        /// </summary>
        /// <param name="index">Indice del complemento.</param>
        /// <returns>Información del complemento.</returns>
        public ObjectBase Data(int index)
        {
            if(index < 0 || index >= Count)
            {
                throw new Exception("Indice fuera de rango");
            }

            return objectList[index];
        }

        /// <summary>
        /// Obtiene el tipo de complemento contenido en el indice especificado.
        /// </summary>
        /// <param name="index">Indice del complemento.</param>
        /// <returns>Tipo de complemento.</returns>
        public ComplementoType Type(int index)
        {
            if(index < 0 || index >= Count)
            {
                throw new Exception("Indice fuera de rango");
            }
            
            return complementoTypeList[index];
        }

        /// <summary>
        /// Each type gets its own tag name and namespace prefix, e.g. Divisas with "divisas:"; an
        /// unknown type throws.
        /// </summary>
        private static ObjectBase CreateComplemetoData(ComplementoType complementoType)
        {
            switch(complementoType)
            {
                case ComplementoType.Divisas:
                    return ElectronicDocumentLibrary.Complementos.Divisas.Data.NewEntity("Divisas", "divisas:");
                case ComplementoType.Donatarias:
                    return ElectronicDocumentLibrary.Complementos.Donatarias.Data.NewEntity("Donatarias", "donat:");
                case ComplementoType.EstadoDeCuentaBancario:
                    return ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario.Data.NewEntity("EstadoDeCuentaBancario", "ecb:");
                case ComplementoType.EstadoDeCuentaCombustible:
                    return ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible.Data.NewEntity("EstadoDeCuentaCombustible", "ecc:");
                case ComplementoType.ImpuestosLocales:
                    return ElectronicDocumentLibrary.Complementos.ImpuestosLocales.Data.NewEntity("ImpuestosLocales", "implocal:");
                case ComplementoType.PrestadoresDeServiciosDeCFD:
                    return ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD.Data.NewEntity("PrestadoresDeServiciosDeCFD", "psgecfd:");
                case ComplementoType.SectorDeVentasAlDetalle:
                    return ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Data.NewEntity("detallista", "detallista:");
                case ComplementoType.TimbreFiscalDigital:
                    return ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital.Data.NewEntity("TimbreFiscalDigital", "tfd:");
                default:
                    throw new ArgumentOutOfRangeException("complementoType");
            }
        }
        
        #region Constructor
        private ComplementoList()
        {
            // Starting capacity of 5; the lists grow past it as needed.
            this.objectList = new List<ObjectBase>(5);
            this.complementoTypeList = new List<ComplementoType>(5);
        }

        public static ComplementoList NewEntity(string tagName, string nameSpace)
        {
            ComplementoList list = new ComplementoList();
            list.tagNameField = tagName;
            list.SetNameSpace(nameSpace);
            // Leaves a new list empty before it is returned.
            list.Clear();

            return list;
        }
        #endregion
    }
}
