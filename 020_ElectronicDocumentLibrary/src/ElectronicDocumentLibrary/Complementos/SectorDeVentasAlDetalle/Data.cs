/*
 * Is the root object of the retail-sector complement. It holds four string attributes, then the
 * header elements, the line items and the totals, and each nested part is its own object. The
 * private constructor creates every member. Nested members get their tag names and the
 * "detallista:" prefix there, independent of the nameSpace passed to NewEntity. NewEntity sets the
 * root's tag name, registers every member in ObjectList, applies the namespace argument and clears
 * everything. Some members are lists and some are single objects. Buyer and Seller, for example,
 * appear once, while SpecialInstruction, Customs, Currency and AllowanceCharge can repeat.
 */
using System;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    public class Data : ObjectBase
    {
        #region Propiedades

        /// <summary>
        /// The attributes are stored under the names type, contentVersion, documentStructureVersion
        /// and documentStatus.
        /// </summary>
        public FieldString Type { get; private set; }
        public FieldString ContentVersion { get; private set; }
        public FieldString DocumentStructureVersion { get; private set; }
        public FieldString DocumentStatus { get; private set; }

        /// <summary>
        /// The header elements start here; the properties typed as *List hold repeating elements.
        /// </summary>
        public Header.RequestForPaymentIdentification RequestForPaymentIdentification { get; private set; }
        public Header.SpecialInstructionList SpecialInstruction { get; private set; }
        public Header.OrderIdentification OrderIdentification { get; private set; }
        public Header.AdditionalInformation AdditionalInformation { get; private set; }
        public Header.DeliveryNote DeliveryNote { get; private set; }
        public Header.Buyer Buyer { get; private set; }
        public Header.Seller Seller { get; private set; }
        public Header.ShipTo ShipTo { get; private set; }
        public Header.InvoiceCreator InvoiceCreator { get; private set; }
        /// <summary>
        /// The Customs entries are a GLNList, tagged "Customs".
        /// </summary>
        public Header.GLNList Customs { get; private set; }
        public Header.CurrencyList Currency { get; private set; }
        public Header.PaymentTerms PaymentTerms { get; private set; }
        public Header.AllowanceChargeList AllowanceCharge { get; private set; }

        /// <summary>
        /// LineItem holds the document's line items as one list.
        /// </summary>
        public Lines.LineItemList LineItem { get; private set; }

        /// <summary>
        /// TotalAmount is a single object, and TotalAllowanceCharge holds repeating entries.
        /// </summary>
        public TotalAmount TotalAmount { get; private set; }
        public TotalAllowanceChargeList TotalAllowanceCharge { get; private set; }
        #endregion

        #region Métodos de clase

        /// <summary>
        /// Every member is registered, the attribute fields first, then the header parts, the lines
        /// and the totals. A member added to the class but not listed here would be missed by
        /// anything the base class does with ObjectList, such as Clear.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(Type);
            ObjectList.Add(ContentVersion);
            ObjectList.Add(DocumentStructureVersion);
            ObjectList.Add(DocumentStatus);

            ObjectList.Add(RequestForPaymentIdentification);
            ObjectList.Add(SpecialInstruction);
            ObjectList.Add(OrderIdentification);
            ObjectList.Add(AdditionalInformation);
            ObjectList.Add(DeliveryNote);
            ObjectList.Add(Buyer);
            ObjectList.Add(Seller);
            ObjectList.Add(ShipTo);
            ObjectList.Add(InvoiceCreator);
            ObjectList.Add(Customs);
            ObjectList.Add(Currency);
            ObjectList.Add(PaymentTerms);
            ObjectList.Add(AllowanceCharge);
            ObjectList.Add(LineItem);
            ObjectList.Add(TotalAmount);
            ObjectList.Add(TotalAllowanceCharge);
        }
        #endregion

        #region Constructor

        private Data()
        {
            Type = FieldString.NewEntity("type");
            ContentVersion = FieldString.NewEntity("contentVersion");
            DocumentStructureVersion = FieldString.NewEntity("documentStructureVersion");
            DocumentStatus = FieldString.NewEntity("documentStatus");

            // Tag names mix lower and upper case initials (requestForPaymentIdentification against
            // AdditionalInformation). XML names are case-sensitive, so each name must be kept
            // exactly as it is.
            RequestForPaymentIdentification = Header.RequestForPaymentIdentification.NewEntity("requestForPaymentIdentification", "detallista:");
            SpecialInstruction = Header.SpecialInstructionList.NewEntity("specialInstruction", "detallista:");
            OrderIdentification = Header.OrderIdentification.NewEntity("orderIdentification", "detallista:");
            AdditionalInformation = Header.AdditionalInformation.NewEntity("AdditionalInformation", "detallista:");

            DeliveryNote = Header.DeliveryNote.NewEntity("DeliveryNote", "detallista:");
            Buyer = Header.Buyer.NewEntity("buyer", "detallista:");
            Seller = Header.Seller.NewEntity("seller", "detallista:");
            ShipTo = Header.ShipTo.NewEntity("shipTo", "detallista:");
            InvoiceCreator = Header.InvoiceCreator.NewEntity("InvoiceCreator", "detallista:");
            Customs = Header.GLNList.NewEntity("Customs", "detallista:");
            Currency = Header.CurrencyList.NewEntity("currency", "detallista:");
            PaymentTerms = Header.PaymentTerms.NewEntity("paymentTerms", "detallista:");
            AllowanceCharge = Header.AllowanceChargeList.NewEntity("allowanceCharge", "detallista:");

            LineItem = Lines.LineItemList.NewEntity("lineItem", "detallista:");

            // TotalAmount names both the property and its type; the static NewEntity call resolves
            // to the type.
            TotalAmount = TotalAmount.NewEntity("totalAmount", "detallista:");
            TotalAllowanceCharge = TotalAllowanceChargeList.NewEntity("TotalAllowanceCharge", "detallista:");
        }
        #endregion

        #region Métodos estáticos

        public static Data NewEntity(string tagName, string nameSpace)
        {
            var self = new Data { TagNameField = tagName };
            self.AddToCleanList();
            // The namespace argument applies to the root; the nested members keep the prefix set
            // in the constructor.
            self.SetNameSpace(nameSpace);
            self.Clear();
            return self;
        }
        #endregion
    }
}
