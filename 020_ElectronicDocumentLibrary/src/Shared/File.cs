using System;
using System.IO;
using System.Security.Cryptography;
using System.Windows.Forms;

namespace Shared
{
    /// <summary>
    /// Clase para manejar archivos.
    /// </summary>
    public static class File
    {
        /// <summary>
        /// Abre un archivo.
        /// </summary>
        /// <param name="sFileName">Nombre del archivo a abrir.</param>
        public static void OpenFile(string sFileName)
        {
        }

        /// <summary>
        /// Muestra un cuadro de dialogo para seleccionar el nombre y la ruta de un archivo. 
        /// </summary>
        /// <param name="sTitle">Titulo de la ventana.</param>
        /// <param name="sFilter">Filtro para buscar el archivo.</param>
        /// <param name="sName">Nombre Predeterminado del archivo.</param>
        /// <returns></returns>
        public static string ShowSaveFileDialog(string sTitle, string sFilter, string sName)
        {
            SaveFileDialog saveFileDalog = new SaveFileDialog
            {
                Title = sTitle,
                FileName = sName,
                Filter = sFilter
            };
            // Cancelling returns an empty string, not null.
            return saveFileDalog.ShowDialog() == DialogResult.OK ? saveFileDalog.FileName : string.Empty;
        }

        /// <summary>
        /// Elimina un archivo.
        /// </summary>
        /// <param name="sFileName">Nombre del archivo a eliminar.</param>
        /// <param name="sMessageError">Mensaje de error</param>
        /// <returns>TRUE si se borro el archivo o FALSE si hubo error</returns>
        public static bool DeleteFile(string sFileName, ref string sMessageError)
        {
            // Cleared first so a successful delete leaves no earlier message.
            sMessageError = string.Empty;
            try
            {
                System.IO.File.Delete(sFileName);
                return true;
            }
            catch (IOException IOex)
            {
                sMessageError = IOex.Message;

            }
            catch (UnauthorizedAccessException UAEx)
            {
                sMessageError = UAEx.Message;
            }
            // Only IO and access errors are caught; other exceptions, such as for an invalid path,
            // reach the caller.
            return false;
        }



        /// <summary>
        /// Elimina de forma segura un archivo.
        /// </summary>
        /// <param name="pFileName">Nombre del archivo a eliminar.</param>
        public static bool SecurelyDeleteFile(string pFileName, ref string pMessageError)
        {
            pMessageError = string.Empty;
            try
            {
                // A missing file returns false with an empty message.
                if (System.IO.File.Exists(pFileName))
                {
                    // Clearing attributes such as read-only lets the file be opened for writing
                    // and then deleted.
                    System.IO.File.SetAttributes(pFileName, FileAttributes.Normal);

                    // Rounded up to whole 512-byte blocks, e.g. 1000 bytes gives 2 blocks, so each
                    // pass writes 1024 bytes.
                    double sectors = Math.Ceiling(new FileInfo(pFileName).Length / 512.0d);
                    byte[] dummyBuffer = new byte[512];
                    RNGCryptoServiceProvider randomNumberGenerator = new RNGCryptoServiceProvider();
                    FileStream inputStream = new FileStream(pFileName, FileMode.Open);
                    int index;
                    int i;

                    // Five passes over the same range, each starting again at position 0.
                    for (index = 0; index < 5; index++)
                    {
                        inputStream.Position = 0;

                        for (i = 0; i < sectors; i++)
                        {
                            randomNumberGenerator.GetBytes(dummyBuffer);

                            inputStream.Write(dummyBuffer, 0, dummyBuffer.Length);
                        }
                    }

                    // Truncating to zero means the final file size no longer shows the original
                    // length.
                    inputStream.SetLength(0);
                    inputStream.Close();

                    // Every time field gets the same fixed timestamp, replacing the original
                    // times.
                    var date = new DateTime(2037, 1, 1, 0, 0, 0);
                    System.IO.File.SetCreationTime(pFileName, date);
                    System.IO.File.SetLastAccessTime(pFileName, date);
                    System.IO.File.SetLastWriteTime(pFileName, date);
                    System.IO.File.SetCreationTimeUtc(pFileName, date);
                    System.IO.File.SetLastAccessTimeUtc(pFileName, date);
                    System.IO.File.SetLastWriteTimeUtc(pFileName, date);

                    System.IO.File.Delete(pFileName);
                    return true;
                }
            }
            catch (Exception ex)
            {
                // Any failure returns false with the exception message; the file may already be
                // partly overwritten.
                pMessageError = ex.Message;
            }

            return false;
        }
    }
}
