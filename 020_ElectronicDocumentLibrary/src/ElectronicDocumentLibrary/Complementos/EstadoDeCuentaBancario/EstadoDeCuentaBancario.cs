/*
 * Sends saving, loading and fingerprinting of a bank statement complement to the helper for its
 * version. Save and Load first resolve the version through the inherited SaveVersion and
 * LoadVersion, and return false when those report failure. Only version 10 is handled; any other
 * resolved version throws ArgumentOutOfRangeException. Each helper is created on first use and
 * kept in a field, so one instance reuses its Save10, Load10 and FingerPrint10 across calls.
 */
#region using directives

using System;
using System.Xml;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Utils;

#endregion

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario
{
    internal class EstadoDeCuentaBancario : Base
    {
        #region Fields

        private FingerPrint10 fingerPrint10;
        private Save10 save10;
        private Load10 load10;

        #endregion

        #region Constructors

        /// <summary>
        /// The constructor is private, so instances come only from NewEntity.
        /// </summary>
        private EstadoDeCuentaBancario()
        { }

        #endregion Constructors

        #region Methods

        public bool Save(XmlNode complemento, Data data, bool headerNameSpace, ref string errorText)
        {
            int version = 0;
            // Save reads the version from the data's Version value, while Load reads it from the
            // XML node.
            if(!SaveVersion(ComplementoType.EstadoDeCuentaBancario, data.Version.Value, ref version, ref errorText))
                return false;

            switch(version)
            {
                case 10:
                    if(save10 == null)
                        save10 = Save10.NewEntity();
                    save10.Save(complemento, data, headerNameSpace);
                    break;
                default:
                    throw new ArgumentOutOfRangeException();
            }
            return true;
        }

        public bool Load(XmlNode complemento, Data data, ref string errorText)
        {
            int version = 0;
            if(!LoadVersion(ComplementoType.EstadoDeCuentaBancario, complemento, ref version, ref errorText))
                return false;

            switch(version)
            {
                case 10:
                    if(load10 == null)
                        load10 = Load10.NewEntity();
                    // Loads through an XPath navigator over the node and returns Load10.Load's
                    // bool result unchanged.
                    return load10.Load(complemento.CreateNavigator(), data);
                default:
                    throw new ArgumentOutOfRangeException();
            }
        }

        public string FingerPrint(Data data)
        {
            // FingerPrint does no version check of its own. An unknown version falls through to an
            // empty string instead of throwing.
            int integerForm = data.Version.Value.GetVersion();
            switch(integerForm)
            {
                case 10:
                    if(fingerPrint10 == null)
                        fingerPrint10 = FingerPrint10.NewEntity();
                    return fingerPrint10.Get(data);
            }

            return string.Empty;
        }
        #endregion Methods

        #region Methods

        public static EstadoDeCuentaBancario NewEntity()
        {
            return new EstadoDeCuentaBancario();
        }

        #endregion Methods

    }
}
