using System;
using System.IO;

namespace ElectronicDocumentLibrary.Manage
{
    /// <summary>
    /// Representa el nombre de un archivo y la fecha de su última carga.
    /// </summary>
    public class FileProperty
    {
        /// <summary>
        /// Null until FileName is set; every member treats null as no file.
        /// </summary>
        private FileInfo fileinfo;

        /// <summary>
        /// Obtiene o establece el nombre completo del archivo.
        /// </summary>
        public string FileName
        {
            get
            {
                if(fileinfo != null)
                {
                    return fileinfo.FullName;
                }

                return string.Empty;
            }
            // Changing the name clears FileDate, so the next HasChanged reports a change and
            // forces a reload.
            set
            {
                fileinfo = new FileInfo(value);
                FileDate = null;
            }
        }

        /// <summary>
        /// Obtiene o establece la fecha de modificación del archivo al momento de cargarlo.
        /// </summary>
        public DateTime? FileDate { get; set; }

        /// <summary>
        /// Determinar si el archivo ha cambiado desde su última carga.
        /// </summary>
        /// <returns>Si el archivo ha cambiado regresa verdadero; falso en caso contrario.</returns>
        public bool HasChanged()
        {
            if(fileinfo == null)
            {
                return false;
            }

            // Refresh is needed because FileInfo caches existence and write time from its first
            // read.
            fileinfo.Refresh();

            if(fileinfo.Exists)
            {
                // Without a recorded date the file has never been loaded, so any existing file
                // counts as changed.
                if(FileDate.HasValue)
                {
                    return FileDate.Value != fileinfo.LastWriteTime;
                }

                return true;
            }

            // A missing file reports no change, so callers keep whatever was loaded before.
            return false;
        }

        #region Constructor
        private FileProperty()
        {
            FileDate = null;
            fileinfo = null;
        }

        /// <summary>
        /// Crea una nueva instancia de la clase <see cref="FileProperty"/>.
        /// </summary>
        /// <returns>Una nueva instancia de la clase <see cref="FileProperty"/>.</returns>
        public static FileProperty NewEntity()
        {
            return new FileProperty();
        }
        #endregion
    }
}
