namespace ElectronicDocumentLibrary.Base
{
    /// <summary>
    /// Decimal number field written with a fixed count of decimals.
    /// </summary>
    public class FieldDouble : FieldBase
    {
        //Valor del field
        private string formatValue;

        //Valor a escribir
        private double fieldValue;

        //nonmeroe de decimales a convertir
        private int decimals;

        /// <summary>
        /// Obtiene o asigna el valor a escribir o leer
        /// </summary>
        public double Value
        {
            get { return fieldValue; }
            set
            {
                fieldValue = value;
                IsAssigned = true;
            }
        }

        /// <summary>
        /// Indica el número de decimales a escribir
        /// </summary>
        public int Decimals
        {
            get { return decimals; }
            set
            {
                // Values outside 0 to 6 fall back to 2; for example, 9 gives format "F2".
                decimals = value >= 0 && value < 7 ? value : 2;
                formatValue = "F" + decimals;
            }
        }


        /// <summary>
        /// Limpia el contenido del campo
        /// </summary>
        public override void Clear()
        {
            base.Clear();
            fieldValue = 0;
        }
        /// <summary>
        /// Obtiene la cadena del objeto
        /// </summary>
        /// <returns>Cadena generada</returns>
        public override string AsString()
        {
            // Rounding follows the decimals setting: 3.14159 with 2 decimals gives "3.14".
            return fieldValue.ToString(formatValue, System.Globalization.CultureInfo.InvariantCulture);
        }


        public override void FillWithRandomData()
        {
            Value = Shared.Random.IntegerNumber(100);
        }

        public override void SetData(string value)
        {
            // Parsing uses the invariant culture and throws on text it cannot read.
            Value = double.Parse(value, System.Globalization.CultureInfo.InvariantCulture);

            // The decimals count comes from the input text: "12.500" keeps 3, and "12" keeps 0.
            var index = value.LastIndexOf('.');

            if (index == -1)
            {
                Decimals = 0;
            }
            else
            {
                Decimals = value.Length - index - 1;
            }
        }


        private FieldDouble()
        {
            formatValue = string.Empty;
        }


        public static FieldDouble NewEntity(string tagName)
        {
            var internalField = new FieldDouble();
            internalField.fieldValue = 0;
            // Setting Decimals also builds the format string, which stays empty until then.
            internalField.Decimals = 2;
            internalField.TagName = tagName;

            return internalField;
        }
    }
}
