/*
 * Converts between Base64 text and bytes held in files or streams using System.Convert; invalid
 * Base64 makes FromBase64String throw FormatException.
 */
using System.IO;

namespace ElectronicDocumentLibrary.Utils
{
    internal class Base64
    {
        public static string ConvertToBase64(string fileName)
        {
            var bytes = File.ReadAllBytes(fileName);
            return System.Convert.ToBase64String(bytes);
        }

        public static string ConvertToBase64(MemoryStream stream)
        {
            return System.Convert.ToBase64String(stream.ToArray());
        }

        /// <summary>
        /// Writes at the stream's current position and leaves the position after the written bytes,
        /// so a caller must rewind before reading, as ElectronicCertificate.NewEntity(string) does.
        /// </summary>
        public static void ConvertFromBase64(string base64, ref Stream stream)
        {
            var bytes = System.Convert.FromBase64String(base64);
            stream.Write(bytes, 0, bytes.GetLength(0));
        }

        public static void ConvertFromBase64(string base64, string fileName)
        {
            var bytes = System.Convert.FromBase64String(base64);
            File.WriteAllBytes(fileName, bytes);
        }
    }
}
