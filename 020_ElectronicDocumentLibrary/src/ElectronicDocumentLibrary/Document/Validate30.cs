/*
 * Configures the version 3 rules on top of Validate20: a DateStarted of 1 January 2011 and a serie
 * of 1 to 25 characters from the same set.
 */
using System.Text.RegularExpressions;

namespace ElectronicDocumentLibrary.Document
{
    internal class Validate30 : Validate20
    {
        private Validate30()
        {
        }

        public new static Validate30 NewEntity()
        {
            var internalData = new Validate30
                                   {
                                       DateStarted = new System.DateTime(2011, 1, 1),
                                       SeriePattern = new Regex("^[A-Z,Ñ]{1,25}$"),
                                   };

            return internalData;
        }
    }
}
