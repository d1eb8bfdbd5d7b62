using System;

namespace ElectronicDocumentLibrary.BarCode
{
    /// <summary>
    /// Formatos de imágenes
    /// </summary>
    [Flags]
    public enum ImageFormat
    {
        /// <summary>
        /// BMP is 0, so HasFlag(BMP) is always true and BMP cannot be told apart when combined.
        /// </summary>
        BMP = 0,
        JPG = 1,
        PNG = 2
    }
}
