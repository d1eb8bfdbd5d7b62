// Classes of the Detallista complement (detallista.xsd 1.3.1, http://www.sat.gob.mx/detallista): only the nodes and
// attributes the facades of this part use, with the XML serialisation the schema gives them (attributes, child
// elements, text content, list wrappers); the enumerations carry the schema's values (XmlSerializer rejects an enum
// with none). Each class declares its elements in the order of the schema's xs:sequence, the order they are written.
using System;
using System.Xml.Serialization;

namespace FenlaTix.Complementos.Comprobante.Detallista
{
    /// <summary>
    /// Maps the detallista element and its subtree onto an object graph that XmlSerializer writes
    /// and reads. This root class holds the header, the parties, the currency and payment terms,
    /// the line items and the totals, and each of those is a nested class of its own. Serialisation
    /// walks from here through every non-null property in declared order, so a caller builds the
    /// graph top-down and leaves unused branches null to omit them. Optional numbers, dates and
    /// enums are written only after their paired XxxSpecified flag is set to true. Value-type
    /// members without such a flag are always written. Enums go out as member names, and the
    /// ship-to address pairs a value array with a parallel array of element names.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/detallista", IsNullable = false)]
    public class detallista
    {
        /// <summary>
        /// The element name defaults to the property name, case included, so renaming any property
        /// here changes the XML it writes and accepts. A null property writes no element.
        /// </summary>
        [XmlElement]
        public detallistaRequestForPaymentIdentification requestForPaymentIdentification { get; set; }

        /// <summary>
        /// Each array entry becomes its own specialInstruction element directly under detallista,
        /// with no wrapper element. A null array writes none.
        /// </summary>
        [XmlElement("specialInstruction")]
        public detallistaSpecialInstruction[] specialInstruction { get; set; }

        /// <summary>
        /// A null value omits the element. Each referenceIdentification inside it can only carry
        /// the type ON.
        /// </summary>
        [XmlElement]
        public detallistaOrderIdentification orderIdentification { get; set; }

        /// <summary>
        /// With only XmlArrayItem and no XmlElement, the array gets a wrapper element named
        /// AdditionalInformation that holds one referenceIdentification per entry. This differs
        /// from the flat arrays around it: a non-null empty array still writes the empty wrapper,
        /// while null writes nothing.
        /// </summary>
        [XmlArrayItem("referenceIdentification", IsNullable = false)]
        public detallistaReferenceIdentification[] AdditionalInformation { get; set; }

        /// <summary>
        /// The element name keeps the upper-case first letter of the property. Element matching on
        /// read is case-sensitive, so deliveryNote would not be recognised.
        /// </summary>
        [XmlElement]
        public detallistaDeliveryNote DeliveryNote { get; set; }

        [XmlElement]
        public detallistaBuyer buyer { get; set; }

        [XmlElement]
        public detallistaSeller seller { get; set; }

        [XmlElement]
        public detallistaShipTo shipTo { get; set; }

        [XmlElement]
        public detallistaInvoiceCreator InvoiceCreator { get; set; }

        /// <summary>
        /// Each entry is written as a separate Customs element carrying only its gln.
        /// </summary>
        [XmlElement("Customs")]
        public detallistaCustoms[] Customs { get; set; }

        /// <summary>
        /// Writes one currency element per entry in array order. See detallistaCurrency for which
        /// of its parts are optional.
        /// </summary>
        [XmlElement("currency")]
        public detallistaCurrency[] currency { get; set; }

        [XmlElement]
        public detallistaPaymentTerms paymentTerms { get; set; }

        /// <summary>
        /// These are header-level allowances or charges. The per-line ones live in
        /// detallistaLineItem.allowanceCharge and use separate enum types.
        /// </summary>
        [XmlElement("allowanceCharge")]
        public detallistaAllowanceCharge[] allowanceCharge { get; set; }

        /// <summary>
        /// Writes one lineItem element per entry, and the order of the array is the order in the
        /// XML.
        /// </summary>
        [XmlElement("lineItem")]
        public detallistaLineItem[] lineItem { get; set; }

        /// <summary>
        /// This is a class, so leaving it null omits totalAmount. Once the object exists, its
        /// Amount is always written.
        /// </summary>
        [XmlElement]
        public detallistaTotalAmount totalAmount { get; set; }

        /// <summary>
        /// Each entry is written as its own TotalAllowanceCharge element with no wrapper.
        /// </summary>
        [XmlElement("TotalAllowanceCharge")]
        public detallistaTotalAllowanceCharge[] TotalAllowanceCharge { get; set; }

        /// <summary>
        /// String attributes are left out when null. An empty string still writes the attribute
        /// with an empty value.
        /// </summary>
        [XmlAttribute]
        public string type { get; set; }

