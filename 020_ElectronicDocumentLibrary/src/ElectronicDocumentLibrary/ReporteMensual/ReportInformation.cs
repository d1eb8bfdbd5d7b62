using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.ReporteMensual
{
    /// <summary>
    /// One entry of the monthly report, with an empty tag name and namespace.
    /// </summary>
    public class ReportInformation : ObjectBase
    {
        /// <summary>
        /// Status and Naturaleza are plain enums, not fields, so they are not in this list; Clear
        /// resets them itself.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(Fecha);
            ObjectList.Add(ImporteIVA);
            ObjectList.Add(Importe);
            ObjectList.Add(NumeroAprobacion);
            ObjectList.Add(RFC);
            ObjectList.Add(Serie);
            ObjectList.Add(InformacionAduanera);
            ObjectList.Add(Folio);
            ObjectList.Add(AnioAprobacion);
        }

        /// <summary>
        /// Without these assignments, a cleared entry would keep the status and nature it had
        /// before.
        /// </summary>
        public override void Clear()
        {
            base.Clear();
            Status = StatusType.Active;
            Naturaleza = NaturalezaType.Ingreso;
        }

        private ReportInformation()
        {
            RFC = FieldString.NewEntity(string.Empty);
            Serie = FieldString.NewEntity(string.Empty);
            Folio = FieldInteger.NewEntity(string.Empty);
            AnioAprobacion = FieldInteger.NewEntity(string.Empty);
            NumeroAprobacion = FieldInteger.NewEntity(string.Empty);
            // Date and time use the "dd/MM/yyyy HH:mm:ss" pattern.
            Fecha = FieldDateTime.NewEntity(string.Empty, "dd/MM/yyyy HH:mm:ss");
            Importe = FieldDouble.NewEntity(string.Empty);
            ImporteIVA = FieldDouble.NewEntity(string.Empty);
            Naturaleza = NaturalezaType.Ingreso;
            Status = StatusType.Active;
            InformacionAduanera = InformacionAduaneraList.NewEntity();

            // Both amounts keep two decimals, so a value of 1160.5 becomes 1160.50.
            ImporteIVA.Decimals = 2;
            Importe.Decimals = 2;
        }

        /// <summary>
        /// Estatus del comprobante.
        /// </summary>
        public StatusType Status { get; set; }

        /// <summary>
        /// Concepto ó importe cobrado por el emisor del CFD al receptor del mismo; su valor debe ser igual a la suma de los importes de los conceptos amparados en el documento.
        /// </summary>
        public FieldDouble Importe { get; private set; }

        public FieldDouble ImporteIVA { get; private set; }

        /// <summary>
        /// Registro Federal de Contribuyentes de la persona o empresa que emite la factura.
        /// </summary>
        public FieldString RFC { get; private set; }

        /// <summary>
        /// Naturaleza de la operación a reportar.
        /// </summary>
        public NaturalezaType Naturaleza { get; set; }

        public FieldInteger Folio { get; private set; }

        public FieldInteger AnioAprobacion { get; private set; }

        /// <summary>
        /// Número de aprobación del comprobante.
        /// </summary>
        public FieldInteger NumeroAprobacion { get; private set; }

        /// <summary>
        /// Serie del comprobante.
        /// </summary>
        public FieldString Serie { get; private set; }

        /// <summary>
        /// Fecha y hora del comprobante.
        /// </summary>
        public FieldDateTime Fecha { get; private set; }

        public InformacionAduaneraList InformacionAduanera { get; private set; }

        /// <summary>
        /// The order is fixed: register the fields, set the namespace, then Clear, which also sets
        /// the enum defaults.
        /// </summary>
        public static ReportInformation NewEntity()
        {
            var value = new ReportInformation
            {
                TagNameField = string.Empty
            };
            value.AddToCleanList();
            value.SetNameSpace(string.Empty);
            value.Clear();
            return value;
        }
    }
}
