/*
 * Reads an X.509 certificate from bytes, a file path or a Base64 string and exposes its data
 * through read-only properties that only the private setters fill. LeerCertificado(byte[]) does
 * the parsing and fills every property except Cert. The path overload and the byte and path forms
 * of ValidarCsdAutentico all route through it, so validating by bytes or path also leaves the
 * certificate's data on the instance. GetCertFromBase64 fills only Cert. Most failures return
 * false with the reason in MensajeError rather than throwing.
 */
namespace QuasaRo.Utilerias.Certificado
{
    using System;
    using System.IO;
    using System.Security.Cryptography.X509Certificates;

    public class Certificado
    {
        private TipoCertificado _tipoCertificado;
        private X509Certificate _cert;
        private string _certificadoBase64;
        private string _issuer;
        private string _mensajeError;
        private string _serie;
        private string _subject;
        private DateTime _validoDesdeDateTime;
        private string _validoDesdeString;
        private DateTime _validoHastaDateTime;
        private string _validoHastaString;

        public Certificado()
        {
        }

        #region INTERNALS

        public TipoCertificado TipoCertificado => this._tipoCertificado;
        private void SetTipoCertificado(TipoCertificado value) => this._tipoCertificado = value;

        public X509Certificate Cert => this._cert;
        private void SetCert(X509Certificate value) => this._cert = value;

        public String CertificadoBase64 => this._certificadoBase64;
        private void SetCertificadoBase64(String value) => this._certificadoBase64 = value;


        public String Issuer => this._issuer;
        private void SetIssuer(String value) => this._issuer = value;

        public String MensajeError => this._mensajeError;
        private void SetMensajeError(String value) => this._mensajeError = value;

        public String Serie => this._serie;
        private void SetSerie(String value) => this._serie = value;

        public String Subject => this._subject;
        private void SetSubject(String value) => this._subject = value;

        public DateTime ValidoDesdeDateTime => this._validoDesdeDateTime;
        private void SetValidoDesdeDateTime(DateTime value) => this._validoDesdeDateTime = value;

        public String ValidoDesdeString => this._validoDesdeString;
        private void SetValidoDesdeString(String value) => this._validoDesdeString = value;

        public DateTime ValidoHastaDateTime => this._validoHastaDateTime;
        private void SetValidoHastaDateTime(DateTime value) => this._validoHastaDateTime = value;

        public String ValidoHastaString => this._validoHastaString;
        private void SetValidoHastaString(String value) => this._validoHastaString = value;

        /// <summary>
        /// Only Cert is set, so Serie, Issuer, the dates and the other properties keep their
        /// earlier values. Invalid Base64 or unreadable certificate bytes return false with the
        /// exception message.
        /// </summary>
        public bool GetCertFromBase64(string base64)
        {
            try
            {
                byte[] cert = Convert.FromBase64String(base64);

                this.SetCert(new X509Certificate(cert));

                return true;
            }
            catch (Exception exc)
            {
                this.SetMensajeError(exc.Message);
                return false;
            }
        }

        public bool LeerCertificado(byte[] certificado)
        {
            try
            {
                X509Certificate2 x509Certificate2 = new X509Certificate2(certificado);

                var noCertTemp = string.Empty;

                // GetEffectiveDateString and GetExpirationDateString give local-time dates as text
                // in the current culture, and Convert.ToDateTime parses them back with that same
                // culture. The stored values are therefore local times, which ToString("o") then
                // writes in round-trip ISO 8601 form.
                this.SetValidoDesdeDateTime(Convert.ToDateTime(x509Certificate2.GetEffectiveDateString()));
                this.SetValidoHastaDateTime(Convert.ToDateTime(x509Certificate2.GetExpirationDateString()));

                this.SetValidoDesdeString(this.ValidoDesdeDateTime.ToString("o"));
                this.SetValidoHastaString(this.ValidoHastaDateTime.ToString("o"));

                var noSerie = x509Certificate2.GetSerialNumberString();

                // A null serial text returns false without setting MensajeError, and the dates
                // assigned above remain.
                if (noSerie == null)
                    return false;

                // Keeps only the characters at odd indices, which is the second character of each
                // two-character pair of the hexadecimal serial; for example "3330" gives "30".
                for (int i = 0; i < noSerie.Length; i++)
                {
                    if (i % 2 != 0)
                    {
                        noCertTemp += noSerie.Substring(i, 1);
                    }
                }

                this.SetSerie(noCertTemp);
                this.SetCertificadoBase64(Convert.ToBase64String(x509Certificate2.GetRawCertData()));
                this.SetIssuer(x509Certificate2.Issuer);
                this.SetSubject(x509Certificate2.Subject);
                // A Subject that begins with "E=" marks the certificate as CSD, and any other
                // Subject marks it as FIEL.
                this.SetTipoCertificado(x509Certificate2.Subject.StartsWith("E=") ? TipoCertificado.CSD : TipoCertificado.FIEL);

                return true;
            }
            catch (Exception exc)
            {
                this.SetMensajeError(exc.Message);
                return false;
            }
        }

