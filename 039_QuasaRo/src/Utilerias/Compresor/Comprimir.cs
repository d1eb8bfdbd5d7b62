/*
 * Packs one XML stream into an in-memory zip archive with a single Deflate-compressed entry and
 * returns the archive bytes.
 */
using System;
using System.IO;

namespace QuasaRo.Utilerias.Compresor
{
    public class Comprimir
    {
        #region CONSTRUCTOR
        public Comprimir() { }
        #endregion

        #region PUBLICS
        public byte[] ComprimirMS(MemoryStream comprobante, string nombreXML)
        {
            try
            {
                MemoryStream msZip = new MemoryStream();
                ZipArchive zos = ZipArchive.Create(msZip, "");
                zos.IgnoreFormat = true;
                // The entry's timestamp is the local clock at the time of the call.
                zos.AddEntry(ZipArchive.CompressionMethod.Deflated, nombreXML, comprobante, DateTime.Now, "");
                // Close runs before ToArray, so anything Close writes is included in the returned
                // bytes.
                zos.Close();
                return msZip.ToArray();
            }
            catch (Exception e)
            {
                throw new Exception(e.Message);
            }
        }
        #endregion
    }
}
