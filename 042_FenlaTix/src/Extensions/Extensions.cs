using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using FenlaTix.CfdV40;

namespace FenlaTix.Extensions
{
    /// <summary>
    /// Serialisation and rounding helpers the facades call on the generated CFDI classes.
    /// </summary>
    public static class CfdiExtensions
    {
        /// <summary>
        /// Rounds half away from zero; soloSignificativos drops the trailing zeros (2.500 gives 2.5).
        /// </summary>
        public static decimal GetSafeDecimal(this decimal value, int numeroDecimales, bool soloSignificativos = false)
        {
            var resultado = Math.Round(value, numeroDecimales, MidpointRounding.AwayFromZero);
            return soloSignificativos ? resultado / 1.000000000000000000000000000000000m : resultado;
        }

        public static decimal GetSafeDecimal(this decimal? value, int numeroDecimales, bool soloSignificativos = false)
        {
            return value.HasValue ? value.Value.GetSafeDecimal(numeroDecimales, soloSignificativos) : 0.0M;
        }

        public static string Serialize<T>(this T obj)
        {
            return Encoding.UTF8.GetString(obj.SerializeBytes()).TrimStart('\uFEFF');
        }

        /// <summary>
        /// UTF-8 without byte order mark, with the XML declaration.
        /// </summary>
        public static byte[] SerializeBytes<T>(this T obj)
        {
            var serializer = new XmlSerializer(obj.GetType());
            using (var memoryStream = new MemoryStream())
            {
                using (var xmlWriter = XmlWriter.Create(memoryStream, new XmlWriterSettings { Encoding = new UTF8Encoding(false) }))
                {
                    serializer.Serialize(xmlWriter, obj);
                }
                return memoryStream.ToArray();
            }
        }

        /// <summary>
        /// Declares a complement's prefix on the root and appends its pair to xsi:schemaLocation once.
        /// </summary>
        public static void AddXsiSchemaLocationNameSpaces(this Comprobante cfd, string schemaLocation, string prefix, string nameSpace)
        {
            if (!(" " + cfd.XsiSchemaLocation + " ").Contains(" " + schemaLocation + " "))
                cfd.XsiSchemaLocation = (cfd.XsiSchemaLocation + " " + schemaLocation).Trim();
            cfd.Xmlns.Add(prefix, nameSpace);
        }

        /// <summary>
        /// Puts the serialized complement under cfdi:Complemento, after any complement already there.
        /// </summary>
        public static void IntegrarComplemento(this Comprobante cfd, string xmlComplemento, string schemaLocation, string prefix, string nameSpace)
        {
            var documento = new XmlDocument();
            documento.LoadXml(xmlComplemento);
            if (cfd.Complemento == null)
                cfd.Complemento = new ComprobanteComplemento();
            if (cfd.Complemento.Any == null)
                cfd.Complemento.Any = new List<XmlElement>();
            cfd.Complemento.Any.Add(documento.DocumentElement);
            cfd.AddXsiSchemaLocationNameSpaces(schemaLocation, prefix, nameSpace);
        }
    }
}
