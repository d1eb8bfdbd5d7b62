/*
 * Writes a monthly report to a stream as ASCII text, one pipe-delimited line per record.
 * SaveToStream stores the data and the reporting period, Build walks the records and asks
 * BuildText for each line, and the collected text replaces whatever the stream held. A record
 * cancelled within the reported month and year produces two lines: first as active, then as
 * cancelled.
 */
using System;
using System.IO;
using System.Text;

namespace ElectronicDocumentLibrary.ReporteMensual
{
    class Save10
    {
        #region ***Protected Fields***

        protected int InternalPosicionesPedimento;
        /// <summary>
        /// Holds one line at a time and is reset at the start of every BuildText call. Each call
        /// returns its own string.
        /// </summary>
        protected readonly StringBuilder Text;

        #endregion

        #region ***Fields***

        private Data internalData;
        /// <summary>
        /// Collects every line of one save and is emptied once the save ends.
        /// </summary>
        private readonly StringBuilder dataList;

        #endregion

        #region ***Private Fields***

        private int internalMonth;
        private int internalYear;

        #endregion

        #region ***Methods***

        public void SaveToStream(Stream stream, Data data, int year, int month, int posicionesPedimento)
        {
            internalData = data;
            internalMonth = month;
            internalYear = year;
            InternalPosicionesPedimento = posicionesPedimento;

            // The stream is truncated before Build runs, so if building throws, the stream is left
            // empty. The stream must support SetLength, which requires it to be writable and
            // seekable.
            stream.SetLength(0);
            try
            {
                Build();
                //Become Text
                var buffer = Encoding.ASCII.GetBytes(dataList.ToString());

                //write the array
                stream.Write(buffer, 0, buffer.Length);
                // Rewinding leaves the stream ready to be read from its first byte.
                stream.Position = 0L;
            }
            finally
            {
                // Reset even when Build or the write throws. The month, year and count are
                // overwritten by the next call instead.
                internalData = null;
                dataList.Length = 0;
            }
        }

        #endregion

        #region ***Protected Methods***

        /// <summary>
        /// Line format: |RFC|Serie|Folio|approval|Fecha|Importe|IVA|status| followed by a newline.
        /// In the approval field, AnioAprobacion is written directly followed by NumeroAprobacion,
        /// with no separator between them.
        /// </summary>
        protected virtual string BuildText(ReportInformation reportInformation, StatusType status)
        {
            // An unassigned IVA amount leaves an empty field, so the line still has the same
            // number of pipes.
            var importeIVA = reportInformation.ImporteIVA.IsAssigned ? reportInformation.ImporteIVA.AsString() : string.Empty;
            Text.Length = 0;

            Text.Append('|');
            Text.Append(reportInformation.RFC.AsString());
            Text.Append('|');
            //Serie
            Text.Append(reportInformation.Serie.AsString());
            Text.Append('|');
            //Folio
            Text.Append(reportInformation.Folio.AsString());
            Text.Append('|');
            //Aprobacion
            Text.Append(reportInformation.AnioAprobacion.AsString());
            Text.Append(reportInformation.NumeroAprobacion.AsString());
            Text.Append('|');
            //Fecha de Emision
            Text.Append(reportInformation.Fecha.AsString());
            Text.Append('|');
            //Importe Total
            Text.Append(reportInformation.Importe.AsString());
            Text.Append('|');
            //Importe IVA Trasladado
            Text.Append(importeIVA);
            Text.Append('|');
            //Status
            switch (status)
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
            // AppendLine adds Environment.NewLine after the closing pipe.
            Text.AppendLine();
            return Text.ToString();
        }

        #endregion

        #region ***Constructors***

        protected Save10()
        {
            internalData = null;
            internalMonth = 0;
            InternalPosicionesPedimento = 0;
            internalYear = 0;
            dataList = new StringBuilder();
            // 18 is only the initial capacity; the builder grows as each line is appended.
            Text = new StringBuilder(18);
        }

        #endregion

        #region ***Private Methods***

        private void Build()
        {
            dataList.Length = 0;
            // Sets only the starting capacity, to Count − 1 characters or 0 for no records. For
            // example, 10 records give a capacity of 9, and the builder grows as lines are added.
            // Length is 0 at this point, so the assignment cannot fall below it.
            dataList.Capacity = internalData.Count != 0 ? (dataList.Capacity = internalData.Count - 1) : 0;
            for (var index = 0; index < internalData.Count; index++)
            {
                // The check below reads the date only for cancelled records. Example: a cancelled
                // record dated in the reported month and year yields a line ending "|1|" followed
                // by one ending "|0|". A record cancelled in another month yields only the "|0|"
                // line.
                var reportInformation = internalData[index];

                //cancel
                if (reportInformation.Status == StatusType.Cancel &&
                            internalYear == reportInformation.Fecha.Value.Year &&
                            internalMonth == reportInformation.Fecha.Value.Month)
                    dataList.Append(BuildText(reportInformation, StatusType.Active));

                // Every record gets a line carrying its own status; when the extra active line is
                // written, it comes before this one.
                dataList.Append(BuildText(reportInformation, reportInformation.Status));
            }
        }

        #endregion

        #region ***Factories***

        public static Save10 NewEntity()
        {
            return new Save10();
        }

        #endregion
    }
}
