namespace QuasaRo {
    using System.Xml.Serialization;

    /// <summary>Answer of the stamping service to Timbrar32/33: the stamped XML or the error.</summary>
    [XmlType(Namespace = "http://tempuri.org/")]
    public class RespuestaTFD {
        public bool OperacionExitosa { get; set; }
        public string MensajeError { get; set; }
        [XmlElement(DataType = "base64Binary")]
        public byte[] XmlFile { get; set; }
    }

    /// <summary>Answer of the stamping service to CancelarCfdi32/33.</summary>
    [XmlType(Namespace = "http://tempuri.org/")]
    public class RespuestaCancelacion {
    }

    /// <summary>Answer of the stamping service to CancelarCfdi.</summary>
    [XmlType(Namespace = "http://tempuri.org/")]
    public class CancelaResponse {
    }
}
