/*
 * Builds a pipe-delimited string from a list of fields. A subclass's Calculate fills FieldList,
 * and Execute then joins the XML form of each assigned, non-empty field. The Domicilio,
 * InformacionAduanera and CuentaPredial helpers append the fields of a shared sub-entity in a
 * fixed order, so every subclass that uses them lists those fields the same way. FieldList is not
 * created here, so a subclass must allocate it before Execute runs.
 */
using System.Collections.Generic;
using System.Text;
using ElectronicDocumentLibrary.Document;

namespace ElectronicDocumentLibrary.Base
{
    public abstract class FingerPrintBase
    {
        protected List<FieldBase> FieldList;

        protected FingerPrintBase()
        {
        }

        /// <summary>
        /// Must append the fields to FieldList in the order they should appear in the output.
        /// </summary>
        protected abstract void Calculate();

        protected virtual string Execute()
        {
            Calculate();
            var text = new StringBuilder(FieldList.Count * 2 + 2);
            // Example: two assigned fields with values "A" and "B" give "||A|B||". With no usable
            // fields the result is "|||".
            text.Append("||");
            foreach (var field in FieldList)
            {
                // Unassigned fields, and fields whose XML value is null or empty, are skipped
                // entirely, so they leave no empty slot between pipes.
                if (!field.IsAssigned)
                    continue;

                var value = field.AsXML();
                if (string.IsNullOrEmpty(value))
                    continue;

                text.Append(value);
                text.Append("|");
            }
            text.Append("|");

            return text.ToString();
        }

        /// <summary>
        /// The order of these ten additions is the order the address parts take in the string.
        /// </summary>
        protected void Domicilio(Domicilio domicilio)
        {
            FieldList.Add(domicilio.Calle);
            FieldList.Add(domicilio.NumeroExterior);
            FieldList.Add(domicilio.NumeroInterior);
            FieldList.Add(domicilio.Colonia);
            FieldList.Add(domicilio.Localidad);
            FieldList.Add(domicilio.Referencia);
            FieldList.Add(domicilio.Municipio);
            FieldList.Add(domicilio.Estado);
            FieldList.Add(domicilio.Pais);
            FieldList.Add(domicilio.CodigoPostal);
        }


        protected void InformacionAduanera(Importacion importacion)
        {
            FieldList.Add(importacion.Numero);
            FieldList.Add(importacion.Fecha);
            FieldList.Add(importacion.Aduana);
        }

        protected void CuentaPredial(CuentaPredial cuentaPredial)
        {
            FieldList.Add(cuentaPredial.Numero);
        }
    }
}
