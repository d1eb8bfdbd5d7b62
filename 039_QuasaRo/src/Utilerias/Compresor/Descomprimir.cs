/*
 * Opens a zip archive held in a byte array and returns the extracted content of each of its
 * entries as a separate byte array, in the order Entries() yields them.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.IO;

namespace QuasaRo.Utilerias.Compresor
{
    [SuppressMessage("Microsoft.Usage", "CA1806"), SuppressMessage("Microsoft.Design", "CA1062")]
    public class Descomprimir
    {
        #region PUBLICS

        /// <summary>
        /// An entry whose Extract call returns false is skipped, so the list can be shorter than
        /// the entry count and its indices need not match entry positions. Failures are rethrown as
        /// a plain Exception carrying only the message.
        /// </summary>
        public IList<Byte[]> DescomprimirDocumento(Byte[] documento)
        {
            try
            {
                var listaRegistros = new List<byte[]>();

                var archivoZip = new MemoryStream(documento);
                var docDescomp = new MemoryStream();
                var zipFile = ZipArchive.Open(archivoZip, FileAccess.Read);
                zipFile.IgnoreFormat = true;

                foreach (ZipArchive.ZipEntry zipEntry in zipFile.Entries())
                {
                    // A fresh stream for each entry keeps each entry's bytes separate; reusing one
                    // stream would join entries together.
                    docDescomp = new MemoryStream();
                    if (zipFile.Extract(zipEntry, docDescomp))
                        listaRegistros.Add(docDescomp.ToArray());
                }
                zipFile.Close();
                return listaRegistros;
            }
            catch (Exception exception)
            {
                throw new Exception(exception.Message);
            }
        }

        #endregion

    }
}
