/*
 * Sends saving, loading and fingerprinting of the digital tax stamp complement to the helper for
 * its version. Each helper is created on first use and kept in a field for later calls. Save and
 * Load resolve the version through the inherited SaveVersion and LoadVersion and return false when
 * those fail. Only version 10 has a helper, and the three methods treat other versions
 * differently.
 */
#region using directives

using System;
using System.Xml;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Utils;

#endregion

namespace ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital
{
    public class TimbreFiscalDigital : Base
    {
        #region Fields

        private FingerPrint10 fingerPrint10;
        private Load10 load10;
        private Save10 save10;

        #endregion

        #region Constructors

        private TimbreFiscalDigital()
        { }

        #endregion Constructors

        #region Methods

        public bool Save(XmlNode complemento, Data data, bool headerNameSpace, ref string errorText)
        {
            int version = 0;
            if(!SaveVersion(ComplementoType.TimbreFiscalDigital, data.Version.Value, ref version, ref errorText))
                return false;

            // There is no default branch. A version other than 10 that SaveVersion accepts leaves
            // the node untouched and still returns true.
            switch(version)
            {
                case 10:
                    if(save10 == null)
                        save10 = Save10.NewEntity();
                    save10.Save(complemento, data, headerNameSpace);
                    break;
            }
            return true;
        }

        public bool Load(XmlNode complemento, Data data, ref string errorText)
        {
            int version = 0;
            if(!LoadVersion(ComplementoType.TimbreFiscalDigital, complemento, ref version, ref errorText))
                return false;

            switch(version)
            {
                case 10:
                    if(load10 == null)
                        load10 = Load10.NewEntity();
                    // Loads through LoadInfo on an XPath navigator over the node. Any other
                    // version throws ArgumentOutOfRangeException.
                    return load10.LoadInfo(complemento.CreateNavigator(), data);
                default:
                    throw new ArgumentOutOfRangeException();
            }
        }

        public string FingerPrint(Data data)
        {
            // The version is read from the data with GetVersion. An unknown version gives an empty
            // string.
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

        public static TimbreFiscalDigital NewEntity()
        {
            // The constructor is private, so this factory is the only way to get an instance.
            TimbreFiscalDigital newEntity = new TimbreFiscalDigital();
            return newEntity;
        }

        #endregion Methods
    }
}
