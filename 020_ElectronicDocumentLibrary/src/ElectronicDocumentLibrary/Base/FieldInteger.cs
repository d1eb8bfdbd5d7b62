namespace ElectronicDocumentLibrary.Base
{
    /// <summary>
    /// Integer field; zero is used both as the cleared value and the default.
    /// </summary>
    public class FieldInteger : FieldBase
    {
        //Valor del field
        private int fieldValue;
        /// <summary>
        /// Obtiene o asigna el valor a escribir o leer
        /// </summary>
        public int Value
        {
            get { return fieldValue; }
            set
            {
                fieldValue = value;
                IsAssigned = true;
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
            return fieldValue.ToString();
        }


        public override void FillWithRandomData()
        {
            Value = Shared.Random.IntegerNumber(100);
        }

        public override void SetData(string value)
        {
            // Parsing uses the current culture and throws on empty or non-numeric text.
            Value = int.Parse(value);
        }


        private FieldInteger()
        {
            fieldValue = 0;
        }


        public static FieldInteger NewEntity(string tagName)
        {
            var internalField = new FieldInteger();
            internalField.TagName = tagName;

            return internalField;
        }
    }
}
