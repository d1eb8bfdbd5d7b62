// Classes of the Detallista complement (detallista.xsd, http://www.sat.gob.mx/detallista): only the nodes,
// attributes and catalogue values the facades of this part use, with the XML serialisation the
// schema gives them (attributes, elements, list wrappers).
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace FenlaTix.Complementos.Comprobante.Detallista
{
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemInvoicedQuantity
    {
        [XmlElement("Text")]
        public string[] Text { get; set; }

        [XmlAttribute]
        public string unitOfMeasure { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemPalletInformationTransport
    {
        [XmlAttribute]
        public detallistaLineItemPalletInformationTransportMethodOfPayment methodOfPayment { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTradeItemTaxInformationTradeItemTaxAmount
    {
        [XmlAttribute]
        public decimal taxAmount { get; set; }

        [XmlAttribute]
        public decimal taxPercentage { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemNetPrice
    {
        [XmlAttribute]
        public decimal Amount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaShipToNameAndAddress
    {
        [XmlElement("Items")]
        public string[] Items { get; set; }

        [XmlElement("ItemsElementName")]
        public ItemsChoiceType[] ItemsElementName { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAdditionalInformationReferenceIdentification
    {
        [XmlAttribute]
        public detallistaLineItemAdditionalInformationReferenceIdentificationType type { get; set; }

        [XmlAttribute]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaPaymentTerms
    {
        [XmlAttribute]
        public detallistaPaymentTermsPaymentTermsRelationTime PaymentTermsRelationTime { get; set; }

        [XmlIgnore]
        public bool PaymentTermsRelationTimeSpecified { get; set; }

        [XmlAttribute]
        public detallistaPaymentTermsPaymentTermsEvent paymentTermsEvent { get; set; }

        [XmlElement]
        public detallistaPaymentTermsNetPayment netPayment { get; set; }

        [XmlElement]
        public detallistaPaymentTermsDiscountPayment discountPayment { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/detallista", IsNullable = false)]
    public class detallista
    {
        [XmlElement("TotalAllowanceCharge")]
        public detallistaTotalAllowanceCharge[] TotalAllowanceCharge { get; set; }

        [XmlElement]
        public detallistaTotalAmount totalAmount { get; set; }

        [XmlElement("specialInstruction")]
        public detallistaSpecialInstruction[] specialInstruction { get; set; }

        [XmlElement]
        public detallistaOrderIdentification orderIdentification { get; set; }

        [XmlElement("AdditionalInformation")]
        public detallistaReferenceIdentification[] AdditionalInformation { get; set; }

        [XmlElement]
        public detallistaDeliveryNote DeliveryNote { get; set; }

        [XmlElement]
        public detallistaShipTo shipTo { get; set; }

        [XmlElement("Customs")]
        public detallistaCustoms[] Customs { get; set; }

        [XmlElement("currency")]
        public detallistaCurrency[] currency { get; set; }

        [XmlElement("allowanceCharge")]
        public detallistaAllowanceCharge[] allowanceCharge { get; set; }

        [XmlElement("lineItem")]
        public detallistaLineItem[] lineItem { get; set; }

        [XmlElement]
        public detallistaBuyer buyer { get; set; }

        [XmlElement]
        public detallistaSeller seller { get; set; }

        [XmlElement]
        public detallistaInvoiceCreator InvoiceCreator { get; set; }

        [XmlElement]
        public detallistaPaymentTerms paymentTerms { get; set; }

        [XmlAttribute]
        public string type { get; set; }

        [XmlAttribute]
        public string documentStructureVersion { get; set; }

        [XmlAttribute]
        public detallistaDocumentStatus documentStatus { get; set; }

        [XmlAttribute]
        public string contentVersion { get; set; }

        [XmlElement]
        public detallistaRequestForPaymentIdentification requestForPaymentIdentification { get; set; }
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
    public class detallistaDeliveryNote
    {
        [XmlElement("referenceIdentification")]
        public string[] referenceIdentification { get; set; }

        [XmlAttribute]
        public DateTime ReferenceDate { get; set; }

        [XmlIgnore]
        public bool ReferenceDateSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaTotalAmount
    {
        [XmlAttribute]
        public decimal Amount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemPalletInformationDescription
    {
        [XmlElement("Text")]
        public string[] Text { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaInvoiceCreatorAlternatePartyIdentification
    {
        [XmlAttribute]
        public detallistaInvoiceCreatorAlternatePartyIdentificationType type { get; set; }

        [XmlAttribute]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemCustoms
    {
        [XmlElement]
        public detallistaLineItemCustomsAlternatePartyIdentification alternatePartyIdentification { get; set; }

        [XmlAttribute]
        public string gln { get; set; }

        [XmlElement]
        public detallistaLineItemCustomsNameAndAddress nameAndAddress { get; set; }

        [XmlAttribute]
        public DateTime ReferenceDate { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaRequestForPaymentIdentification
    {
        [XmlAttribute]
        public detallistaRequestForPaymentIdentificationEntityType entityType { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaBuyer
    {
        [XmlAttribute]
        public string gln { get; set; }

        [XmlElement]
        public detallistaBuyerContactInformation contactInformation { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTotalLineAmountGrossAmount
    {
        [XmlAttribute]
        public decimal Amount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaCustoms
    {
        [XmlAttribute]
        public string gln { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaAllowanceChargeMonetaryAmountOrPercentageRate
    {
        [XmlAttribute]
        public decimal percentage { get; set; }

        [XmlAttribute]
        public detallistaAllowanceChargeMonetaryAmountOrPercentageRateBase @base { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaSeller
    {
        [XmlAttribute]
        public string gln { get; set; }

        [XmlElement]
        public detallistaSellerAlternatePartyIdentification alternatePartyIdentification { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaPaymentTermsNetPayment
    {
        [XmlAttribute]
        public detallistaPaymentTermsNetPaymentNetPaymentTermsType netPaymentTermsType { get; set; }

        [XmlElement]
        public detallistaPaymentTermsNetPaymentPaymentTimePeriod paymentTimePeriod { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaReferenceIdentification
    {
        [XmlAttribute]
        public string Value { get; set; }

        [XmlAttribute]
        public detallistaReferenceIdentificationType type { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaAllowanceCharge
    {
        [XmlAttribute]
        public detallistaAllowanceChargeAllowanceChargeType allowanceChargeType { get; set; }

        [XmlElement]
        public detallistaAllowanceChargeMonetaryAmountOrPercentage monetaryAmountOrPercentage { get; set; }

        [XmlAttribute]
        public string sequenceNumber { get; set; }

        [XmlAttribute]
        public detallistaAllowanceChargeSettlementType settlementType { get; set; }

        [XmlAttribute]
        public detallistaAllowanceChargeSpecialServicesType specialServicesType { get; set; }

        [XmlIgnore]
        public bool specialServicesTypeSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTotalLineAmountNetAmount
    {
        [XmlAttribute]
        public decimal Amount { get; set; }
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
    public class detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDue
    {
        [XmlAttribute]
        public detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDueTimePeriod timePeriod { get; set; }

        [XmlAttribute]
        public string value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAllowanceChargeMonetaryAmountOrPercentage
    {
        [XmlAttribute]
        public string percentagePerUnit { get; set; }

        [XmlElement]
        public detallistaLineItemAllowanceChargeMonetaryAmountOrPercentageRatePerUnit ratePerUnit { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemLotNumber
    {
        [XmlAttribute]
        public DateTime productionDate { get; set; }

        [XmlIgnore]
        public bool productionDateSpecified { get; set; }

        [XmlAttribute]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAlternateTradeItemIdentification
    {
        [XmlElement("Text")]
        public string[] Text { get; set; }

        [XmlAttribute]
        public detallistaLineItemAlternateTradeItemIdentificationType type { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAllowanceChargeMonetaryAmountOrPercentageRatePerUnit
    {
        [XmlAttribute]
        public string amountPerUnit { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaInvoiceCreatorNameAndAddress
    {
        [XmlAttribute]
        public string city { get; set; }

        [XmlAttribute]
        public string name { get; set; }

        [XmlAttribute]
        public string postalCode { get; set; }

        [XmlAttribute]
        public string streetAddressOne { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemPalletInformation
    {
        [XmlElement]
        public detallistaLineItemPalletInformationDescription description { get; set; }

        [XmlAttribute]
        public string palletQuantity { get; set; }

        [XmlElement]
        public detallistaLineItemPalletInformationTransport transport { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemCustomsAlternatePartyIdentification
    {
        [XmlAttribute]
        public detallistaLineItemCustomsAlternatePartyIdentificationType type { get; set; }

        [XmlAttribute]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaCurrency
    {
        [XmlAttribute]
        public detallistaCurrencyCurrencyISOCode currencyISOCode { get; set; }

        [XmlAttribute]
        public decimal rateOfChange { get; set; }

        [XmlIgnore]
        public bool rateOfChangeSpecified { get; set; }

        [XmlElement("currencyFunction")]
        public detallistaCurrencyCurrencyFunction[] currencyFunction { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaInvoiceCreator
    {
        [XmlAttribute]
        public string gln { get; set; }

        [XmlElement]
        public detallistaInvoiceCreatorNameAndAddress nameAndAddress { get; set; }

        [XmlElement]
        public detallistaInvoiceCreatorAlternatePartyIdentification alternatePartyIdentification { get; set; }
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
    public class detallistaShipTo
    {
        [XmlAttribute]
        public string gln { get; set; }

        [XmlElement]
        public detallistaShipToNameAndAddress nameAndAddress { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemGrossPrice
    {
        [XmlAttribute]
        public decimal Amount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAditionalQuantity
    {
        [XmlAttribute]
        public detallistaLineItemAditionalQuantityQuantityType QuantityType { get; set; }

        [XmlElement("Text")]
        public string[] Text { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTradeItemTaxInformation
    {
        [XmlAttribute]
        public string referenceNumber { get; set; }

        [XmlAttribute]
        public detallistaLineItemTradeItemTaxInformationTaxCategory taxCategory { get; set; }

        [XmlIgnore]
        public bool taxCategorySpecified { get; set; }

        [XmlAttribute]
        public detallistaLineItemTradeItemTaxInformationTaxTypeDescription taxTypeDescription { get; set; }

        [XmlElement]
        public detallistaLineItemTradeItemTaxInformationTradeItemTaxAmount tradeItemTaxAmount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaPaymentTermsDiscountPayment
    {
        [XmlAttribute]
        public detallistaPaymentTermsDiscountPaymentDiscountType discountType { get; set; }

        [XmlAttribute]
        public string percentage { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemAllowanceCharge
    {
        [XmlAttribute]
        public detallistaLineItemAllowanceChargeAllowanceChargeType allowanceChargeType { get; set; }

        [XmlElement]
        public detallistaLineItemAllowanceChargeMonetaryAmountOrPercentage monetaryAmountOrPercentage { get; set; }

        [XmlAttribute]
        public string sequenceNumber { get; set; }

        [XmlAttribute]
        public detallistaLineItemAllowanceChargeSettlementType settlementType { get; set; }

        [XmlIgnore]
        public bool settlementTypeSpecified { get; set; }

        [XmlAttribute]
        public detallistaLineItemAllowanceChargeSpecialServicesType specialServicesType { get; set; }

        [XmlIgnore]
        public bool specialServicesTypeSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaBuyerContactInformationPersonOrDepartmentName
    {
        [XmlAttribute]
        public string text { get; set; }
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
    public class detallistaOrderIdentificationReferenceIdentification
    {
        [XmlAttribute]
        public string Value { get; set; }

        [XmlAttribute]
        public detallistaOrderIdentificationReferenceIdentificationType type { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaOrderIdentification
    {
        [XmlAttribute]
        public DateTime ReferenceDate { get; set; }

        [XmlIgnore]
        public bool ReferenceDateSpecified { get; set; }

        [XmlElement("referenceIdentification")]
        public detallistaOrderIdentificationReferenceIdentification[] referenceIdentification { get; set; }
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
    public class detallistaLineItemTotalLineAmount
    {
        [XmlElement]
        public detallistaLineItemTotalLineAmountGrossAmount grossAmount { get; set; }

        [XmlElement]
        public detallistaLineItemTotalLineAmountNetAmount netAmount { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItem
    {
        [XmlElement("tradeItemTaxInformation")]
        public detallistaLineItemTradeItemTaxInformation[] tradeItemTaxInformation { get; set; }

        [XmlElement]
        public detallistaLineItemAdditionalInformation AdditionalInformation { get; set; }

        [XmlElement]
        public detallistaLineItemGrossPrice grossPrice { get; set; }

        [XmlElement]
        public detallistaLineItemNetPrice netPrice { get; set; }

        [XmlAttribute]
        public string number { get; set; }

        [XmlAttribute]
        public string type { get; set; }

        [XmlElement("aditionalQuantity")]
        public detallistaLineItemAditionalQuantity[] aditionalQuantity { get; set; }

        [XmlElement("allowanceCharge")]
        public detallistaLineItemAllowanceCharge[] allowanceCharge { get; set; }

        [XmlElement("alternateTradeItemIdentification")]
        public detallistaLineItemAlternateTradeItemIdentification[] alternateTradeItemIdentification { get; set; }

        [XmlElement("Customs")]
        public detallistaLineItemCustoms[] Customs { get; set; }

        [XmlElement("extendedAttributes")]
        public detallistaLineItemLotNumber[] extendedAttributes { get; set; }

        [XmlElement]
        public detallistaLineItemInvoicedQuantity invoicedQuantity { get; set; }

        [XmlElement]
        public detallistaLineItemLogisticUnits LogisticUnits { get; set; }

        [XmlElement]
        public detallistaLineItemPalletInformation palletInformation { get; set; }

        [XmlElement]
        public detallistaLineItemTotalLineAmount totalLineAmount { get; set; }

        [XmlElement]
        public detallistaLineItemTradeItemDescriptionInformation tradeItemDescriptionInformation { get; set; }

        [XmlElement]
        public detallistaLineItemTradeItemIdentification tradeItemIdentification { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaSpecialInstruction
    {
        [XmlAttribute]
        public detallistaSpecialInstructionCode code { get; set; }

        [XmlElement("text")]
        public string[] text { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTradeItemDescriptionInformation
    {
        [XmlAttribute]
        public detallistaLineItemTradeItemDescriptionInformationLanguage language { get; set; }

        [XmlIgnore]
        public bool languageSpecified { get; set; }

        [XmlAttribute]
        public string longText { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaTotalAllowanceCharge
    {
        [XmlAttribute]
        public detallistaTotalAllowanceChargeAllowanceOrChargeType allowanceOrChargeType { get; set; }

        [XmlAttribute]
        public decimal Amount { get; set; }

        [XmlIgnore]
        public bool AmountSpecified { get; set; }

        [XmlAttribute]
        public detallistaTotalAllowanceChargeSpecialServicesType specialServicesType { get; set; }

        [XmlIgnore]
        public bool specialServicesTypeSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemTradeItemIdentification
    {
        [XmlAttribute]
        public string gtin { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemCustomsNameAndAddress
    {
        [XmlAttribute]
        public string name { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaLineItemLogisticUnitsSerialShippingContainerCode
    {
        [XmlAttribute]
        public detallistaLineItemLogisticUnitsSerialShippingContainerCodeType type { get; set; }

        [XmlAttribute]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/detallista")]
    public class detallistaSellerAlternatePartyIdentification
    {
        [XmlAttribute]
        public detallistaSellerAlternatePartyIdentificationType type { get; set; }

        [XmlAttribute]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaCurrencyCurrencyISOCode
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaAllowanceChargeMonetaryAmountOrPercentageRateBase
    {
        INVOICE_VALUE,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaDocumentStatus
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemAllowanceChargeSpecialServicesType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaSpecialInstructionCode
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaReferenceIdentificationType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaOrderIdentificationReferenceIdentificationType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemTradeItemTaxInformationTaxTypeDescription
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaAllowanceChargeAllowanceChargeType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaInvoiceCreatorAlternatePartyIdentificationType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDueTimePeriod
    {
        DAYS,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaRequestForPaymentIdentificationEntityType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaPaymentTermsPaymentTermsEvent
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum ItemsChoiceType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaPaymentTermsNetPaymentNetPaymentTermsType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemAditionalQuantityQuantityType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemCustomsAlternatePartyIdentificationType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemLogisticUnitsSerialShippingContainerCodeType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaPaymentTermsPaymentTermsRelationTime
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemAdditionalInformationReferenceIdentificationType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaSellerAlternatePartyIdentificationType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemAllowanceChargeSettlementType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemAlternateTradeItemIdentificationType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaAllowanceChargeSettlementType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemPalletInformationTransportMethodOfPayment
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaTotalAllowanceChargeAllowanceOrChargeType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaCurrencyCurrencyFunction
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemAllowanceChargeAllowanceChargeType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemTradeItemDescriptionInformationLanguage
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaLineItemTradeItemTaxInformationTaxCategory
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaTotalAllowanceChargeSpecialServicesType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaPaymentTermsDiscountPaymentDiscountType
    {
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/detallista")]
    public enum detallistaAllowanceChargeSpecialServicesType
    {
    }

}