        [XmlAttribute]
        public string contentVersion { get; set; }

        [XmlAttribute]
        public string documentStructureVersion { get; set; }

        /// <summary>
        /// This is a value type with no Specified flag, so it is always written. Left unset it
        /// writes documentStatus="ORIGINAL", the first member of detallistaDocumentStatus.
        /// </summary>
        [XmlAttribute]
        public detallistaDocumentStatus documentStatus { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaRequestForPaymentIdentification
    {
        /// <summary>
        /// The enum has no Specified flag, so once this object exists entityType is always written.
        /// Left unset it writes INVOICE.
        /// </summary>
        [XmlElement]
        public detallistaRequestForPaymentIdentificationEntityType entityType { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaSpecialInstruction
    {
        /// <summary>
        /// Each string becomes a separate text child element, written in array order.
        /// </summary>
        [XmlElement("text")]
        public string[] text { get; set; }

        /// <summary>
        /// Always written. Left unset it writes AAB, the first member.
        /// </summary>
        [XmlAttribute]
        public detallistaSpecialInstructionCode code { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaOrderIdentification
    {
        /// <summary>
        /// Each entry writes its own referenceIdentification element, and its type attribute can
        /// only hold ON.
        /// </summary>
        [XmlElement("referenceIdentification")]
        public detallistaOrderIdentificationReferenceIdentification[] referenceIdentification { get; set; }

        /// <summary>
        /// DataType "date" writes only the year, month and day, dropping any time of day.
        /// </summary>
        [XmlElement(DataType = "date")]
        public DateTime ReferenceDate { get; set; }

        /// <summary>
        /// ReferenceDate is written only while this is true. On reading, the serializer sets it to
        /// true when the element is present.
        /// </summary>
        [XmlIgnore]
        public bool ReferenceDateSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaOrderIdentificationReferenceIdentification
    {
        /// <summary>
        /// The enum has one member, so this attribute always reads type="ON".
        /// </summary>
        [XmlAttribute]
        public detallistaOrderIdentificationReferenceIdentificationType type { get; set; }

        /// <summary>
        /// The element is written whenever this object exists, with Value as its text content.
        /// </summary>
        [XmlText]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaReferenceIdentification
    {
        /// <summary>
        /// Always written. Left unset it writes AAE, the first member of
        /// detallistaReferenceIdentificationType.
        /// </summary>
        [XmlAttribute]
        public detallistaReferenceIdentificationType type { get; set; }

        [XmlText]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaDeliveryNote
    {
        /// <summary>
        /// Plain strings, each written as its own referenceIdentification element.
        /// </summary>
        [XmlElement("referenceIdentification")]
        public string[] referenceIdentification { get; set; }

        /// <summary>
        /// Same optional-date pattern as detallistaOrderIdentification. Unless
        /// ReferenceDateSpecified is true, the date is dropped from the output.
        /// </summary>
        [XmlElement(DataType = "date")]
        public DateTime ReferenceDate { get; set; }

        [XmlIgnore]
        public bool ReferenceDateSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaBuyer
    {
        /// <summary>
        /// Written before contactInformation because of the declared order, and omitted when null.
        /// </summary>
        [XmlElement]
        public string gln { get; set; }

        [XmlElement]
        public detallistaBuyerContactInformation contactInformation { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaBuyerContactInformation
    {
        [XmlElement]
        public detallistaBuyerContactInformationPersonOrDepartmentName personOrDepartmentName { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaBuyerContactInformationPersonOrDepartmentName
    {
        /// <summary>
        /// This is a nested text element inside personOrDepartmentName, not the text content of
        /// personOrDepartmentName itself.
        /// </summary>
        [XmlElement]
        public string text { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaSeller
    {
        [XmlElement]
        public string gln { get; set; }

        /// <summary>
        /// A null value omits the element. Otherwise it writes the identifier as text with its type
        /// attribute.
        /// </summary>
        [XmlElement]
        public detallistaSellerAlternatePartyIdentification alternatePartyIdentification { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaSellerAlternatePartyIdentification
    {
        /// <summary>
        /// Always written. Left unset it writes SELLER_ASSIGNED_IDENTIFIER_FOR_A_PARTY.
        /// </summary>
        [XmlAttribute]
        public detallistaSellerAlternatePartyIdentificationType type { get; set; }

        [XmlText]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaShipTo
    {
        [XmlElement]
        public string gln { get; set; }

        /// <summary>
        /// Its parts are written from a choice array rather than from fixed properties. See
        /// detallistaShipToNameAndAddress.
        /// </summary>
        [XmlElement]
        public detallistaShipToNameAndAddress nameAndAddress { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaShipToNameAndAddress
    {
        /// <summary>
        /// Each entry is written under the element named by ItemsElementName at the same index, in
        /// array order, so both arrays must have the same length. For example, Items {"A", "B"}
        /// with {name, city} writes &lt;name&gt;A&lt;/name&gt;&lt;city&gt;B&lt;/city&gt;.
        /// </summary>
        [XmlElement("name", typeof(string))]
        [XmlElement("streetAddressOne", typeof(string))]
        [XmlElement("city", typeof(string))]
        [XmlElement("postalCode", typeof(string))]
        [XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items { get; set; }

        /// <summary>
        /// XmlIgnore keeps this array itself out of the XML. The serializer reads it only through
        /// XmlChoiceIdentifier, and fills it alongside Items when reading.
        /// </summary>
        [XmlElement("ItemsElementName")]
        [XmlIgnore]
        public ItemsChoiceType[] ItemsElementName { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaInvoiceCreator
    {
        [XmlElement]
        public string gln { get; set; }

        /// <summary>
        /// Always written. Left unset it writes VA.
        /// </summary>
        [XmlElement]
        public detallistaInvoiceCreatorAlternatePartyIdentification alternatePartyIdentification { get; set; }

        /// <summary>
        /// Unlike the ship-to address, this uses fixed properties instead of a choice array.
        /// </summary>
        [XmlElement]
        public detallistaInvoiceCreatorNameAndAddress nameAndAddress { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaInvoiceCreatorAlternatePartyIdentification
    {
        [XmlAttribute]
        public detallistaInvoiceCreatorAlternatePartyIdentificationType type { get; set; }

        [XmlText]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaInvoiceCreatorNameAndAddress
    {
        /// <summary>
        /// These four are fixed properties, written in this order, and each is omitted when null.
        /// </summary>
        [XmlElement]
        public string name { get; set; }

        [XmlElement]
        public string streetAddressOne { get; set; }

        [XmlElement]
        public string city { get; set; }

        [XmlElement]
        public string postalCode { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaCustoms
    {
        /// <summary>
        /// Each customs entry carries only a gln, which is omitted when null.
        /// </summary>
        [XmlElement]
        public string gln { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaCurrency
    {
        /// <summary>
        /// Each enum value becomes its own currencyFunction element holding the member name. For
        /// example, {BILLING_CURRENCY, PAYMENT_CURRENCY} writes two elements.
        /// </summary>
        [XmlElement("currencyFunction")]
        public detallistaCurrencyCurrencyFunction[] currencyFunction { get; set; }

        /// <summary>
        /// Written only when rateOfChangeSpecified is true. A decimal is written in invariant
        /// culture and keeps its scale, so 17.5000m writes 17.5000.
        /// </summary>
        [XmlElement]
        public decimal rateOfChange { get; set; }

        [XmlIgnore]
        public bool rateOfChangeSpecified { get; set; }

        /// <summary>
        /// No Specified flag, so it is always written. Left unset it writes currencyISOCode="MXN".
        /// </summary>
        [XmlAttribute]
        public detallistaCurrencyCurrencyISOCode currencyISOCode { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaPaymentTerms
    {
        /// <summary>
        /// netPayment and discountPayment are each omitted when null, and written in this order.
        /// </summary>
        [XmlElement]
        public detallistaPaymentTermsNetPayment netPayment { get; set; }

        [XmlElement]
        public detallistaPaymentTermsDiscountPayment discountPayment { get; set; }

        /// <summary>
        /// Always written. Left unset it writes DATE_OF_INVOICE.
        /// </summary>
        [XmlAttribute]
        public detallistaPaymentTermsPaymentTermsEvent paymentTermsEvent { get; set; }

        /// <summary>
        /// The only member is REFERENCE_AFTER, so PaymentTermsRelationTimeSpecified alone decides
        /// whether this attribute appears.
        /// </summary>
        [XmlAttribute]
        public detallistaPaymentTermsPaymentTermsRelationTime PaymentTermsRelationTime { get; set; }

        [XmlIgnore]
        public bool PaymentTermsRelationTimeSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaPaymentTermsNetPayment
    {
        [XmlElement]
        public detallistaPaymentTermsNetPaymentPaymentTimePeriod paymentTimePeriod { get; set; }

        /// <summary>
        /// Always written once netPayment exists. Left unset it writes BASIC_NET.
        /// </summary>
        [XmlAttribute]
        public detallistaPaymentTermsNetPaymentNetPaymentTermsType netPaymentTermsType { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaPaymentTermsNetPaymentPaymentTimePeriod
    {
        [XmlElement]
        public detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDue timePeriodDue { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDue
    {
        /// <summary>
        /// Written as a child element named value, omitted when null.
        /// </summary>
        [XmlElement]
        public string value { get; set; }

        /// <summary>
        /// Single-member enum, so the attribute always reads timePeriod="DAYS".
        /// </summary>
        [XmlAttribute]
        public detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDueTimePeriod timePeriod { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaPaymentTermsDiscountPayment
    {
        /// <summary>
        /// A string written exactly as given, with no number formatting. The percentage in
        /// detallistaAllowanceChargeMonetaryAmountOrPercentageRate is a decimal instead.
        /// </summary>
        [XmlElement]
        public string percentage { get; set; }

        /// <summary>
        /// Always written. Left unset it writes ALLOWANCE_BY_PAYMENT_ON_TIME.
        /// </summary>
        [XmlAttribute]
        public detallistaPaymentTermsDiscountPaymentDiscountType discountType { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaAllowanceCharge
    {
        /// <summary>
        /// Written as an element, not an attribute, and only while specialServicesTypeSpecified is
        /// true.
        /// </summary>
        [XmlElement]
        public detallistaAllowanceChargeSpecialServicesType specialServicesType { get; set; }

        [XmlIgnore]
        public bool specialServicesTypeSpecified { get; set; }

        [XmlElement]
        public detallistaAllowanceChargeMonetaryAmountOrPercentage monetaryAmountOrPercentage { get; set; }

        /// <summary>
        /// Always written. Left unset it writes ALLOWANCE_GLOBAL.
        /// </summary>
        [XmlAttribute]
        public detallistaAllowanceChargeAllowanceChargeType allowanceChargeType { get; set; }

        /// <summary>
        /// Unlike the line-level allowance, this has no Specified flag, so settlementType is always
        /// written. Left unset it writes BILL_BACK.
        /// </summary>
        [XmlAttribute]
        public detallistaAllowanceChargeSettlementType settlementType { get; set; }

        /// <summary>
        /// A string attribute, omitted when null.
        /// </summary>
        [XmlAttribute]
        public string sequenceNumber { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaAllowanceChargeMonetaryAmountOrPercentage
    {
        [XmlElement]
        public detallistaAllowanceChargeMonetaryAmountOrPercentageRate rate { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaAllowanceChargeMonetaryAmountOrPercentageRate
    {
        /// <summary>
        /// Always written once rate exists. An unset value writes 0, and 5.00m writes 5.00 because
        /// the scale is kept.
        /// </summary>
        [XmlElement]
        public decimal percentage { get; set; }

        /// <summary>
        /// The @ escapes the C# keyword, so the attribute is named base. Its only possible value is
        /// INVOICE_VALUE.
        /// </summary>
        [XmlAttribute]
        public detallistaAllowanceChargeMonetaryAmountOrPercentageRateBase @base { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItem
    {
        [XmlElement]
        public detallistaLineItemTradeItemIdentification tradeItemIdentification { get; set; }

        /// <summary>
        /// Each entry becomes its own alternateTradeItemIdentification element with no wrapper.
        /// </summary>
        [XmlElement("alternateTradeItemIdentification")]
        public detallistaLineItemAlternateTradeItemIdentification[] alternateTradeItemIdentification { get; set; }

        [XmlElement]
        public detallistaLineItemTradeItemDescriptionInformation tradeItemDescriptionInformation { get; set; }

        [XmlElement]
        public detallistaLineItemInvoicedQuantity invoicedQuantity { get; set; }

        /// <summary>
        /// The element name is spelled aditionalQuantity. Reading matches that exact spelling.
        /// </summary>
        [XmlElement("aditionalQuantity")]
        public detallistaLineItemAditionalQuantity[] aditionalQuantity { get; set; }

        [XmlElement]
        public detallistaLineItemGrossPrice grossPrice { get; set; }

        [XmlElement]
        public detallistaLineItemNetPrice netPrice { get; set; }

        /// <summary>
        /// A single element per line, not the wrapped array used by the header's
        /// AdditionalInformation.
        /// </summary>
        [XmlElement]
        public detallistaLineItemAdditionalInformation AdditionalInformation { get; set; }

        [XmlElement("Customs")]
        public detallistaLineItemCustoms[] Customs { get; set; }

        [XmlElement]
        public detallistaLineItemLogisticUnits LogisticUnits { get; set; }

        [XmlElement]
        public detallistaLineItemPalletInformation palletInformation { get; set; }

        /// <summary>
        /// Only XmlArrayItem is given, so the lots sit inside an extendedAttributes wrapper, one
        /// lotNumber element per entry.
        /// </summary>
        [XmlArrayItem("lotNumber", IsNullable = false)]
        public detallistaLineItemLotNumber[] extendedAttributes { get; set; }

        /// <summary>
        /// Line-level allowances use their own classes and enums, and unlike the header ones they
        /// have an optional settlementType.
        /// </summary>
        [XmlElement("allowanceCharge")]
        public detallistaLineItemAllowanceCharge[] allowanceCharge { get; set; }

        [XmlElement("tradeItemTaxInformation")]
        public detallistaLineItemTradeItemTaxInformation[] tradeItemTaxInformation { get; set; }

        [XmlElement]
        public detallistaLineItemTotalLineAmount totalLineAmount { get; set; }

        /// <summary>
        /// type and number are string attributes of lineItem, each omitted when null.
        /// </summary>
        [XmlAttribute]
        public string type { get; set; }

        [XmlAttribute]
        public string number { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTradeItemIdentification
    {
        [XmlElement]
        public string gtin { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAlternateTradeItemIdentification
    {
        /// <summary>
        /// Always written. Left unset it writes BUYER_ASSIGNED.
        /// </summary>
        [XmlAttribute]
        public detallistaLineItemAlternateTradeItemIdentificationType type { get; set; }

        /// <summary>
        /// XmlText on a string array writes the strings in order as the element's text, with
        /// nothing between them. Reading collects the text back into this array.
        /// </summary>
        [XmlText]
        public string[] Text { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTradeItemDescriptionInformation
    {
        [XmlElement]
        public string longText { get; set; }

        /// <summary>
        /// Written only while languageSpecified is true. Setting the flag without assigning a value
        /// writes ES.
        /// </summary>
        [XmlAttribute]
        public detallistaLineItemTradeItemDescriptionInformationLanguage language { get; set; }

        [XmlIgnore]
        public bool languageSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemInvoicedQuantity
    {
        /// <summary>
        /// A string attribute, omitted when null. The quantity itself goes in Text as the element's
        /// content.
        /// </summary>
        [XmlAttribute]
        public string unitOfMeasure { get; set; }

        [XmlText]
        public string[] Text { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAditionalQuantity
    {
        /// <summary>
        /// Always written. Left unset it writes NUM_CONSUMER_UNITS.
        /// </summary>
        [XmlAttribute]
        public detallistaLineItemAditionalQuantityQuantityType QuantityType { get; set; }

        [XmlText]
        public string[] Text { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemGrossPrice
    {
        /// <summary>
        /// Always written once grossPrice exists, so leaving grossPrice null is the only way to
        /// omit the price.
        /// </summary>
        [XmlElement]
        public decimal Amount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemNetPrice
    {
        [XmlElement]
        public decimal Amount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAdditionalInformation
    {
        [XmlElement]
        public detallistaLineItemAdditionalInformationReferenceIdentification referenceIdentification { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAdditionalInformationReferenceIdentification
    {
        /// <summary>
        /// Single-member enum, so the attribute always reads type="ON".
        /// </summary>
        [XmlAttribute]
        public detallistaLineItemAdditionalInformationReferenceIdentificationType type { get; set; }

        [XmlText]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemCustoms
    {
        [XmlElement]
        public string gln { get; set; }

        [XmlElement]
        public detallistaLineItemCustomsAlternatePartyIdentification alternatePartyIdentification { get; set; }

        /// <summary>
        /// There is no Specified flag here, so the date is always written once this Customs entry
        /// exists. Left unset, it writes the default DateTime's calendar date.
        /// </summary>
        [XmlElement(DataType = "date")]
        public DateTime ReferenceDate { get; set; }

        [XmlElement]
        public detallistaLineItemCustomsNameAndAddress nameAndAddress { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemCustomsAlternatePartyIdentification
    {
        /// <summary>
        /// Single-member enum, so the attribute always reads type="TN".
        /// </summary>
        [XmlAttribute]
        public detallistaLineItemCustomsAlternatePartyIdentificationType type { get; set; }

        [XmlText]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemCustomsNameAndAddress
    {
        [XmlElement]
        public string name { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemLogisticUnits
    {
        [XmlElement]
        public detallistaLineItemLogisticUnitsSerialShippingContainerCode serialShippingContainerCode { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemLogisticUnitsSerialShippingContainerCode
    {
        /// <summary>
        /// Always written. Left unset it writes BJ.
        /// </summary>
        [XmlAttribute]
        public detallistaLineItemLogisticUnitsSerialShippingContainerCodeType type { get; set; }

        [XmlText]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemPalletInformation
    {
        /// <summary>
        /// A string element written verbatim, omitted when null.
        /// </summary>
        [XmlElement]
        public string palletQuantity { get; set; }

        [XmlElement]
        public detallistaLineItemPalletInformationDescription description { get; set; }

        [XmlElement]
        public detallistaLineItemPalletInformationTransport transport { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemPalletInformationDescription
    {
        /// <summary>
        /// Same XmlText array pattern as the other Text members: the strings are joined in order as
        /// the element's content.
        /// </summary>
        [XmlText]
        public string[] Text { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemPalletInformationTransport
    {
        /// <summary>
        /// An enum element with no Specified flag, so it is always written once transport exists.
        /// Left unset it writes PREPAID_BY_SELLER.
        /// </summary>
        [XmlElement]
        public detallistaLineItemPalletInformationTransportMethodOfPayment methodOfPayment { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemLotNumber
    {
        /// <summary>
        /// A date-only attribute, written only while productionDateSpecified is true.
        /// </summary>
        [XmlAttribute(DataType = "date")]
        public DateTime productionDate { get; set; }

        [XmlIgnore]
        public bool productionDateSpecified { get; set; }

        /// <summary>
        /// The lot number itself, written as the lotNumber element's text.
        /// </summary>
        [XmlText]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAllowanceCharge
    {
        /// <summary>
        /// Written only while specialServicesTypeSpecified is true. Its enum has the same members
        /// as the header's.
        /// </summary>
        [XmlElement]
        public detallistaLineItemAllowanceChargeSpecialServicesType specialServicesType { get; set; }

        [XmlIgnore]
        public bool specialServicesTypeSpecified { get; set; }

        [XmlElement]
        public detallistaLineItemAllowanceChargeMonetaryAmountOrPercentage monetaryAmountOrPercentage { get; set; }

        /// <summary>
        /// Always written. Left unset it writes ALLOWANCE_GLOBAL.
        /// </summary>
        [XmlAttribute]
        public detallistaLineItemAllowanceChargeAllowanceChargeType allowanceChargeType { get; set; }

        /// <summary>
        /// Written only while settlementTypeSpecified is true. Setting the flag alone writes
        /// OFF_INVOICE.
        /// </summary>
        [XmlAttribute]
        public detallistaLineItemAllowanceChargeSettlementType settlementType { get; set; }

        [XmlIgnore]
        public bool settlementTypeSpecified { get; set; }

        [XmlAttribute]
        public string sequenceNumber { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAllowanceChargeMonetaryAmountOrPercentage
    {
        /// <summary>
        /// A string written verbatim, and placed before ratePerUnit by the declared order.
        /// </summary>
        [XmlElement]
        public string percentagePerUnit { get; set; }

        [XmlElement]
        public detallistaLineItemAllowanceChargeMonetaryAmountOrPercentageRatePerUnit ratePerUnit { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAllowanceChargeMonetaryAmountOrPercentageRatePerUnit
    {
        /// <summary>
        /// A string written verbatim, with no decimal formatting applied.
        /// </summary>
        [XmlElement]
        public string amountPerUnit { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTradeItemTaxInformation
    {
        /// <summary>
        /// Always written once this entry exists. Left unset it writes GST.
        /// </summary>
        [XmlElement]
        public detallistaLineItemTradeItemTaxInformationTaxTypeDescription taxTypeDescription { get; set; }

        [XmlElement]
        public string referenceNumber { get; set; }

        [XmlElement]
        public detallistaLineItemTradeItemTaxInformationTradeItemTaxAmount tradeItemTaxAmount { get; set; }

        /// <summary>
        /// Written only while taxCategorySpecified is true. Setting the flag alone writes
        /// TRANSFERIDO.
        /// </summary>
        [XmlElement]
        public detallistaLineItemTradeItemTaxInformationTaxCategory taxCategory { get; set; }

        [XmlIgnore]
        public bool taxCategorySpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTradeItemTaxInformationTradeItemTaxAmount
    {
        /// <summary>
        /// Both decimals are always written and keep their scale. For example, 16.00m writes 16.00,
        /// and an unset value writes 0.
        /// </summary>
        [XmlElement]
        public decimal taxPercentage { get; set; }

        [XmlElement]
        public decimal taxAmount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTotalLineAmount
    {
        /// <summary>
        /// grossAmount and netAmount are separate classes, each omitted when null but always
        /// carrying an Amount once created.
        /// </summary>
        [XmlElement]
        public detallistaLineItemTotalLineAmountGrossAmount grossAmount { get; set; }

        [XmlElement]
        public detallistaLineItemTotalLineAmountNetAmount netAmount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTotalLineAmountGrossAmount
    {
        [XmlElement]
        public decimal Amount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTotalLineAmountNetAmount
    {
        [XmlElement]
        public decimal Amount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaTotalAmount
    {
        /// <summary>
        /// Unlike TotalAllowanceCharge.Amount, this has no Specified flag, so it is written
        /// whenever totalAmount exists.
        /// </summary>
        [XmlElement]
        public decimal Amount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaTotalAllowanceCharge
    {
        /// <summary>
        /// Written as an element only while specialServicesTypeSpecified is true.
        /// </summary>
        [XmlElement]
        public detallistaTotalAllowanceChargeSpecialServicesType specialServicesType { get; set; }

        [XmlIgnore]
        public bool specialServicesTypeSpecified { get; set; }

        /// <summary>
        /// Written only while AmountSpecified is true, even if the value is non-zero.
        /// </summary>
        [XmlElement]
        public decimal Amount { get; set; }

        [XmlIgnore]
        public bool AmountSpecified { get; set; }

        /// <summary>
        /// Always written. Left unset it writes ALLOWANCE.
        /// </summary>
        [XmlAttribute]
        public detallistaTotalAllowanceChargeAllowanceOrChargeType allowanceOrChargeType { get; set; }
    }

    /// <summary>
    /// Enum values are written and read by member name. An unassigned property holds value 0, the
    /// first member, so reordering the members changes what an unset property writes.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaCurrencyCurrencyISOCode
    {
        MXN,
        XEU,
        USD,
    }

    /// <summary>
    /// Single-member enum, so the base attribute has one possible value.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaAllowanceChargeMonetaryAmountOrPercentageRateBase
    {
        INVOICE_VALUE,
    }

    /// <summary>
    /// ORIGINAL comes first, so it is what an unset documentStatus writes.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaDocumentStatus
    {
        ORIGINAL,
        COPY,
        REEMPLAZA,
        DELETE,
    }

    /// <summary>
    /// Has the same thirty members, in the same order, as the two other special-services enums. A
    /// numeric cast between them keeps the name only while all three lists stay aligned.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemAllowanceChargeSpecialServicesType
    {
        AA,
        AJ,
        ADO,
        ADT,
        ADS,
        ABZ,
        DA,
        EAA,
        EAB,
        PI,
        TAE,
        SAB,
        RAA,
        PAD,
        FG,
        FA,
        TD,
        TS,
        TX,
        TZ,
        ZZZ,
        VAB,
        UM,
        DI,
        CAC,
        COD,
        FC,
        FI,
        HD,
        QD,
    }

    /// <summary>
    /// AAB comes first, so it is the default code of a special instruction.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaSpecialInstructionCode
    {
        AAB,
        DUT,
        PUR,
        ZZZ,
    }

    /// <summary>
    /// AAE comes first and is what an unset type writes. Member names are written verbatim as the
    /// attribute value.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaReferenceIdentificationType
    {
        AAE,
        CK,
        ACE,
        ATZ,
        DQ,
        IV,
        ON,
        AWR,
    }

    /// <summary>
    /// A single member, so the order reference type can only be ON.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaOrderIdentificationReferenceIdentificationType
    {
        ON,
    }

    /// <summary>
    /// GST comes first, so it is what an unset taxTypeDescription writes.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemTradeItemTaxInformationTaxTypeDescription
    {
        GST,
        VAT,
        LAC,
        AAA,
        ADD,
        FRE,
        LOC,
        STT,
        OTH,
    }

    /// <summary>
    /// Its members match detallistaLineItemAllowanceChargeAllowanceChargeType, but it is a separate
    /// type, so values move between the two only by name or by cast.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaAllowanceChargeAllowanceChargeType
    {
        ALLOWANCE_GLOBAL,
        CHARGE_GLOBAL,
    }

    /// <summary>
    /// VA comes first and is the default type of the invoice creator's alternate identification.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaInvoiceCreatorAlternatePartyIdentificationType
    {
        VA,
        IA,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDueTimePeriod
    {
        DAYS,
    }

    /// <summary>
    /// INVOICE comes first, so it is what an unset entityType writes.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaRequestForPaymentIdentificationEntityType
    {
        INVOICE,
        DEBIT_NOTE,
        CREDIT_NOTE,
        LEASE_RECEIPT,
        HONORARY_RECEIPT,
        PARTIAL_INVOICE,
        TRANSPORT_DOCUMENT,
        AUTO_INVOICE,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaPaymentTermsPaymentTermsEvent
    {
        DATE_OF_INVOICE,
        EFFECTIVE_DATE,
    }

    /// <summary>
    /// IncludeInSchema = false keeps this enum out of any schema exported from these classes. Its
    /// member names must equal the element names declared on detallistaShipToNameAndAddress.Items,
    /// because the serializer pairs them by name. Member order has no effect on the output; the
    /// order of the Items array does.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista", IncludeInSchema = false)]
    public enum ItemsChoiceType
    {
        city,
        name,
        postalCode,
        streetAddressOne,
    }

    /// <summary>
    /// BASIC_NET comes first, so it is the default netPaymentTermsType.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaPaymentTermsNetPaymentNetPaymentTermsType
    {
        BASIC_NET,
        END_OF_MONTH,
        BASIC_DISCOUNT_OFFERED,
    }

    /// <summary>
    /// NUM_CONSUMER_UNITS comes first, so it is the default QuantityType.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemAditionalQuantityQuantityType
    {
        NUM_CONSUMER_UNITS,
        FREE_GOODS,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemCustomsAlternatePartyIdentificationType
    {
        TN,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemLogisticUnitsSerialShippingContainerCodeType
    {
        BJ,
        SRV,
    }

    /// <summary>
    /// A single member, so the attribute carries no choice; only its Specified flag matters.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaPaymentTermsPaymentTermsRelationTime
    {
        REFERENCE_AFTER,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemAdditionalInformationReferenceIdentificationType
    {
        ON,
    }

    /// <summary>
    /// The first member, SELLER_ASSIGNED_IDENTIFIER_FOR_A_PARTY, is what an unset seller
    /// identification type writes.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaSellerAlternatePartyIdentificationType
    {
        SELLER_ASSIGNED_IDENTIFIER_FOR_A_PARTY,
        IEPS_REFERENCE,
    }

    /// <summary>
    /// The line-level settlement values differ from the header's
    /// detallistaAllowanceChargeSettlementType, and OFF_INVOICE sits at a different position in
    /// each.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemAllowanceChargeSettlementType
    {
        OFF_INVOICE,
        CHARGE_TO_BE_PAID_BY_VENDOR,
        CHARGE_TO_BE_PAID_BY_CUSTOMER,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemAlternateTradeItemIdentificationType
    {
        BUYER_ASSIGNED,
        SUPPLIER_ASSIGNED,
        SERIAL_NUMBER,
        GLOBAL_TRADE_ITEM_IDENTIFICATION,
    }

    /// <summary>
    /// BILL_BACK comes first and is always written when the header settlementType is left unset.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaAllowanceChargeSettlementType
    {
        BILL_BACK,
        OFF_INVOICE,
    }

    /// <summary>
    /// PREPAID_BY_SELLER comes first, so it is the default methodOfPayment.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemPalletInformationTransportMethodOfPayment
    {
        PREPAID_BY_SELLER,
        PAID_BY_BUYER,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaTotalAllowanceChargeAllowanceOrChargeType
    {
        ALLOWANCE,
        CHARGE,
    }

    /// <summary>
    /// Each value chosen in detallistaCurrency.currencyFunction is written as its own element
    /// holding one of these names.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaCurrencyCurrencyFunction
    {
        BILLING_CURRENCY,
        PRICE_CURRENCY,
        PAYMENT_CURRENCY,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemAllowanceChargeAllowanceChargeType
    {
        ALLOWANCE_GLOBAL,
        CHARGE_GLOBAL,
    }

    /// <summary>
    /// Only written when languageSpecified is true. ES comes first, so it is the default value.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemTradeItemDescriptionInformationLanguage
    {
        ES,
        EN,
    }

    /// <summary>
    /// TRANSFERIDO comes first and is written when taxCategorySpecified is set without assigning a
    /// value.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemTradeItemTaxInformationTaxCategory
    {
        TRANSFERIDO,
        RETENIDO,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaTotalAllowanceChargeSpecialServicesType
    {
        AA,
        AJ,
        ADO,
        ADT,
        ADS,
        ABZ,
        DA,
        EAA,
        EAB,
        PI,
        TAE,
        SAB,
        RAA,
        PAD,
        FG,
        FA,
        TD,
        TS,
        TX,
        TZ,
        ZZZ,
        VAB,
        UM,
        DI,
        CAC,
        COD,
        FC,
        FI,
        HD,
        QD,
    }

    /// <summary>
    /// ALLOWANCE_BY_PAYMENT_ON_TIME comes first, so it is the default discountType.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaPaymentTermsDiscountPaymentDiscountType
    {
        ALLOWANCE_BY_PAYMENT_ON_TIME,
        SANCTION,
    }

    /// <summary>
    /// Kept in the same member order as the two other special-services enums. Adding or moving a
    /// member in only one list breaks any cast between them.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaAllowanceChargeSpecialServicesType
    {
        AA,
        AJ,
        ADO,
        ADT,
        ADS,
        ABZ,
        DA,
        EAA,
        EAB,
        PI,
        TAE,
        SAB,
        RAA,
        PAD,
        FG,
        FA,
        TD,
        TS,
        TX,
        TZ,
        ZZZ,
        VAB,
        UM,
        DI,
        CAC,
        COD,
        FC,
        FI,
        HD,
        QD,
    }

}
