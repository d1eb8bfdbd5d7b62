using System.Text.RegularExpressions;

namespace ElectronicDocumentLibrary.Base
{
    /// <summary>
    /// Text field; null becomes an empty string and values are trimmed on assignment.
    /// </summary>
    public class FieldString : FieldBase
    {
        //Valor del field
        private string fieldValue;
        /// <summary>
        /// Obtiene o asigna el valor a escribir o leer
        /// </summary>
        public string Value
        {
            get { return fieldValue; }
            set
            {
                // Assigning null still counts as assigned, with an empty value.
                fieldValue = value == null ? string.Empty : value.Trim();
                IsAssigned = true;
            }
        }


        /// <summary>
        /// Limpia el contenido del campo
        /// </summary>
        public override void Clear()
        {
            // Cleared to an empty string, not null, so AsString returns the same as for a
            // never-set field.
            fieldValue = string.Empty;
            base.Clear();
        }
        /// <summary>
        /// Obtiene la cadena del objeto
        /// </summary>
        /// <returns>Cadena generada</returns>
        public override string AsString()
        {
            // Covers the null left by the constructor before any assignment.
            return fieldValue ?? string.Empty;
        }

        /// <summary>
        /// Example: "  a\n\tb   c " becomes "a b c".
        /// </summary>
        public override string AsXML()
        {
            //eliminación en el inicio o al final de la cadena cualquier caracter de saltado de línea, espacio, espacio blanco, tabulador o retroceso.
            string returnText = AsString().Trim();
            //se sustituye el carácter por un espacio
            returnText = returnText.Replace("\n", " ");
            //se sustituye el carácter por un espacio
            returnText = returnText.Replace("\t", " ");
            //eliminación de posiciones intermedias. Cada carácter de espacio, espacio blanco, salto de línea o tabulador se sustituirá por la cadena indicada
            returnText = Regex.Replace(returnText, @"\s+", " ");

            return returnText;
        }

        public override void FillWithRandomData()
        {
            // Random text 15 characters long, used to fill test data.
            Value = Shared.Random.Word(15);
        }

        public override void SetData(string value)
        {
            Value = value;
        }


        private FieldString()
        {
            fieldValue = null;
        }


        public static FieldString NewEntity(string tagName)
        {
            var internalField = new FieldString();
            internalField.TagName = tagName;

            return internalField;
        }
    }
}
