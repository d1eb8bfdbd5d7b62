namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase con la definición de nodos del complemto Sector De Ventas Al Detalle
    /// </summary>
    public static class NodeDefinition
    {
        /// <summary>
        /// Namespace del complemento sector de ventas al detalle
        /// </summary>
        public const string NameSpace = "detallista:";

        /// <summary>
        /// Tag con el que se identifica el Complemento Conceptos Detallistas en el CFDv3.
        /// </summary>
        public const string Detallista = "detallista";

        /// <summary>
        /// Número consecutivo interno de la solicitud de pago
        /// </summary>
        public const string RequestForPaymentIdentification = "requestForPaymentIdentification";


        /// <summary>
        /// Tipo de entidad
        /// </summary>
        public const string EntityType = "entityType";

        /// <summary>
        /// Datos textuales con instrucciones especiales
        /// </summary>
        public const string SpecialInstruction = "specialInstruction";

        /// <summary>
        /// Datos textuales con instrucciones
        /// </summary>
        public const string Text = "text";

        /// <summary>
        /// Número de orden de compra del comprador
        /// </summary>
        public const string OrderIdentification = "orderIdentification";

        /// <summary>
        /// Número de referencia correspondiente a la contraparte de la transacción
        /// </summary>
        public const string ReferenceIdentification = "referenceIdentification";

        /// <summary>
        /// Raíz al que se debe agrupar todos los campos que contengan atributos de fecha aplicables a la orden de compra
        /// </summary>
        public const string ReferenceDate = "ReferenceDate";

        /// <summary>
        /// Raíz para indicar la información necesaria en caso de que el contenido del asunto de la factura se encuentre expresado en dos o más idiomas
        /// </summary>
        public const string AdditionalInformation = "AdditionalInformation";

        /// <summary>
        /// Número de referencia de la nota de entrega de la mercancía
        /// </summary>
        public const string DeliveryNote = "DeliveryNote";

        /// <summary>
        /// Información sobre el comprador
        /// </summary>
        public const string Buyer = "buyer";

        /// <summary>
        /// Índice global de localización de la ubicación física o lógica
        /// </summary>
        public const string GLN = "gln";

        /// <summary>
        /// Información detallada de contacto
        /// </summary>
        public const string ContactInformation = "contactInformation";

        /// <summary>
        /// Nombre de la persona/departamento de contacto
        /// </summary>
        public const string PersonOrDepartmentName = "personOrDepartmentName";

        /// <summary>
        /// Datos de identificación sobre el proveedor o remitente
        /// </summary>
        public const string Seller = "seller";

        /// <summary>
        ///Identificador de la parte que representa el vendedor
        /// </summary>
        public const string AlternatePartyIdentification = "alternatePartyIdentification";

        /// <summary>
        /// Información sobre el destino de los bienes
        /// </summary>
        public const string ShipTo = "shipTo";
        /// <summary>
        ///Información sobre la identificación, nombre y dirección de la contraparte
        /// </summary>
        public const string NameAndAddress = "nameAndAddress";

        /// <summary>
        /// Nombre de la parte comercial
        /// </summary>
        public const string Name = "name";

        /// <summary>
        /// Street address attribute of the commercial party; it must keep its exact camelCase
        /// spelling.
        /// </summary>
        public const string StreetAddressOne = "streetAddressOne";

        /// <summary>
        /// Ciudad del domicilio comercial de la parte comercial
        /// </summary>
        public const string City = "city";

        /// <summary>
        /// Código postal de la parte comercial
        /// </summary>
        public const string PostalCode = "postalCode";

        /// <summary>
        ///Información de la parte que elabora y genera el comprobante, agrupa: DepartmentNumberCode que representa el número de departamento interno del facturero.Name que representa el nombre del facturero.UniqueCreatorIdentification que es un campo alfanumérico de máximo 30 caracteres que indica el número consecutivo del usuario, es decir es un folio consecutivo de expedición de comprobantes por usuario
        /// </summary>
        public const string InvoiceCreator = "InvoiceCreator";

        /// <summary>
        /// Número de referencia para la autorización de facturas de importación/exportación.
        /// </summary>
        public const string Customs = "Customs";
        /// <summary>
        /// Información de las monedas utilizadas en este comprobante
        /// </summary>
        public const string Currency = "currency";

        /// <summary>
        ///Información sobre las monedas aplicables a este comprobante
        /// </summary>
        public const string CurrencyFunction = "currencyFunction";

        /// <summary>
        /// Índice de conversión entre dos monedas
        /// </summary>
        public const string RateOfChange = "rateOfChange";

        /// <summary>
        /// Detalle de las condiciones de pago
        /// </summary>
        public const string PaymentTerms = "paymentTerms";
        /// <summary>
        /// Información de las condiciones de pago pactadas entre el comprador y el proveedor
        /// </summary>
        public const string NetPayment = "netPayment";
        /// <summary>
        /// Detalles sobre los términos de descuento por prontopago
        /// </summary>
        public const string DiscountPayment = "discountPayment";
        /// <summary>
        /// Información del término de pago
        /// </summary>
        public const string PaymentTimePeriod = "paymentTimePeriod";

        /// <summary>
        /// Periodo de tiempo en el que debe ser pagada la factura
        /// </summary>
        public const string TimePeriodDue = "timePeriodDue";

        /// <summary>
        /// Porcentaje o monto del descuento en la forma especificada
        /// </summary>
        public const string Value = "value";

        /// <summary>
        /// Porcentaje o monto del descuento en la forma especificada
        /// </summary>
        public const string Percentage = "percentage";

        /// <summary>
        /// Información sobre la mercancía a ser enviada/surtida de acuerdo a la factura
        /// </summary>
        public const string ShipmentDetail = "shipmentDetail";

        /// <summary>
        ///Información sobre las bonificaciones o recargos que pueden aplicar al total de la factura
        /// </summary>
        public const string AllowanceCharge = "allowanceCharge";

        /// <summary>
        /// Código que indica el tipo de servicio aplicado a la bonificación o recargo
        /// </summary>
        public const string SpecialServicesType = "specialServicesType";

        /// <summary>
        ///Monto de la bonificación, recargo o porcentaje del monto total de bonificación (descuento) o recargo a aplicar en  la factura
        /// </summary>
        public const string MonetaryAmountOrPercentage = "monetaryAmountOrPercentage";

        /// <summary>
        /// Raíz para identificar las condiciones en caso de que exista una bonificación o recargo
        /// </summary>
        public const string Rate = "rate";

        /// <summary>
        /// Información sobre las partidas aplicables a la factura. Agrupa: tradeItemIdentification, alternateTradeItemIdentification, tradeItemDescriptionInformation, invoicedQuantity, aditionalQuantity, grossPrice, netPrice, totalLineAmount
        /// </summary>
        public const string LineItem = "lineItem";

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
        /// Precio neto de la unidad de medida
        /// </summary>
        public const string NetPrice = "netPrice";


        /// <summary>
        /// Información sobre los montos totales de la factura
        /// </summary>
        public const string TotalAmount = "totalAmount";


        /// <summary>
        ///    Información sobre los descuentos o recargos totales que aplican a la factura, es importante considerar que el tipo de descuento/recargo se identifica en el atributo complementario totalAllowanceOrChargeType.
        /// </summary>
        public const string TotalAllowanceCharge = "TotalAllowanceCharge";
    }
}
