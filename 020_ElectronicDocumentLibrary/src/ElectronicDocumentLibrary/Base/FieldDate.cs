/*
 * Holds date and time values for XML fields and renders them as text. FieldDateTime keeps the full
 * value and writes it with a format string, "s" unless a factory overload supplies another.
 * FieldDate and FieldTime override only the Value setter, so every write goes through it and is
 * cut down to a date-only or time-only value before storage. That includes SetData, Clear and
 * FillWithRandomData, while reads come back through the inherited getter. Instances come only from
 * the static NewEntity factories, which set the tag name.
 */
using System;
using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.Base
{
    public class FieldDateTime : FieldBase
    {
        //Formato a escribir
        protected string FormatValue;
        //Valor a escribir
        protected System.DateTime FieldValue;

        /// <summary>
        /// Obtiene o asigna el valor a escribir o leer
        /// </summary>
        public virtual System.DateTime Value
        {
            get { return FieldValue; }
            set
            {
                FieldValue = value;
                // Assigning through Value marks the field as assigned even when the value is
                // DateTime.MinValue.
                IsAssigned = true;
            }
        }


        /// <summary>
        /// Limpia el contenido del campo
        /// </summary>
        public override void Clear()
        {
            // Value is set before base.Clear because the setter marks the field assigned; running
            // base.Clear second leaves IsAssigned false, and swapping the two lines would leave a
            // cleared field reported as assigned.
            Value = System.DateTime.MinValue;
            base.Clear();
        }
        /// <summary>
        /// Obtiene la cadena del objeto
        /// </summary>
        /// <returns>Cadena generada</returns>
        public override string AsString()
        {
            // With the default "s" format, 5 March 2011 14:30 becomes "2011-03-05T14:30:00".
            return FieldValue.ToString(FormatValue);
        }


        public override void FillWithRandomData()
        {
            // Uses the current local time, so a FieldDate filled this way holds today's date at
            // midnight.
            Value = DateTime.Now;
        }

        public override void SetData(string value)
        {
            Value = Internal.StringToDateTime(value);
        }


        protected FieldDateTime()
        {
            // Subclass constructors run after this one, so FieldDate replaces this default with
            // its own format.
            FormatValue = "s";
        }


        public static FieldDateTime NewEntity(string tagName)
        {
            var internalField = new FieldDateTime();
            internalField.TagName = tagName;

            return internalField;
        }


        public static FieldDateTime NewEntity(string tagName, string format)
        {
            var internalField = NewEntity(tagName);
            internalField.FormatValue = format;

            return internalField;
        }
    }



    public class FieldDate : FieldDateTime
    {
        public override System.DateTime Value
        {
            set
            {
                // Time of day is dropped: 2011-03-05 14:30:15 is stored as 2011-03-05 00:00:00, so
                // AsString gives "2011-03-05" with the default format.
                FieldValue = new System.DateTime(value.Year, value.Month, value.Day);
                IsAssigned = true;
            }
        }


        public override void SetData(string value)
        {
            Value = Internal.StringToDate(value);
        }


        public override string AsString()
        {
            return FieldValue.ToString(FormatValue);
        }


        private FieldDate()
        {
            FormatValue = "yyyy-MM-dd";
        }


        public new static FieldDate NewEntity(string tagName)
        {
            var internalField = new FieldDate();
            internalField.TagName = tagName;

            return internalField;
        }


        public new static FieldDate NewEntity(string tagName, string format)
        {
            var internalField = NewEntity(tagName);
            internalField.FormatValue = format;

            return internalField;
        }
    }



    public class FieldTime : FieldDateTime
    {
        /// <summary>
        /// Obtiene o asigna el valor a escribir o leer
        /// </summary>
        public override System.DateTime Value
        {
            set
            {
                // Only hour, minute and second are kept, placed on the calendar's first day;
                // 14:05:09.750 on any date is stored as 0001-01-01 14:05:09.
                FieldValue = new System.DateTime(System.DateTime.MinValue.Year, 
                                                 System.DateTime.MinValue.Month,
                                                 System.DateTime.MinValue.Day, 
                                                 value.Hour, 
                                                 value.Minute, 
                                                 value.Second);
                IsAssigned = true;
            }
        }

        public override string AsString()
        {
            // Always written on a 24-hour clock regardless of FormatValue, for example "14:05:09".
            return FieldValue.ToString("HH:mm:ss");
        }


        private FieldTime()
        {
        }


        public new static FieldTime NewEntity(string tagName)
        {
            var internalField = new FieldTime();
            internalField.TagName = tagName;

            return internalField;
        }


        public new static FieldTime NewEntity(string tagName, string format)
        {
            var internalField = NewEntity(tagName);
            internalField.FormatValue = format;

            return internalField;
        }
    }
}
