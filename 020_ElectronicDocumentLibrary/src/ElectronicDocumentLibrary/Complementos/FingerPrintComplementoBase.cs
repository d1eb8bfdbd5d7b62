/*
 * Joins each assigned, non-empty field value and puts a pipe after each one. Unlike the base
 * version, it adds no leading "||" and no closing "|".
 */
using System.Text;

namespace ElectronicDocumentLibrary.Complementos
{
    public abstract class FingerPrintComplementoBase : ElectronicDocumentLibrary.Base.FingerPrintBase
    {
        protected FingerPrintComplementoBase() : base()
        {
        }

        protected override string Execute()
        {
            Calculate();
            var text = new StringBuilder(FieldList.Count * 2 + 2);
            foreach (var field in FieldList)
                if (field.IsAssigned)
                {
                    var value = field.AsXML();
                    if (!string.IsNullOrEmpty(value))
                    {
                        text.Append(value);
                        text.Append("|");
                    }
                }

            // Example: values "A" and "B" give "A|B|". An empty or fully skipped list gives an
            // empty string.
            return text.ToString();
        }
    }
}
