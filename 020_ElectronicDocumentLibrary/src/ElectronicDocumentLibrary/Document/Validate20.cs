/*
 * Configures Validate10's rules for version 2: a DateStarted of 1 January 2007 and a serie of 1 to
 * 10 characters, each an uppercase A–Z, Ñ or comma.
 */
using System.Text.RegularExpressions;

namespace ElectronicDocumentLibrary.Document
{
    internal class Validate20 : Validate10
    {
        protected Validate20()
        {
        }

        public new static Validate20 NewEntity()
        {
            var internalData = new Validate20
                                   {
                                       DateStarted = new System.DateTime(2007, 1, 1),
                                       SeriePattern = new Regex("^[A-Z,Ñ]{1,10}$"),
                                   };

            return internalData;
        }
    }
}