        /// <summary>
        /// A missing file returns false with the path in MensajeError; an existing file is read
        /// whole and passed to the byte overload.
        /// </summary>
        public bool LeerCertificado(string rutaCertificado)
        {
            if (File.Exists(rutaCertificado))
                return this.LeerCertificado(File.ReadAllBytes(rutaCertificado));

            this.SetMensajeError("No se encontró el certificado en la ruta especificada: " + rutaCertificado);

            return false;
        }

        /// <summary>
        /// Works on the given certificate directly and does not fill this instance's properties.
        /// The Issuer must contain a fixed distinguished-name fragment, and then the Subject must
        /// contain the RFC, trimmed and upper-cased. Both are case-sensitive substring checks, and
        /// a null rfcContribuyente throws because Trim is called on it.
        /// </summary>
        public bool ValidarCsdAutentico(X509Certificate certificado, string rfcContribuyente)
        {
            if (!certificado.Issuer.Contains("OID.1.2.840.113549.1.9.2=Responsable: ACDMA-SAT, OID.2.5.4.45=SAT970701NN3, L=COYOACAN, S=Distrito Federal, C=MX, PostalCode=06370, STREET="))
            {
                this.SetMensajeError("Certificado no autentico. El CSD no fue expedido por el SAT");

                return false;
            }

            if (certificado.Subject.Contains(rfcContribuyente.Trim().ToUpper()))
                return true;
            else
            {
                this.SetMensajeError("El RFC del contribuyente no coincide con el especificado en el certificado.");

                return false;
            }
        }

        /// <summary>
        /// Parses through LeerCertificado first, so a parse failure returns false with that
        /// method's message. After a successful parse the properties stay filled even if a check
        /// below fails.
        /// </summary>
        public bool ValidarCsdAutentico(byte[] certificado, string rfcContribuyente)
        {
            if (!this.LeerCertificado(certificado))
                return false;

            if (!this.Issuer.Contains("OID.1.2.840.113549.1.9.2=Responsable: ACDMA-SAT, OID.2.5.4.45=SAT970701NN3, L=COYOACAN, S=Distrito Federal, C=MX, PostalCode=06370, STREET="))
            {
                this.SetMensajeError("Certificado no autentico. El CSD no fue expedido por el SAT");

                return false;
            }

            if (this.Subject.Contains(rfcContribuyente.Trim().ToUpper()))
                return true;
            else
            {
                this.SetMensajeError("El RFC del contribuyente no coincide con el especificado en el certificado.");

                return false;
            }
        }

        /// <summary>
        /// For a missing file the message omits the path, unlike LeerCertificado(string).
        /// </summary>
        public bool ValidarCsdAutentico(string rutaCertificado, string rfcContribuyente)
        {
            if (File.Exists(rutaCertificado))
                return ValidarCsdAutentico(File.ReadAllBytes(rutaCertificado), rfcContribuyente);
            else
            {
                this.SetMensajeError("No se encontró el certificado en la ruta");

                return false;
            }
        }
        #endregion
    }
}
