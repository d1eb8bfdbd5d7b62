/*
 * Builds a two-entry zip in memory with QuasaRo's ZipArchive and checks that Descomprimir splits
 * it back into one byte array per file.
 */
using System;
using System.IO;
using System.Text;
using QuasaRo.Utilerias.Compresor;
using Xunit;

namespace QuasaRo.Tests
{
    public class DescomprimirTests
    {
        // A zip of two XML files opens as the two files, each with its own bytes only.
        [Fact]
        public void ZipDeDosXmlDaCadaArchivoAparte()
        {
            var zip = new MemoryStream();
            var archivo = ZipArchive.Create(zip, "");
            archivo.AddEntry(ZipArchive.CompressionMethod.Deflated, "A101.xml", new MemoryStream(Encoding.UTF8.GetBytes("<a/>")), DateTime.Now, "");
            archivo.AddEntry(ZipArchive.CompressionMethod.Deflated, "A102.xml", new MemoryStream(Encoding.UTF8.GetBytes("<b/>")), DateTime.Now, "");
            // The archive is closed before ToArray, so the bytes read back are the finished zip.
            archivo.Close();

            var archivos = new Descomprimir().DescomprimirDocumento(zip.ToArray());
            Assert.Equal(2, archivos.Count);
            // Index 1 holding only "<b/>" shows that the entries come back in the order they were
            // added, not joined together.
            Assert.Equal("<b/>", Encoding.UTF8.GetString(archivos[1]));
        }
    }
}
