// Classes of the Nómina 1.2 complement (nomina12.xsd, http://www.sat.gob.mx/nomina12) and its catalogues: only the nodes,
// attributes and catalogue values the facades of this part use, with the XML serialisation the
// schema gives them (attributes, elements, list wrappers).
using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.Serialization;

namespace QuasaRo.Complementos.Comprobante.Nomina
{
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/nomina12", IsNullable = false)]
    public partial class Nomina
    {
        /// <summary>
        /// TotalDeducciones is written only while TotalDeduccionesSpecified, declared further down,
        /// is true. XmlSerializer pairs the flag by name, so its position in the class does not
        /// matter.
        /// </summary>
        [XmlAttribute]
        public decimal TotalDeducciones { get; set; }

        /// <summary>
        /// TotalOtrosPagos is written only while its flag is true, and reading the attribute sets
        /// that flag.
        /// </summary>
        [XmlAttribute]
        public decimal TotalOtrosPagos { get; set; }

        [XmlIgnore]
        public bool TotalOtrosPagosSpecified { get; set; }

        [XmlAttribute]
        public decimal TotalPercepciones { get; set; }

        [XmlIgnore]
        public bool TotalPercepcionesSpecified { get; set; }

        [XmlIgnore]
        public bool TotalDeduccionesSpecified { get; set; }

        /// <summary>
        /// TipoNomina has no Specified flag and is always written, as "O" when unset.
        /// </summary>
        [XmlAttribute]
        public c_TipoNomina TipoNomina { get; set; }

        /// <summary>
        /// The three payment dates are always written. An unset one comes out as DateTime.MinValue
        /// rather than being left out.
        /// </summary>
        [XmlAttribute]
        public DateTime FechaPago { get; set; }

        [XmlAttribute]
        public DateTime FechaInicialPago { get; set; }

        [XmlAttribute]
        public DateTime FechaFinalPago { get; set; }

        /// <summary>
        /// NumDiasPagados is always written and keeps its decimal scale: 15m gives "15" and 15.000m
        /// gives "15.000".
        /// </summary>
        [XmlAttribute]
        public decimal NumDiasPagados { get; set; }

        /// <summary>
        /// The constructor in Nomina12.Version.cs sets this to "1.2". XmlSerializer calls that
        /// constructor before reading, so a document without Version still ends up with "1.2".
        /// </summary>
        [XmlAttribute]
        public string Version { get; set; }

        /// <summary>
        /// Child elements follow declaration order: Emisor, Receptor, Percepciones, Deducciones,
        /// OtrosPagos, then Incapacidades. A null reference leaves its element out.
        /// </summary>
        [XmlElement]
        public NominaEmisor Emisor { get; set; }

        [XmlElement]
        public NominaReceptor Receptor { get; set; }

        [XmlElement]
        public NominaPercepciones Percepciones { get; set; }

        [XmlElement]
        public NominaDeducciones Deducciones { get; set; }

        /// <summary>
        /// A null list drops the OtrosPagos wrapper, while an empty list writes an empty OtrosPagos
        /// element. On reading, the serializer fills the list, creating it when the property is
        /// null.
        /// </summary>
        [XmlArray("OtrosPagos")]
        [XmlArrayItem("OtroPago", IsNullable = false)]
        public List<NominaOtroPago> OtrosPagos { get; set; }

