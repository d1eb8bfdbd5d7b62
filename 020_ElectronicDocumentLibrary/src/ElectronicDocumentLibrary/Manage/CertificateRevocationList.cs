/*
 * Reads a pipe-separated certificate revocation file and decides whether a certificate may be used
 * at a given date. Extract turns every data row into a CertificateDescription. LoadFile keeps only
 * rows whose status is not A, storing each validity interval keyed by serial number. IsValid
 * reloads through Prepare when the file has changed, treats unlisted numbers as valid, and treats
 * listed ones as valid only inside their interval. With no file configured, it defers to the
 * OnValidating event, whose arguments default to valid.
 */
using System;
using System.Collections.Generic;
using System.IO;
using StringManage = Shared.StringManage;
using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.Manage
{
    //CertificateInformation
    internal class CertificateInformation
    {
        /// <summary>
        /// Initial and Final bound the interval that IsValid checks; both ends count as inside.
        /// </summary>
        public DateTime Initial { get; private set; }
        public DateTime Final { get; private set; }

        private CertificateInformation()
        {
        }

        public static CertificateInformation NewEntity(string initial, string final)
        {
            // Both strings are converted with Internal.StringToDateTime here, so the dictionary
            // holds ready-made DateTime values.
            var instance = new CertificateInformation()
                               {
                                   Initial = Internal.StringToDateTime(initial),
                                   Final = Internal.StringToDateTime(final)
                               };
            return instance;
        }
    }//CertificateInformation

    //CertificateDescription
    ///<summary>
    /// Description to a specified certificate number.
    /// </summary>
    public class CertificateDescription
    {
        /// <summary>
        /// The certificate serial number.
        /// </summary>
        public string NumeroSerie { get; private set; }

        /// <summary>
        /// The initial date of validity.
        /// </summary>
        public DateTime FechaInicial { get; private set; }

        /// <summary>
        /// The final date of validity.
        /// </summary>
        public DateTime FechaFinal { get; private set; }

        /// <summary>
        /// This RFC of the person or business to whom the certificate was given.
        /// </summary>
        public string RFC { get; private set; }

        /// <summary>
        /// Certificate current state: A = Active. R = Revocado.
        /// </summary>
        public string Status { get; private set; }

        private CertificateDescription()
        {
        }

        /// <summary>
        /// Holds one row as returned by Extract, including rows whose status is A.
        /// </summary>
        public static CertificateDescription NewEntity(string numeroSerie, DateTime fechaInicial, DateTime fechaFinal,
                                                       string rfc, string status)
        {
            var localInstance = new CertificateDescription
                                    {
                                        NumeroSerie = numeroSerie,
                                        FechaFinal = fechaFinal,
                                        FechaInicial = fechaInicial,
                                        RFC = rfc,
                                        Status = status
                                    };
            return localInstance;
        }
    }

    //ValidatingCertificateWithCRLEventArgs
    public class ValidatingCertificateWithCRLEventArgs
    {
        public string CertificateNumber { get; private set; }
        public DateTime DocumentDate { get; private set; }
        public bool IsValid { get; set; }

        private ValidatingCertificateWithCRLEventArgs()
        {
            // The arguments start as valid, so a handler that leaves IsValid untouched approves
            // the certificate.
            IsValid = true;
        }

        public static ValidatingCertificateWithCRLEventArgs NewEntity(string certificateNumber, DateTime documentDate)
        {
            var instance = new ValidatingCertificateWithCRLEventArgs
                               {
                                   CertificateNumber = certificateNumber,
                                   DocumentDate = documentDate
                               };
            return instance;
        }
    }//ValidatingCertificateWithCRLEventArgs

    /// <summary>
    /// Create a list of Certificate between his date to know if this certificate is valid for a document.
    /// </summary>
    public class CertificateRevocationList : ListBase
    {
        /// <summary>
        /// Keyed by serial number and filled only by LoadFile; it holds just the rows whose status
        /// column is not A.
        /// </summary>
        private readonly SortedDictionary<string, CertificateInformation> certificateList;

        //STATIC
        /// <summary>
        /// Estract a list of description of one file.
        /// </summary>
        public static void Extract(string fileName, ref List<CertificateDescription> list)
        {
            // The list is emptied first, so afterwards it holds exactly the rows of this file; the
            // first line is read as a header and dropped.
            list.Clear();
            var reader = File.OpenText(fileName);
            try
            {
                //Consumimos la informacion del encabezado
                reader.ReadLine();
                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    var values = line.Split('|');
                    // Each row needs at least five pipe-separated fields; a shorter line throws
                    // IndexOutOfRangeException, and the rows added so far stay in the list.
                    list.Add(CertificateDescription.NewEntity(values[0], Internal.StringToDateTime(values[1]),
                                                              Internal.StringToDateTime(values[2]), values[3], values[4]));
                }
            }
            finally
            {
                // The reader is disposed even when a row fails to parse.
                reader.Dispose();
            }
        }

        //EVENTOS
        public event ValidatingCertificateWithCRLEventHandler OnValidating;
        //EVENTOS

        //METHODS
        internal bool IsValid(string certificateNumber, DateTime date)
        {
            ValidatingCertificateWithCRLEventArgs args;
            // With no file name configured, the decision goes to the OnValidating handler, or is
            // false when none is attached.
            if (StringManage.IsEmpty(FileProperty.FileName))
            {
                if (OnValidating == null)
                {
                    return false;
                }
                args = ValidatingCertificateWithCRLEventArgs.NewEntity(certificateNumber, date);
                // Every subscriber shares the same args object, so with several handlers the last
                // assignment to IsValid wins.
                OnValidating(this, args);
                return args.IsValid;
            }

            // The file is reloaded only when FileProperty reports a change, so repeated checks
            // reuse the loaded dictionary.
            Prepare();
            CertificateInformation interval;
            // An absent number means the certificate was never stored, either because it is
            // unlisted or because its row was A, so it passes.
            if (!certificateList.TryGetValue(certificateNumber, out interval))
                return true;

            // The check is inclusive on both ends: a date equal to Final still passes, and any
            // later date fails.
            return (interval.Initial <= date && interval.Final >= date);
        }

        public void Prepare()
        {
            // Prepare is public, so callers can load the file ahead of the first validation.
            if (FileProperty.HasChanged())
                LoadFile();
        }

        /// <summary>
        /// Eliminates all data stored.
        /// </summary>
        public override void Clear()
        {
            // Only the dictionary is emptied; FileProperty and its recorded date stay as they are.
            certificateList.Clear();
        }

        #region Miembros de ListBase

        protected override bool LoadFile()
        {
            const int CertificateNumberPosition = 0;
            const int InitialDatePosition = 1;
            const int FinalDatePosition = 2;
            const int RFCPosition = 3;
            const int StatusPosition = 4;

            // Starting from an empty dictionary makes a reload replace the previous entries rather
            // than merge with them.
            Clear();
            if (!File.Exists(FileProperty.FileName))
            {
                // A missing file raises a plain Exception naming the path, and the dictionary
                // stays empty.
                throw new Exception("No existe el archivo :\n\n" + FileProperty.FileName);
            }

            var reader = File.OpenText(FileProperty.FileName);
            try
            {
                //Consumimos la informacion del encabezado
                reader.ReadLine();

                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    var values = line.Split('|');
                    // Rows whose status is exactly A are skipped, and any other status, such as R,
                    // is stored. The comparison is case-sensitive, so a lowercase a would be
                    // stored.
                    if (string.Compare(values[StatusPosition], "A") == 0)
                    {
                        continue;
                    }
                    // Add throws ArgumentException on a repeated serial number; the read stops
                    // there, the earlier rows are kept and FileDate is not updated.
                    certificateList.Add(values[CertificateNumberPosition],
                                        CertificateInformation.NewEntity(values[InitialDatePosition],
                                                                         values[FinalDatePosition]));
                }
            }
            finally
            {
                reader.Dispose();
            }
            // The write time is recorded only after a complete read, so a failed load leaves the
            // previous FileDate in place.
            FileProperty.FileDate = File.GetLastWriteTime(FileProperty.FileName);
            return true;
        }

        #endregion

        private CertificateRevocationList()
        {
            certificateList = new SortedDictionary<string, CertificateInformation>();
        }

        /// <summary>
        /// Create a new instance of this class.
        /// </summary>
        public static CertificateRevocationList NewEntity()
        {
            return new CertificateRevocationList();
        }
    }//CertificateRevocationList
}
