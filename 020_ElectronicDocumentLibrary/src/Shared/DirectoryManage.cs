using System;
using System.IO;
using System.Windows.Forms;

namespace Shared
{
    /// <summary>
    /// Clase para manejar directorios.
    /// </summary>
    public static class DirectoryManage
    {

        /// <summary>
        ///  Muestra un cuadro de diálogo que permite al usuario seleccionar una ubicación.
        /// </summary>
        /// <param name="directory">Ubicación a buscar.</param>
        /// <param name="description">Descripción del cuadro de diálogo.</param>
        /// <returns></returns>
        public static bool Browse(ref string directory, string description)
        {
            // A null directory throws here.
            directory = directory.Trim();

            // If the starting folder does not exist, the dialog opens in the Personal folder.
            FolderBrowserDialog folderBrowserDialog = new FolderBrowserDialog
            {
                Description = description,
                SelectedPath = Directory.Exists(directory) ? directory : Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            };
            // Cancel sets directory to an empty string, and the method returns false.
            directory = folderBrowserDialog.ShowDialog() == DialogResult.OK ? folderBrowserDialog.SelectedPath : string.Empty;

            return string.IsNullOrEmpty(directory) == false;
        }

        /// <summary>
        ///  Muestra un cuadro de diálogo que permite al usuario seleccionar una ubicación.
        /// </summary>
        /// <param name="directory">Ubicación a buscar.</param>
        /// <returns></returns>
        public static bool Browse(ref string directory)
        {
            return Browse(ref directory, "Seleccione el Directorio");
        }
        
        /// <summary>
        /// Elimina una ubicación.
        /// </summary>
        /// <param name="directory">Ubicación a elimina.</param>
        public static void Delete(string directory)
        {
            #region Eliminar Archivos
            // Files go first, then subfolders recursively, and the folder itself last.
            string[] files = Directory.GetFiles(directory);

            foreach (string item in files)
            {
                System.IO.File.Delete(item);
            }
            #endregion

            #region Eliminar Directorios.
            files = Directory.GetDirectories(directory);
            foreach (string item in files)
            {
                Delete(item);
            }
            #endregion

            // The recursive flag also removes anything that is still left.
            Directory.Delete(directory, true);
        }
    }
}
