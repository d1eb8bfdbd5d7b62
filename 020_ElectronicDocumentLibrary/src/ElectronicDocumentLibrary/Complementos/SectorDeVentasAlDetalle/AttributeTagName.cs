using System;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en comprobante ifegi.xsd
    /// </summary>
    public static class AttributeTagName
    {
        /// <summary>
        /// Tipo de Factura
        /// </summary>
        public const string Type = "type";

        /// <summary>
        /// Versión del catalogo de datos del complemento de sector de ventas al detalle
        /// </summary>
        public const string ContentVersion = "contentVersion";

        /// <summary>
        /// Versión del formato ISO donde se encuentran los códigos de moneda utilizados en el complemento de sector de ventas al detalle
        /// <para>ISO 4217 (2001) para la versión 1.1</para>
        /// <para>ISO 4217 (2008) para la versión 2.0</para>
        /// </summary>
        public const string DocumentStructureVersion = "documentStructureVersion";

        /// <summary>
        /// Información sobre el estatus del documento, define para efectos del acuse de recibo la funcionalidad de un documento
        /// original, un documento de reemplazo o un documento de cancelación. Puede tener uno de los siguientes valores:
        /// <para>ORIGINAL (documento original)</para>
        /// <para>REPLACE (documento de reemplazo)</para>
        /// <para>DELETE (documento de cancelación)</para>
        /// Debe contener un valor del enum DocumentStatusCodeTypeContent
        /// </summary>
        public const string DocumentStatus = "documentStatus";
    }
}