        [XmlArray("Incapacidades")]
        [XmlArrayItem("Incapacidad", IsNullable = false)]
        public List<NominaIncapacidad> Incapacidades { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaDeducciones
    {
        /// <summary>
        /// With XmlElement on a List there is no wrapper. Each entry is a Deduccion element
        /// directly inside Deducciones, and an empty list writes nothing.
        /// </summary>
        [XmlElement("Deduccion")]
        public List<NominaDeduccionesDeduccion> Deduccion { get; set; }

        /// <summary>
        /// Both totals of Deducciones are written only while their Specified flags are true. No
        /// code here sums them from the Deduccion entries.
        /// </summary>
        [XmlAttribute]
        public decimal TotalOtrasDeducciones { get; set; }

        [XmlIgnore]
        public bool TotalOtrasDeduccionesSpecified { get; set; }

        [XmlAttribute]
        public decimal TotalImpuestosRetenidos { get; set; }

        [XmlIgnore]
        public bool TotalImpuestosRetenidosSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaDeduccionesDeduccion
    {
        [XmlAttribute]
        public string TipoDeduccion { get; set; }

        [XmlAttribute]
        public string Clave { get; set; }

        [XmlAttribute]
        public string Concepto { get; set; }

        /// <summary>
        /// Importe is always written, as "0" when unset.
        /// </summary>
        [XmlAttribute]
        public decimal Importe { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaEmisor
    {
        /// <summary>
        /// Null string attributes are left out, so an employer without Curp or RegistroPatronal
        /// simply omits them.
        /// </summary>
        [XmlAttribute]
        public string Curp { get; set; }

        [XmlAttribute]
        public string RegistroPatronal { get; set; }

        [XmlAttribute]
        public string RfcPatronOrigen { get; set; }

        [XmlElement]
        public NominaEmisorEntidadSNCF EntidadSNCF { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaEmisorEntidadSNCF
    {
        /// <summary>
        /// OrigenRecurso is always written when EntidadSNCF is present, as "IP" when unset.
        /// MontoRecursoPropio depends on its flag.
        /// </summary>
        [XmlAttribute]
        public c_OrigenRecurso OrigenRecurso { get; set; }

        [XmlAttribute]
        public decimal MontoRecursoPropio { get; set; }

        [XmlIgnore]
        public bool MontoRecursoPropioSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaIncapacidad
    {
        /// <summary>
        /// DiasIncapacidad is an int with no flag, so it is always written, as "0" when unset.
        /// ImporteMonetario is written only while ImporteMonetarioSpecified is true.
        /// </summary>
        [XmlAttribute]
        public int DiasIncapacidad { get; set; }

        [XmlAttribute]
        public string TipoIncapacidad { get; set; }

        [XmlAttribute]
        public decimal ImporteMonetario { get; set; }

        [XmlIgnore]
        public bool ImporteMonetarioSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaOtroPago
    {
        [XmlAttribute]
        public string TipoOtroPago { get; set; }

        [XmlAttribute]
        public string Clave { get; set; }

        [XmlAttribute]
        public string Concepto { get; set; }

        /// <summary>
        /// Importe is always written. SubsidioAlEmpleo appears only when non-null, and then
        /// SubsidioCausado is always written.
        /// </summary>
        [XmlAttribute]
        public decimal Importe { get; set; }

        [XmlElement]
        public NominaOtroPagoSubsidioAlEmpleo SubsidioAlEmpleo { get; set; }

        [XmlAttribute]
        public string CompensacionSaldosAFavor { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaOtroPagoSubsidioAlEmpleo
    {
        [XmlAttribute]
        public decimal SubsidioCausado { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaPercepciones
    {
        /// <summary>
        /// Each Percepcion entry is a Percepcion element directly inside Percepciones, with no
        /// wrapper.
        /// </summary>
        [XmlElement("Percepcion")]
        public List<NominaPercepcionesPercepcion> Percepcion { get; set; }

        /// <summary>
        /// TotalSueldos, TotalSeparacionIndemnizacion and TotalJubilacionPensionRetiro are written
        /// only while their flags are true, whereas TotalGravado and TotalExento are always
        /// written. None is computed from the entries here.
        /// </summary>
        [XmlAttribute]
        public decimal TotalSueldos { get; set; }

        [XmlIgnore]
        public bool TotalSueldosSpecified { get; set; }

        [XmlAttribute]
        public decimal TotalSeparacionIndemnizacion { get; set; }

        [XmlIgnore]
        public bool TotalSeparacionIndemnizacionSpecified { get; set; }

        [XmlAttribute]
        public decimal TotalJubilacionPensionRetiro { get; set; }

        [XmlIgnore]
        public bool TotalJubilacionPensionRetiroSpecified { get; set; }

        [XmlAttribute]
        public decimal TotalGravado { get; set; }

        [XmlAttribute]
        public decimal TotalExento { get; set; }

        /// <summary>
        /// Because of declaration order, JubilacionPensionRetiro and then SeparacionIndemnizacion
        /// are written after all Percepcion elements. A null one is omitted.
        /// </summary>
        [XmlElement]
        public NominaPercepcionesJubilacionPensionRetiro JubilacionPensionRetiro { get; set; }

        [XmlElement]
        public NominaPercepcionesSeparacionIndemnizacion SeparacionIndemnizacion { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaPercepcionesJubilacionPensionRetiro
    {
        /// <summary>
        /// The three amounts with flags are written only while their flags are true.
        /// IngresoAcumulable and IngresoNoAcumulable are always written.
        /// </summary>
        [XmlAttribute]
        public decimal TotalUnaExhibicion { get; set; }

        [XmlIgnore]
        public bool TotalUnaExhibicionSpecified { get; set; }

        [XmlAttribute]
        public decimal TotalParcialidad { get; set; }

        [XmlIgnore]
        public bool TotalParcialidadSpecified { get; set; }

        [XmlAttribute]
        public decimal MontoDiario { get; set; }

        [XmlIgnore]
        public bool MontoDiarioSpecified { get; set; }

        [XmlAttribute]
        public decimal IngresoAcumulable { get; set; }

        [XmlAttribute]
        public decimal IngresoNoAcumulable { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaPercepcionesPercepcion
    {
        [XmlAttribute]
        public string TipoPercepcion { get; set; }

        [XmlAttribute]
        public string Clave { get; set; }

        [XmlAttribute]
        public string Concepto { get; set; }

        /// <summary>
        /// ImporteGravado and ImporteExento are always written, as "0" when unset.
        /// </summary>
        [XmlAttribute]
        public decimal ImporteGravado { get; set; }

        [XmlAttribute]
        public decimal ImporteExento { get; set; }

        [XmlElement]
        public NominaPercepcionesPercepcionAccionesOTitulos AccionesOTitulos { get; set; }

        /// <summary>
        /// Each entry becomes a HorasExtra element. The entry class's own HorasExtra int becomes an
        /// attribute of that element, so the name serves for both.
        /// </summary>
        [XmlElement("HorasExtra")]
        public List<NominaPercepcionesPercepcionHorasExtra> HorasExtra { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaPercepcionesPercepcionAccionesOTitulos
    {
        [XmlAttribute]
        public decimal ValorMercado { get; set; }

        [XmlAttribute]
        public decimal PrecioAlOtorgarse { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaPercepcionesPercepcionHorasExtra
    {
        /// <summary>
        /// Dias and HorasExtra are ints with no flag, so they are always written.
        /// </summary>
        [XmlAttribute]
        public int Dias { get; set; }

        [XmlAttribute]
        public string TipoHoras { get; set; }

        [XmlAttribute]
        public int HorasExtra { get; set; }

        [XmlAttribute]
        public decimal ImportePagado { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaPercepcionesSeparacionIndemnizacion
    {
        [XmlAttribute]
        public decimal TotalPagado { get; set; }

        /// <summary>
        /// The attribute name is written exactly as spelled, including the ñ, which XML names
        /// accept.
        /// </summary>
        [XmlAttribute]
        public int NumAñosServicio { get; set; }

        [XmlAttribute]
        public decimal UltimoSueldoMensOrd { get; set; }

        [XmlAttribute]
        public decimal IngresoAcumulable { get; set; }

        [XmlAttribute]
        public decimal IngresoNoAcumulable { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaReceptor
    {
        [XmlAttribute]
        public string Curp { get; set; }

        [XmlAttribute]
        public string NumSeguridadSocial { get; set; }

        /// <summary>
        /// FechaInicioRelLaboral is written only while FechaInicioRelLaboralSpecified is true, and
        /// reading it sets that flag.
        /// </summary>
        [XmlAttribute]
        public DateTime FechaInicioRelLaboral { get; set; }

        [XmlIgnore]
        public bool FechaInicioRelLaboralSpecified { get; set; }

        /// <summary>
        /// Antigüedad is a string, so its text is written verbatim. The attribute name carries the
        /// ü as spelled.
        /// </summary>
        [XmlAttribute]
        public string Antigüedad { get; set; }

        [XmlAttribute]
        public string TipoContrato { get; set; }

        /// <summary>
        /// The enum's members give the text "Sí" or "No". Because the attribute depends on
        /// SindicalizadoSpecified, the default Sí is never written by itself.
        /// </summary>
        [XmlAttribute]
        public NominaReceptorSindicalizado Sindicalizado { get; set; }

        [XmlIgnore]
        public bool SindicalizadoSpecified { get; set; }

        /// <summary>
        /// This flag pairs with SalarioDiarioIntegrado, declared further down, by name.
        /// </summary>
        [XmlIgnore]
        public bool SalarioDiarioIntegradoSpecified { get; set; }

        /// <summary>
        /// TipoJornada, RiesgoPuesto and Banco are strings, yet each is written only while its
        /// Specified flag is true.
        /// </summary>
        [XmlAttribute]
        public string TipoJornada { get; set; }

        [XmlIgnore]
        public bool TipoJornadaSpecified { get; set; }

        [XmlAttribute]
        public string TipoRegimen { get; set; }

        [XmlAttribute]
        public string NumEmpleado { get; set; }

        [XmlAttribute]
        public string Departamento { get; set; }

        [XmlAttribute]
        public string Puesto { get; set; }

        [XmlAttribute]
        public string RiesgoPuesto { get; set; }

        [XmlIgnore]
        public bool RiesgoPuestoSpecified { get; set; }

        [XmlAttribute]
        public string PeriodicidadPago { get; set; }

        [XmlAttribute]
        public string Banco { get; set; }

        [XmlIgnore]
        public bool BancoSpecified { get; set; }

        [XmlAttribute]
        public string CuentaBancaria { get; set; }

        [XmlAttribute]
        public decimal SalarioBaseCotApor { get; set; }

        [XmlIgnore]
        public bool SalarioBaseCotAporSpecified { get; set; }

        [XmlAttribute]
        public decimal SalarioDiarioIntegrado { get; set; }

        /// <summary>
        /// ClaveEntFed has no flag, so it is always written, as "AGU" when unset.
        /// </summary>
        [XmlAttribute]
        public c_Estado ClaveEntFed { get; set; }

        /// <summary>
        /// Each subcontracting entry is a SubContratacion element directly inside the Receptor. Its
        /// RfcLabora and PorcentajeTiempo follow the usual rules: null strings are omitted and
        /// decimals are always written.
        /// </summary>
        [XmlElement("SubContratacion")]
        public List<NominaReceptorSubContratacion> SubContratacion { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/nomina12")]
    public partial class NominaReceptorSubContratacion
    {
        [XmlAttribute]
        public string RfcLabora { get; set; }

        [XmlAttribute]
        public decimal PorcentajeTiempo { get; set; }
    }

    /// <summary>
    /// The member names carry the accent, so "Sí" is the exact text both read and written.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/nomina12")]
    public enum NominaReceptorSindicalizado
    {
        Sí,
        No,
    }

    /// <summary>
    /// IP is first, so it is the value an unset OrigenRecurso is written with.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/nomina12")]
    public enum c_OrigenRecurso
    {
        IP,
        IF,
        IM,
    }

    /// <summary>
    /// O is first, so an unset TipoNomina is written as "O".
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/nomina12")]
    public enum c_TipoNomina
    {
        O,
        E,
    }

    /// <summary>
    /// c_Estado holds 32 codes, and reading any other ClaveEntFed throws. Its PUE is a different
    /// value from c_MetodoPago.PUE, since they belong to different enums.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/nomina12")]
    public enum c_Estado
    {
        AGU,
        BCN,
        BCS,
        CAM,
        CHP,
        CHH,
        COA,
        COL,
        DIF,
        DUR,
        GUA,
        GRO,
        HID,
        JAL,
        MEX,
        MIC,
        MOR,
        NAY,
        NLE,
        OAX,
        PUE,
        QUE,
        ROO,
        SLP,
        SIN,
        SON,
        TAB,
        TAM,
        TLA,
        VER,
        YUC,
        ZAC,
    }

}
