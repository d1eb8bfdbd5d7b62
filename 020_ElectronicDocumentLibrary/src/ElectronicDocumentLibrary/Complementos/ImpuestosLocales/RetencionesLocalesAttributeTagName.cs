namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en comprobante RetencionesLocales.xsd
    /// </summary>
    public static class RetencionesLocalesAttributeTagName
    {
        /// <summary>
        /// Nombre del impuesto local retenido.
        /// </summary>
        public const string Impuesto = "ImpLocRetenido";
        /// <summary>
        /// Tasa establecida según la Ley de Ingresos Local o Ley del Presupuesto Local del Ejercicio en vigor, por el Estado o el Municipio, mediante retención que se calculará con la base que se aplique a la operación. Será un número racional positivo entre 0 y 1000, con 2 números enteros y 6 decimales, donde 10.02 representa el diez punto dos por ciento (10.02%) y 3.141592 representa el tres punto uno cuatro uno cinco nueve dos por ciento (3.141592%); se expresa en el formato establecido en el Artículo 30, Fracción VI de CFF.
        /// </summary>
        public const string Tasa = "TasadeRetencion";
        /// <summary>
        /// Monto total del impuesto local retenido. El importe debe ser expresado en pesos o en la moneda en que se consigne el comprobante. Se consignarán las cantidades con número de decimales que establezca la cuenta aduanera los cuales podrán ser, en ningún caso, superior a 6 decimales.
        /// </summary>
        public const string Importe = "Importe";
    }
}
