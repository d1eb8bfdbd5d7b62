namespace QuasaRo.Utilerias.CBB
{
    using System.Globalization;
    using QRCoder;

    /// <summary>
    /// Two-dimensional bar code (CBB) of a stamped CFDI 3.2/3.3: the text the SAT asks for and
    /// its QR image as PNG bytes.
    /// </summary>
    public static class GeneradorCbb
    {
        /// <summary>
        /// ?re=emisor&amp;rr=receptor&amp;tt=total in 10 integer and 6 decimal digits&amp;id=UUID.
        /// </summary>
        public static string GenerarCadenaCbb(decimal total, string rfcEmisor, string rfcReceptor, string uuid)
        {
            return "?re=" + rfcEmisor + "&rr=" + rfcReceptor + "&tt=" + total.ToString("0000000000.000000", CultureInfo.InvariantCulture) + "&id=" + uuid;
        }

        public static byte[] ObtenerCbbBytes(string cadenaCbb)
        {
            using (var generador = new QRCodeGenerator())
            using (var datos = generador.CreateQrCode(cadenaCbb, QRCodeGenerator.ECCLevel.M))
            {
                return new PngByteQRCode(datos).GetGraphic(5);
            }
        }
    }
}
