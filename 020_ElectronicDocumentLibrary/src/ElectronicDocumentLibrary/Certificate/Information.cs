using System;
using System.Text;
using SBX509;

namespace ElectronicDocumentLibrary.Certificate
{
    /// <summary>
    /// Validity, serial number and subject read from a loaded certificate.
    /// </summary>
    public class Information
    {
        private Information()
        {
            ValidFrom = DateTime.Now;
            ValidTo = DateTime.Now;
            SerialNumber = "0101010101";
            Subject = null;
        }

        /// <summary>
        /// Both dates are converted to local time. The serial bytes are read as ASCII text, not
        /// shown in hex.
        /// </summary>
        public static Information NewEntity(TElX509Certificate certificate)
        {
            var newEntity = new Information
            {
                IsKeyValid = certificate.IsKeyValid(),
                Subject = Subject.NewEntity(certificate),
                ValidFrom = certificate.ValidFrom.ToLocalTime(),
                ValidTo = certificate.ValidTo.ToLocalTime(),
                SerialNumber = Encoding.ASCII.GetString(certificate.SerialNumber)
            };
            return newEntity;
        }

        /// <summary>
        /// Número de serie único para el certificado.
        /// </summary>
        public string SerialNumber { get; private set; }

        /// <summary>
        /// Fecha y hora a partir de la cual el certificado es válido.
        /// </summary>
        public DateTime ValidFrom { get; private set; }

        /// <summary>
        /// Fecha y hora en que la clave privada deja de ser válida.
        /// </summary>
        public DateTime ValidTo { get; private set; }

        /// <summary>
        /// Información del propietario del certificado.
        /// </summary>
        public Subject Subject { get; private set; }

        public bool IsKeyValid { get; private set; }
    }
}
