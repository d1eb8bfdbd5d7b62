/*
 * Unpacks a ZIP archive held in a byte array, entirely in memory. Both Descomprimir methods open
 * the archive read-only, read its central directory, and extract each entry into a fresh memory
 * stream in directory order. UnZip returns each entry's name, lowercased extension and bytes as a
 * FileModel, while DescomprimirDocumento returns only the bytes.
 */
using System;
using System.Collections.Generic;
using System.IO;
using FenlaTix.Utilerias.Compresor.Librerias;

namespace FenlaTix.Utilerias.Compresor
{
    /// <summary>
    /// Holds one extracted file. The parameterless constructor lets UnZip fill it with an object
    /// initializer.
    /// </summary>
    public class FileModel
    {
        public byte[] FileBytes { get; set; }
        public string FileName { get; set; }
        public string Extension { get; set; }

        public FileModel()
        {
        }

        public FileModel(byte[] fileBytes, string fileName, string extension) : this()
        {
            this.FileBytes = fileBytes;
            this.FileName = fileName;
            this.Extension = extension;
        }
    }

    public class Descomprimir
    {
        public List<FileModel> UnZip(byte[] documento)
        {
            try
            {
                var ListArchivo = new List<FileModel>();
                Stream inStream = new MemoryStream(documento);
                var zipStorer = ZipStorer.Open(inStream, FileAccess.Read);
                zipStorer.EncodeUTF8 = true;
                var zipFileEntries = zipStorer.ReadCentralDir();
                foreach (ZipStorer.ZipFileEntry item in zipFileEntries)
                {
                    var result = new MemoryStream();
                    bool extracted = zipStorer.ExtractFile(item, result);
                    // An entry that ExtractFile reports as not extracted is left out, so the list
                    // can be shorter than the directory.
                    if (extracted)
                    {
                        // The extension comes from the entry's name in the archive and is
                        // lowercased, so "docs/Factura.XML" gives ".xml" and a name with no dot
                        // gives an empty string.
                        var fileModel = new FileModel
                        {
                            FileName = item.FilenameInZip,
                            Extension = Path.GetExtension(item.FilenameInZip)?.ToLower(),
                            FileBytes = result.ToArray()
                        };
                        ListArchivo.Add(fileModel);
                    }
                }
                zipStorer.Close();
                return ListArchivo;
            }
            catch (Exception ex)
            {

                // Callers receive a base Exception with the original message only; the original
                // type, stack trace and inner exception are not kept.
                throw new Exception(ex.Message);
            }
        }

        public IList<byte[]> DescomprimirDocumento(byte[] documento)
        {
            try
            {
                var ListArchivo = new List<byte[]>();
                Stream inStream = new MemoryStream(documento);
                var zipStorer = ZipStorer.Open(inStream, FileAccess.Read);
                zipStorer.EncodeUTF8 = true;
                var zipFileEntries = zipStorer.ReadCentralDir();
                foreach (ZipStorer.ZipFileEntry item in zipFileEntries)
                {
                    var result = new MemoryStream();
                    bool extracted = zipStorer.ExtractFile(item, result);
                    // Entry names are dropped here, and each item's list position follows the
                    // central directory order.
                    if (extracted) ListArchivo.Add(result.ToArray());
                }
                zipStorer.Close();
                return ListArchivo;
            }
            catch (Exception ex)
            {

                throw new Exception(ex.Message);
            }
        }
    }
}
