/*
 * Loads pipe-separated files of authorized folios and answers whether a series, issuer RFC,
 * approval year and approval number cover a given folio. LoadFile fills folioList from the file
 * named by FileProperty and merges contiguous ranges that share a key. It also stamps FileDate, so
 * Prepare reloads only after the file's write time changes. Find passes version 30 at once;
 * otherwise it asks OnValidating subscribers when no file name is set, or builds keys and calls
 * the private Find, which runs Prepare before the range test. Extract parses the same layout into
 * a caller's list without touching folioList.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace ElectronicDocumentLibrary.Manage
{
    /// <summary>
    /// Representa la lista de folios autorizados por el SAT.
    /// </summary>
    public class FolioAutorizadoList : ListBase
    {
        /// <summary>
        /// Column indices within each '|'-separated data line; Extract uses the same positions as
        /// literal numbers.
        /// </summary>
        private const int RFCPosition = 0;
        private const int NumeroAprobacionPosition = 1;
        private const int AnioAprobacionPosition = 2;
        private const int SeriePosition = 3;
        private const int FolioIncialPosition = 4;
        private const int FolioFinalPosition = 5;
        
        /// <summary>
        /// Keyed by series + RFC + approval year + approval number, the same order Find uses to
        /// build its keys; each value holds one inclusive folio range.
        /// </summary>
        private readonly SortedDictionary<string, Folio> folioList;
        /// <summary>
        /// Backing delegate for OnValidating; while it is null, Find fails whenever no file name is
        /// set.
        /// </summary>
        private ValidatingFolioEventHandler fh;

        /// <summary>
        /// Agrega un evento al evento <c>OnValidating</c>.
        /// </summary>
        public event ValidatingFolioEventHandler OnValidating
        {
            add { fh = (ValidatingFolioEventHandler)Delegate.Combine(fh, value); }
            remove { fh = (ValidatingFolioEventHandler)Delegate.Remove(fh, value); }
        }

        /// <summary>
        /// Extraer la información de un archivo de folios autorizados por el SAT.
        /// </summary>
        /// <param name="fileName">Nombre del archivo.</param>
        /// <param name="list">Lista donde se extraerán los datos</param>
        /// <param name="errorText">Texto de error de la funcion.</param>
        /// <returns>Si la extracción de datos fue correcta regresa verdadero; falso en caso contrario.</returns>
        public static bool Extract(string fileName, ref List<FolioDescription> list, ref string errorText)
        {
            errorText = string.Empty;

            StreamReader sr = new StreamReader(fileName, Encoding.Default);
            try
            {
                // The first line is a header and is never parsed.
                sr.ReadLine();

                string s = sr.ReadLine();
                int line = 1;

                while (s != null)
                {
                    line++;

                    string[] columns = s.Split('|');

                    int year;
                    if (!int.TryParse(columns[2], out year))
                    {
                        // Clears the entire caller list, including entries it held before the
                        // call, so a failed extract leaves no partial result.
                        list.Clear();
                        errorText = "Se genero un error al leer el archivo de folios autorizados.\n\nLinea: " + line.ToString();
                        return false;
                    }

                    int approvalNumber;
                    if (!int.TryParse(columns[1], out approvalNumber))
                    {
                        list.Clear();
                        errorText = "Se genero un error al leer el archivo de folios autorizados.\n\nLinea: " + line.ToString();
                        return false;
                    }

                    int firstNumber;
                    if (!int.TryParse(columns[4], out firstNumber))
                    {
                        list.Clear();
                        errorText = "Se genero un error al leer el archivo de folios autorizados.\n\nLinea: " + line.ToString();
                        return false;
                    }

                    int lastNumber;
                    if (!int.TryParse(columns[5], out lastNumber))
                    {
                        list.Clear();
                        errorText = "Se genero un error al leer el archivo de folios autorizados.\n\nLinea: " + line.ToString();
                        return false;
                    }

                    list.Add(FolioDescription.NewEntity(columns[0], approvalNumber, year, columns[3], firstNumber, lastNumber));
                    s = sr.ReadLine();
                }

                return true;
            }
            finally
            {
                sr.Dispose();
            }
        }

        /// <summary>
        /// Determinar si los parámetros introducidos estan autorizados por el SAT.
        /// </summary>
        /// <param name="version">Versión del documento de referencia.</param>
        /// <param name="year">Año de autorización de la serie.</param>
        /// <param name="rfc">RFC del emisor.</param>
        /// <param name="serie">Serie del documento.</param>
        /// <param name="folio">Folio del documento.</param>
        /// <param name="numeroAprobacion">Número de aprobación de la serie.</param>
        /// <param name="errorText">Texto de error de la función.</param>
        /// <returns>Si los parámetros pueden ser utilizados regresa verdadero; falso en caso contrario.</returns>
        public bool Find(int version, int year, string rfc, string serie, int folio, int numeroAprobacion, ref string errorText)
        {
            errorText = string.Empty;
            
            // Version 30 documents pass before any file or handler is consulted.
            if (version == 30)
            {
                return true;
            }
            
            // With no file name, validation goes to OnValidating subscribers; with none
            // subscribed, the call returns false while errorText is still empty.
            if (Shared.StringManage.IsEmpty(FileProperty.FileName))
            {
                if (fh == null)
                {
                    return false;
                }
                
                ValidatingFolioEventArgs e = ValidatingFolioEventArgs.NewEntity();
                e.Folio = folio;
                e.NumeroAprobacion = numeroAprobacion;
                e.RFC = rfc;
                e.Serie = serie;
                e.Version = version;
                e.Year = year;
                fh(this, e);

                // A handler that leaves IsValid false falls through to the standard error message
                // below.
                if (e.IsValid)
                {
                    return true;
                }
            }
            else
            {
                switch (version)
                {
                    case 10:
                        {
                            // Version 10 ignores the year argument and accepts the folio under
                            // either the 2005 or the 2006 approval year; for example, serie "A",
                            // RFC "R" and approval 12 try "AR200512" and then "AR200612".
                            if (Find(serie + rfc + "2005" + numeroAprobacion.ToString(), folio) ||
                                Find(serie + rfc + "2006" + numeroAprobacion.ToString(), folio))
                            {
                                return true;
                            }
                        }
                        break;
                    case 20:
                        {
                            // Version 20 uses the caller's year; with the values above and year
                            // 2008 the key is "AR200812".
                            if (Find(serie + rfc + year.ToString() + numeroAprobacion.ToString(), folio))
                            {
                                return true;
                            }
                        }
                        break;
                    case 30:
                        return true;
                    default:
                        break;
                }    
            }
            
            errorText = "El folio del documento no ha sido autorizado por el SAT\n\n" +
                        "RFC del emisor : " + rfc + "\nSerie : " + serie + "\nFolio : " + folio.ToString() +
                        "\nNo de aprobación : " + numeroAprobacion.ToString();

            // Only version 20 reports the year, since version 10 does not use it to search.
            if (version == 20)
            {
                errorText += "\nAño de aprobación : " + year.ToString();
            }

            return false;
        }

        /// <summary>
        /// Preparar la lista para ser accesada.
        /// </summary>
        public void Prepare()
        {
            // Reloads only when the file exists and its last write time differs from FileDate, or
            // when no FileDate is set; if the file has been deleted, the previously loaded folios
            // stay in use.
            if (FileProperty.HasChanged())
            {
                LoadFile();
            }
        }

        /// <summary>
        /// Limpia la lista.
        /// </summary>
        public override void Clear()
        {
            folioList.Clear();
        }

        /// <summary>
        /// Carga un archivo de folios autorizados por el SAT.
        /// </summary>
        /// <returns>Si la carga del archivo fué excitosa regresa verdadero; falso en caso contrario.</returns>
        protected override bool LoadFile()
        {
            // Starting from an empty dictionary means a reload replaces every earlier range
            // instead of merging with it.
            Clear();

            // A missing file throws here, unlike Extract, which lets the reader constructor fail.
            if (!File.Exists(FileProperty.FileName))
            {
                throw new Exception("No existe el archivo :\n\n" + FileProperty.FileName);
            }

            StreamReader sr = new StreamReader(FileProperty.FileName, Encoding.Default);
            try
            {
                sr.ReadLine();

                string s = sr.ReadLine();

                while (s != null)
                {
                    try
                    {
                        string[] columns = s.Split('|');

                        try
                        {
                            // A key that already exists makes Add throw, which sends the line to
                            // the merge path below.
                            folioList.Add(columns[SeriePosition] + columns[RFCPosition] + columns[AnioAprobacionPosition] + columns[NumeroAprobacionPosition],
                                             Folio.NewEntity(columns[FolioIncialPosition], columns[FolioFinalPosition]));
                        }
                        catch (Exception)
                        {
                            Folio f;
                            folioList.TryGetValue(columns[SeriePosition] + columns[RFCPosition] + columns[AnioAprobacionPosition] + columns[NumeroAprobacionPosition], out f);
                            if (f.Final + 1 == int.Parse(columns[FolioIncialPosition]))
                            {
                                f.Final = int.Parse(columns[FolioFinalPosition]);
                            }
                            else
                            {
                                throw new Exception("El archivo de folios no es válido.\n\nLínea : " + folioList.Count.ToString());
                            }
                            
                        }    
                    }
                    finally
                    {
                        // Reading the next line in finally keeps the loop advancing after the
                        // merge path; an exception thrown inside still ends the load.
                        s = sr.ReadLine();
                    }
                }

                // Recording the write time lets Prepare skip reloading until the file changes
                // again.
                FileProperty.FileDate = File.GetLastWriteTime(FileProperty.FileName);

                return true;
            }
            finally
            {
                sr.Dispose();
            }
        }

        private bool Find(string key, int folioNumber)
        {
            // Each lookup first reloads the list if the file changed since the last load, so
            // callers need not call Prepare themselves.
            Prepare();

            Folio f;
            if (!folioList.TryGetValue(key, out f))
            {
                return false;
            }

            // Both ends are inclusive: with a range of 1–100, folios 1 and 100 pass, while 0 and
            // 101 fail.
            return (f.Inicial <= folioNumber) && !(f.Final < folioNumber);
        }
        
        #region Constructor
        private FolioAutorizadoList()
        {    
            folioList = new SortedDictionary<string, Folio>();
        }

        /// <summary>
        /// Crea una nueva instancia de la clase <see cref="FolioAutorizadoList"/>.
        /// </summary>
        /// <returns>Una nueva instancia de la clase <see cref="FolioAutorizadoList"/>.</returns>
        public static FolioAutorizadoList NewEntity()
        {
            return new FolioAutorizadoList() { };
        }
        #endregion
    }
}
