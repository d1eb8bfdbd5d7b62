using System;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase con la definición de atributos del nodo lineItem del complemto Sector De Ventas Al Detalle
    /// </summary>
    public static class LineItemNodeDefinition
    {
        /// <summary>
        /// Información sobre las partidas aplicables a la factura. Agrupa: tradeItemIdentification, alternateTradeItemIdentification, tradeItemDescriptionInformation, invoicedQuantity, aditionalQuantity, grossPrice, netPrice, totalLineAmount
        /// </summary>
        public const string LineItem = "lineItem";

        /// <summary>
        /// Atributo complementario que indica el tipo de operación de la partida.
        /// </summary>
        public const string Type = "type";

        /// <summary>
        /// Número de la partida, que en conjunto con el grupo de datos de la partida debe ser diferente en cada ocurrencia del campo lineItem
        /// </summary>
        public const string Number = "number";


        /// <summary>
        /// Número universal de identificación del producto (código de barras), ligado a un grupo de nodos secundarios que identifican el comprador, el proveedor y el producto por sus códigos GLN y GTIN, entre otros datos
        /// </summary>
        public const string TradeItemIdentification = "tradeItemIdentification";

        /// <summary>
        ///Número de identificación global del producto
        /// </summary>
        public const string GTIN = "gtin";

        /// <summary>
        /// Información para adicionar información a la identificación del producto.
        /// </summary>
        public const string AlternateTradeItemIdentification = "alternateTradeItemIdentification";

        /// <summary>
        /// Información de descripción del producto, que ahora será expresado por una descripción corta, dejando la descripción larga como opcional
        /// </summary>
        public const string TradeItemDescriptionInformation = "tradeItemDescriptionInformation";

        /// <summary>
        ///Descripción textual extendida del producto
        /// </summary>
        public const string LongText = "longText";

        /// <summary>
        /// Número de unidades facturadas al cliente en la partida
        /// </summary>
        public const string InvoicedQuantity = "invoicedQuantity";

        /// <summary>
        /// Número de otras cantidades asociadas a la partida facturada
        /// </summary>
        public const string AditionalQuantity = "aditionalQuantity";

        /// <summary>
        ///Información sobre el precio unitario, con IVA.
        /// </summary>
        public const string GrossPrice = "grossPrice";

        /// <summary>
        /// Precio unitario neto de la unidad de medida
        /// </summary>
        public const string Amount = "Amount";

        /// <summary>
        /// Número de referencia correspondiente a la contraparte de la transacción
        /// </summary>
        public const string ReferenceIdentification = "referenceIdentification";

        /// <summary>
        /// Precio neto de la unidad de medida
        /// </summary>
        public const string NetPrice = "netPrice";
        /// <summary>
        /// Raíz para indicar la información necesaria en caso de que el contenido del asunto de la factura se encuentre expresado en dos o más idiomas
        /// </summary>
        public const string AdditionalInformation = "AdditionalInformation";
        /// <summary>
        /// Número de referencia para la autorización de facturas de importación/exportación.
        /// </summary>
        public const string Customs = "Customs";
        /// <summary>
        ///Identificador de la parte que representa el vendedor
        /// </summary>
        public const string AlternatePartyIdentification = "alternatePartyIdentification";
        /// <summary>
        /// Raíz al que se debe agrupar todos los campos que contengan atributos de fecha aplicables a la orden de compra
        /// </summary>
        public const string ReferenceDate = "ReferenceDate";
        /// <summary>
        ///Información sobre la identificación, nombre y dirección de la contraparte
        /// </summary>
        public const string NameAndAddress = "nameAndAddress";
        /// <summary>
        /// Nombre de la parte comercial
        /// </summary>
        public const string Name = "name";

        /// <summary>
        /// Atributo complementario que corresponde al catálogo de tipos de entidades. Ver descripción a detalle en la columna de observaciones.
        /// </summary>
        public const string EntityType = "entityType";

        /// <summary>
        /// Información sobre las unidades logísticas asociadas al lote, ejemplo: número de tarimas, cajas, datos del transporte
        /// </summary>
        public const string LogisticUnits = "LogisticUnits";

        /// <summary>
        /// Número de referencia estandarizado por GS1 indicado en la etiqueta de la unidad logística. Este número es también conocido como "Licencia La".. El atributo type del nodo que envuelve al serialShippingContainerCode define si el valor del nodo es la Licencia La La también conocido como SSCC
        /// </summary>
        public const string SerialShippingContainerCode = "serialShippingContainerCode";

        /// <summary>
        /// Número de tarimas
        /// </summary>
        public const string PalletInformation = "palletInformation";

        /// <summary>
        /// Número de tarimas del embarque
        /// </summary>
        public const string PalletQuantity = "palletQuantity";

        /// <summary>
        /// Descripción del producto ó del bien suministrado
        /// </summary>
        public const string Description = "description";

        /// <summary>
        /// Información relativa al método de envío del lote correspondiente
        /// </summary>
        public const string Transport = "transport";

        /// <summary>
        /// Información de pagos anticipados a un lote suministrado. Ver descripción a detalle en la columna de observaciones
        /// </summary>
        public const string MethodOfPayment = "methodOfPayment";

        /// <summary>
        /// Información adicional correspondiente a los atributos de una partida de compra que son necesarios para transmitir información adicional sobre la misma.
        /// </summary>
        public const string ExtendedAttributes = "extendedAttributes";

        /// <summary>
        /// Identificador de un lote de producción.
        /// </summary>
        public const string LotNumber = "lotNumber";

        /// <summary>
        ///Información sobre los descuentos o recargos totales que aplican a la factura
        /// </summary>
        public const string AllowanceCharge = "allowanceCharge";

        /// <summary>
        /// Código que indica el tipo de servicio o cargo aplicado
        /// </summary>
        public const string SpecialServicesType = "specialServicesType";

        /// <summary>
        ///Monto de la bonificación, recargo o porcentaje del monto total de bonificación (descuento) o recargo a aplicar en  la factura
        /// </summary>
        public const string MonetaryAmountOrPercentage = "monetaryAmountOrPercentage";


        /// <summary>
        /// Porcentaje reflejado como bonificación (descuento) o recargo por unidad
        /// </summary>
        public const string PercentagePerUnit = "percentagePerUnit";
        /// <summary>
        /// Información sobre el monto de bonificación o recargo por unidad
        /// </summary>
        public const string RatePerUnit = "ratePerUnit";

        /// <summary>
        /// Monto de bonificación (descuento) o recargo por unidad.
        /// </summary>
        public const string AmountPerUnit = "amountPerUnit";

        /// <summary>
        /// Información sobre el detalle de los impuestos aplicables, reflejados en la partida.
        /// </summary>
        public const string TradeItemTaxInformation = "tradeItemTaxInformation";

        /// <summary>
        /// Descripción del tipo de impuesto que aplica al comprobante. Ej. IVA, IMPUESTO LOCAL, etc.
        /// </summary>
        public const string TaxTypeDescription = "taxTypeDescription";

        /// <summary>
        /// Número de referencia para el tipo de impuesto reflejado.
        /// </summary>
        public const string ReferenceNumber = "referenceNumber";

        /// <summary>
        ///Detalle de los montos respectivos para cada tipo de impuesto aplicado en la partida.
        /// </summary>
        public const string TradeItemTaxAmount = "tradeItemTaxAmount";

        /// <summary>
        ///Información sobre el porcentaje aplicado para el cálculo del impuesto que aplica a la partida
        /// </summary>
        public const string TaxPercentage = "taxPercentage";

        /// <summary>
        ///Monto para cada tipo de impuesto aplicable directamente a la partida expresado en la moneda utilizada en el comprobante
        /// </summary>
        public const string TaxAmount = "taxAmount";

        /// <summary>
        /// Atributo obligatorio que indica si el impuesto aplica como un cargo o una retención.
        /// </summary>
        public const string TaxCategory = "taxCategory";


        /// <summary>
        /// Monto total por partida que debe ser pagado a la cuenta bancaria de la parte comercial, nótese que el atributo complementario indica la moneda utilizada.
        /// </summary>
        public const string TotalLineAmount = "totalLineAmount";

        /// <summary>
        /// Monto total bruto por partida expresada en la moneda especificada
        /// </summary>
        public const string GrossAmount = "grossAmount";

        /// <summary>
        /// Monto total neto por partida expresada en la moneda especificada
        /// </summary>
        public const string NetAmount = "netAmount";
    }
}
