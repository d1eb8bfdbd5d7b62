using System;
using System.Xml;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Representa un documento del sector de ventas al detalle. Contiene los métodos
    /// necesarios para leer, grabar, calcular la cadena original y validar el complemento.
    /// </summary>
    internal class SectorDeVentasAlDetalle : Base
    {
        private FingerPrint10 fingerPrint10;
        private Save10 save10;
        private Load10 load10;

        /// <summary>
        /// Obtiene la cadena original del documento de sector de ventas al detalle.
        /// </summary>
        /// <param name="complemento">Complemento a insertar.</param>
        /// <param name="data">Información del documento.</param>
        /// <param name="headerNameSpace">Insertar el espacio de nombres, dependiendo de quien llama.</param>
        /// <param name="errorText">Texto de error de la función.</param>
        /// <returns>Si la obtención de la cadena crifográfica fue excitosa regresa verdadero; falso en caso contrario.</returns>
        public bool Save(XmlNode complemento, Data data, bool headerNameSpace, ref string errorText)
        {
            int version = 0;

            // SaveVersion turns the data's content version into the number checked below.
            if(!SaveVersion(ComplementoType.SectorDeVentasAlDetalle, data.ContentVersion.Value, ref version, ref errorText))
            {
                return false;
            }

            switch(version)
            {
                // 131 stands for version 1.3.1, the only one ValidateVersion lets through.
                case 131: //1.3.1
                    {
                        if(save10 == null)
                        {
                            save10 = Save10.NewEntity();
                        }

                        // The save object is created on first use and reused afterwards.
                        save10.Save(complemento, data, headerNameSpace);
                    }
                    break;
                default:
                    throw new ArgumentOutOfRangeException();
            }

            return true;
        }

        /// <summary>
        /// Leer la información de un complemento hacia la estructura de datos.
        /// </summary>
        /// <param name="complemento">Complemento con los datos.</param>
        /// <param name="data">Información del documento.</param>
        /// <param name="errorText">Texto de error de la función.</param>
        /// <returns>Si la lectura del complemento fue excitosa regresa verdadero; falso en caso contrario.</returns>
        public bool Load(XmlNode complemento, Data data, ref string errorText)
        {
            int version = 0;

            if(!LoadVersion(ComplementoType.SectorDeVentasAlDetalle, complemento, ref version, ref errorText))
            {
                return false;
            }

            switch(version)
            {
                case 131: //1.3.1
                    if(load10 == null)
                    {
                        load10 = Load10.NewEntity();
                    }

                    // Returns the result of reading the complement directly.
                    return load10.Load(complemento.CreateNavigator(), data);
            }

            throw new ArgumentOutOfRangeException();
        }
        
        /// <summary>
        /// Obtener la cadena con el detalle de un documento fiscal.
        /// </summary>
        /// <param name="data">Información del documento.</param>
        /// <returns>Cadena con los datos de ventas al detalle.</returns>
        public string FingerPrint(Data data)
        {
            // Any version other than 10 yields an empty string rather than an error.
            int version = Internal.GetVersion(data.ContentVersion.Value);

            if(version == 10)
            {
                if(fingerPrint10 == null)
                {
                    fingerPrint10 = FingerPrint10.NewEntity();    
                }
            
                return fingerPrint10.Get(data);    
            }

            return string.Empty;
        }

        /// <summary>
        /// Save takes the content version 1.3.1, the one LoadVersion reads.
        /// </summary>
        protected override bool ValidateVersion(string versionText)
        {
            return Internal.GetVersion(versionText) == 131;
        }

        /// <summary>
        /// The detallista element carries its version in contentVersion (1.3.1, as Save writes it), not in version.
        /// </summary>
        protected override bool LoadVersion(ComplementoType complementoType, XmlNode complemento, ref int version, ref string errorText)
        {
            version = LoadBase.GetVersionAttribute(complemento, "contentVersion");

            if(version == 131)
            {
                errorText = string.Empty;
                return true;
            }

            return base.LoadVersion(complementoType, complemento, ref version, ref errorText);
        }

        #region Constructor
        private SectorDeVentasAlDetalle() { }

        /// <summary>
        /// Crea una nueva instancia de la clase <see cref="SectorDeVentasAlDetalle"/>.
        /// </summary>
        /// <returns>Una nueva instancia de la clase <see cref="SectorDeVentasAlDetalle"/>.</returns>
        public static SectorDeVentasAlDetalle NewEntity()
        {
            return new SectorDeVentasAlDetalle() { };
        }
        #endregion
    }
}
