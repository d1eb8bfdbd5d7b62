/*
 * Builds one pipe-delimited line of the monthly report for a single document. BuildText first
 * gathers the customs entries into three comma-separated lists: import numbers, entry dates and
 * customs offices. It then writes RFC, series, folio, approval year and number, date, amount, VAT,
 * status, nature and the three lists into the shared Text builder, ending with a line terminator.
 * The builder is reset before writing, so each call returns only its own line.
 */
#region using directives

using System;

#endregion

namespace ElectronicDocumentLibrary.ReporteMensual
{
    internal class Save20 : Save10
    {
        #region Constructors

        private Save20()
        { }

        #endregion Constructors

        #region Methods

        protected override string BuildText(ReportInformation reportInformation, StatusType status)
        {
            string aduana = string.Empty;
            string fechaEntrada = string.Empty;
            string numeroPedimento = string.Empty;
            // Entries are taken in order. The loop stops at the first entry that would push a list
            // past its limit, so that entry and every later one are left out.
            for(int index = 0; index < reportInformation.InformacionAduanera.Count; index++)
            {
                InformacionAduanera informacionAduanera = reportInformation.InformacionAduanera[index];
                // Pads the number on the left with zeros up to InternalPosicionesPedimento
                // characters. With a width of 7, "1234" becomes "0001234".
                string numeroPedimentoToAdd = Shared.StringManage.StringOfChar('0',
                                                                               InternalPosicionesPedimento -
                                                                               informacionAduanera.Numero.AsString().
                                                                                   Length) +
                                              informacionAduanera.Numero.AsString();
                if(numeroPedimentoToAdd.Length > InternalPosicionesPedimento)
                    numeroPedimentoToAdd = numeroPedimentoToAdd.Substring(1, InternalPosicionesPedimento);
                // The limits 301, 351 and 601 apply to the number, date and customs office lists.
                // The check counts the new text but not the comma added after it.
                if(numeroPedimento.Length + numeroPedimentoToAdd.Length > 301 ||
                   fechaEntrada.Length + informacionAduanera.Fecha.AsString().Length > 351 ||
                   aduana.Length + informacionAduanera.Aduana.AsString().Length > 601)
                {
                    break;
                }
                numeroPedimento += numeroPedimentoToAdd + ',';
                fechaEntrada += informacionAduanera.Fecha.AsString() + ',';
                aduana += informacionAduanera.Aduana.AsString() + ',';
            }

            if(reportInformation.InformacionAduanera.Count > 0)
            {
                // Removes the trailing comma that the loop leaves on each list.
                numeroPedimento = numeroPedimento.Substring(0, numeroPedimento.Length - 1);
                fechaEntrada = fechaEntrada.Substring(0, fechaEntrada.Length - 1);
                aduana = aduana.Substring(0, aduana.Length - 1);
            }

            // An unset VAT amount leaves an empty field between two pipes.
            string importeIva = reportInformation.ImporteIVA.IsAssigned
                                    ? reportInformation.ImporteIVA.AsString()
                                    : string.Empty;
            Text.Length = 0;
            Text.Append('|');
            Text.Append(reportInformation.RFC.AsString());
            Text.Append('|');
            Text.Append(reportInformation.Serie.AsString());
            Text.Append('|');
            Text.Append(reportInformation.Folio.AsString());
            Text.Append('|');
            Text.Append(reportInformation.AnioAprobacion.AsString());
            // The year and the approval number are written with no separator between them.
            Text.Append(reportInformation.NumeroAprobacion.AsString());
            Text.Append('|');
            Text.Append(reportInformation.Fecha.AsString());
            Text.Append('|');
            Text.Append(reportInformation.Importe.AsString());
            Text.Append('|');
            Text.Append(importeIva);
            Text.Append('|');
            // Active is written as "1" and Cancel as "0". Any other value throws.
            switch(status)
            {
                case StatusType.Active:
                    Text.Append("1");
                    break;
                case StatusType.Cancel:
                    Text.Append("0");
                    break;
                default:
                    throw new ArgumentOutOfRangeException("status");
            }
            Text.Append('|');
            // Nature becomes one letter: Ingreso gives I, Egreso E, Traslado T. Anything else
            // throws.
            switch(reportInformation.Naturaleza)
            {
                case NaturalezaType.Ingreso:
                    Text.Append("I");
                    break;
                case NaturalezaType.Egreso:
                    Text.Append("E");
                    break;
                case NaturalezaType.Traslado:
                    Text.Append("T");
                    break;
                default:
                    throw new ArgumentOutOfRangeException("Naturaleza");
            }
            Text.Append('|');
            Text.Append(numeroPedimento);
            Text.Append('|');
            Text.Append(fechaEntrada);
            Text.Append('|');
            Text.Append(aduana);
            Text.Append('|');
            // The finished line looks like
            // |RFC|Serie|Folio|AnioNumero|Fecha|Importe|IVA|1|I|numbers|dates|offices| followed by
            // the line terminator.
            Text.AppendLine();

            return Text.ToString();
        }
        #endregion Methods

        #region Methods

        public static Save20 NewEntity()
        {
            return new Save20();
        }

        #endregion Methods
    }
}
