/*
 * Builds ZIP archives in memory with Deflate and UTF-8 entry names. AgregarArchivo calls add
 * entries to one archive held in the zip and fileZip fields, which CloseZip then finishes and
 * returns. ComprimirMs and ComprimirBytes build a separate single-entry archive on each call and
 * leave those fields alone.
 */
using System;
using System.IO;
using FenlaTix.Utilerias.Compresor.Librerias;

namespace FenlaTix.Utilerias.Compresor
{
    public class Comprimir
    {
        ZipStorer zip;
        MemoryStream fileZip;
        public void AgregarArchivo(byte[] fileBytes, string fileName)
        {
            var stream = new MemoryStream(fileBytes);
            stream.Seek(0, SeekOrigin.Begin);
            this.AgregarArchivo(stream, fileName);
        }

        public void AgregarArchivo(MemoryStream fileMemoryStream, string fileName)
        {
            // The archive is created when the first file is added, so every later call appends to
            // that same archive.
            if (this.fileZip == null || this.zip == null)
            {
                this.fileZip = new MemoryStream();
                this.zip = ZipStorer.Create(this.fileZip, String.Empty);
                this.zip.EncodeUTF8 = true;
            }
            this.zip.AddStream(ZipStorer.Compression.Deflate, fileName, fileMemoryStream, DateTime.Now, "www.compresor.example");
        }

        public byte[] CloseZip()
        {
            if (this.fileZip == null || this.zip == null)
            {
                // Returns null, not an empty archive, when no file has been added.
                return null;
            }
            // Close runs before ToArray so that the archive's central directory is included in the
            // returned bytes.
            this.zip.Close();
            return fileZip.ToArray();
        }
        public byte[] ComprimirMs(MemoryStream fileMemoryStream, string nombreXml)
        {
            var OutStream = new MemoryStream();
            var zipStorer = ZipStorer.Create(OutStream, String.Empty);
            zipStorer.EncodeUTF8 = true;
            zipStorer.AddStream(ZipStorer.Compression.Deflate, nombreXml, fileMemoryStream, DateTime.Now, "www.compresor.example");
            zipStorer.Close();
            return OutStream.ToArray();
        }

        public byte[] ComprimirBytes(byte[] fileBytes, string name)
        {
            var stream = new MemoryStream(fileBytes);
            stream.Seek(0, SeekOrigin.Begin);
            return this.ComprimirMs(stream, name);
        }

    }
}
