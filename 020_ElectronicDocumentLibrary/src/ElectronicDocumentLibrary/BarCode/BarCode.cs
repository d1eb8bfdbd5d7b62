/*
 * Checks two RFCs and a UUID with Utils.Internal, then passes them to the native BarCodeImport
 * layer as one query string. BarCodeImport also reports the library version and takes the image
 * size and format. Invalid input throws before BarCodeImport.GenerateFile is called.
 */
using System;
using System.Globalization;
using System.Xml.Serialization;

namespace ElectronicDocumentLibrary.BarCode
{
    public static class BarCode
    {
        public static string LibraryVersion()
        {
            return BarCodeImport.LibraryVersion();
        }

        public static void SetConfiguration(int size, ImageFormat imageFormat)
        {
            BarCodeImport.SetConfiguration(size, (int)imageFormat);
        }

        public static void GenerateFile(string rfcEmisor, string rfcReceptor, double total, string uuid, string fileName)
        {
            if (!Utils.Internal.IsRFCValid(rfcEmisor))
                throw new Exception("El RFC del emisor no es válido.");

            if (!Utils.Internal.IsRFCValid(rfcReceptor))
                throw new Exception("El RFC del receptor no es válido.");

            if (!Utils.Internal.IsUUIDValid(uuid))
                throw new Exception("El UUID no es válido.");

            // The invariant culture forces a dot separator and exactly six decimals on any machine
            // locale, e.g. 1234.5 becomes "1234.500000".
            string totalParam = string.Format(CultureInfo.InvariantCulture, "{0:0.000000}", total);
            string chain = "?re=" + rfcEmisor + "&rr=" + rfcReceptor + "&tt=" + totalParam + "&id=" + uuid;

            BarCodeImport.GenerateFile(chain, fileName);
        }
    }
}
