/*
 * Fills a field list for the retail-sector complement, with one method per element type.
 * SectorDeVentasAlDetalle adds four fields: the document type, the content version, the structure
 * version and the status, in that order. Every other method clears the list and adds nothing, so a
 * caller that uses one of them ends up with an empty list.
 */
using System;
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header;
using ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    public static class DataDocument10
    {
        #region ***Methods***

        /// <summary>
        /// Clearing first means the list ends up holding exactly these four fields, whatever it
        /// held before.
        /// </summary>
        public static void SectorDeVentasAlDetalle(List<FieldBase> fieldList, Data data)
        {
            fieldList.Clear();
            fieldList.Add(data.Type);
            fieldList.Add(data.ContentVersion);
            fieldList.Add(data.DocumentStructureVersion);
            fieldList.Add(data.DocumentStatus);
        }

        /// <summary>
        /// Reads no member of the element it receives, and the list is empty on return.
        /// </summary>
        public static void SpecialInstruction(List<FieldBase> fieldList, SpecialInstruction specialInstruction)
        {
            fieldList.Clear();
        }

        /// <summary>
        /// Takes the Header.ReferenceIdentification type. The Lines type of the same name is
        /// handled by ReferenceIdentificationLine.
        /// </summary>
        public static void ReferenceIdentification(List<FieldBase> fieldList, Header.ReferenceIdentification referenceIdentification)
        {
            fieldList.Clear();
        }

        public static void AlternatePartyIdentification(List<FieldBase> fieldList, AlternatePartyIdentification alternatePartyIdentification)
        {
            fieldList.Clear();
        }

        public static void Currency(List<FieldBase> fieldList, Currency currency)
        {
            fieldList.Clear();
        }

        public static void PaymentTerms(List<FieldBase> fieldList, PaymentTerms paymentTerms)
        {
            fieldList.Clear();
        }

        public static void NetPayment(List<FieldBase> fieldList, NetPayment netPayment)
        {
            fieldList.Clear();
        }

        public static void TimePeriodDue(List<FieldBase> fieldList, TimePeriodDue timePeriodDue)
        {
            fieldList.Clear();
        }

        public static void DiscountPayment(List<FieldBase> fieldList, DiscountPayment discountPayment)
        {
            fieldList.Clear();
        }

        /// <summary>
        /// Takes the Header.AllowanceCharge type. The Lines type of the same name is handled by
        /// AllowanceChargeLine.
        /// </summary>
        public static void AllowanceCharge(List<FieldBase> fieldList, Header.AllowanceCharge allowanceCharge)
        {
            fieldList.Clear();
        }

        public static void Rate(List<FieldBase> fieldList, Rate rate)
        {
            fieldList.Clear();
        }

        /// <summary>
        /// Like the header methods above, the line-item methods only clear the list and read
        /// nothing from their argument.
        /// </summary>
        public static void LineItem(List<FieldBase> fieldList, LineItem lineItem)
        {
            fieldList.Clear();
        }

        public static void AlternateTradeItemIdentification(List<FieldBase> fieldList, AlternateTradeItemIdentification alternateTradeItemIdentification)
        {
            fieldList.Clear();
        }

        public static void TradeItemDescriptionInformation(List<FieldBase> fieldList, TradeItemDescriptionInformation tradeItemDescriptionInformation)
        {
            fieldList.Clear();
        }

        public static void InvoicedQuantity(List<FieldBase> fieldList, InvoicedQuantity invoicedQuantity)
        {
            fieldList.Clear();
        }

        public static void AditionalQuantity(List<FieldBase> fieldList, AditionalQuantity aditionalQuantity)
        {
            fieldList.Clear();
        }

        /// <summary>
        /// Named with a Line suffix because it takes Lines.ReferenceIdentification, not the header
        /// type. Like its header counterpart, it only clears the list.
        /// </summary>
        public static void ReferenceIdentificationLine(List<FieldBase> fieldList, Lines.ReferenceIdentification referenceIdentification)
        {
            fieldList.Clear();
        }

        public static void SerialShippingContainerCode(List<FieldBase> fieldList, SerialShippingContainerCode serialShippingContainerCode)
        {
            fieldList.Clear();
        }

        public static void Description(List<FieldBase> fieldList, Description description)
        {
            fieldList.Clear();
        }

        public static void LotNumber(List<FieldBase> fieldList, LotNumber lotNumber)
        {
            fieldList.Clear();
        }

        /// <summary>
        /// Takes Lines.AllowanceCharge, as distinct from the header type. Its only effect is to
        /// empty the list.
        /// </summary>
        public static void AllowanceChargeLine(List<FieldBase> fieldList, Lines.AllowanceCharge allowanceCharge)
        {
            fieldList.Clear();
        }

        /// <summary>
        /// Also leaves the list empty, so nothing from the total is added.
        /// </summary>
        public static void TotalAllowanceCharge(List<FieldBase> fieldList, TotalAllowanceCharge totalAllowanceCharge)
        {
            fieldList.Clear();
        }

        #endregion
    }
}
