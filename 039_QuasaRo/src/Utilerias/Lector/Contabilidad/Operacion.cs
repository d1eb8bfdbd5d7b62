/*
 * Plain mutable containers for one voucher and its line items. Operacion carries header values
 * such as series, folio, amounts, currency, RFCs, the stamp UUID and the stamp date, along with
 * one OperacionFile and lists of OperacionDetalle and OperacionImpuesto. Each OperacionDetalle
 * carries its own list of OperacionDetalleImpuesto. Nothing here computes or validates, so totals
 * and line amounts are exactly what the filling code assigns.
 */
using System;
using System.Collections.Generic;

namespace QuasaRo.Utilerias.Lector.Contabilidad
{
    /// <summary>
    /// Value-type members keep their defaults until assigned: decimals are 0, DateTime fields are
    /// DateTime.MinValue and Uuid is Guid.Empty. A reader cannot tell these apart from values that
    /// were set explicitly.
    /// </summary>
    public class Operacion
    {
        private string _serie;
        private string _folio;
        private DateTime _fechaEmision;
        private string _formaPago;
        /// <summary>
        /// Money fields use decimal, which keeps base-10 amounts such as 0.10 exact.
        /// </summary>
        private decimal _subtotal;
        private decimal _descuento;
        private decimal _total;
        private string _moneda;
        /// <summary>
        /// Starts at 0, not 1, so code that multiplies by it before it is assigned gets zero.
        /// </summary>
        private decimal _tipoCambio;
        private string _tipoComprobante;
        private string _metodoPago;
        private string _rfcEmisor;
        private string _rfcReceptor;
        private string _usoCfdi;
        /// <summary>
        /// Stored as a Guid, so the original text's letter case is lost; Guid.ToString() prints
        /// lowercase hexadecimal.
        /// </summary>
        private Guid _uuid;
        private DateTime _fechaTimbrado;
        private decimal _totalImpuestosTraslado;
        private decimal _totalImpuestosRetencion;
        /// <summary>
        /// Null until assigned, because the constructor does not create it.
        /// </summary>
        private OperacionFile _operacionFile;
        private List<OperacionDetalle> _operacionesDetalles;
        private List<OperacionImpuesto> _operacionesImpuestos;

        /// <summary>
        /// Both lists start empty rather than null, so callers can Add right away. The setters
        /// still accept null, so code that replaces a list must not assume it is non-null
        /// afterwards.
        /// </summary>
        public Operacion()
        {
            OperacionesDetalles = new List<OperacionDetalle>();
            OperacionesImpuestos = new List<OperacionImpuesto>();
        }

        #region PROPERTIES

        public string Serie
        {
            get { return this._serie; }
            set { this._serie = value; }
        }

        public string Folio
        {
            get { return this._folio; }
            set { this._folio = value; }
        }

        public DateTime FechaEmision
        {
            get { return this._fechaEmision; }
            set { this._fechaEmision = value; }
        }

        public string FormaPago
        {
            get { return this._formaPago; }
            set { this._formaPago = value; }
        }

        public decimal Subtotal
        {
            get { return this._subtotal; }
            set { this._subtotal = value; }
        }

        public decimal Descuento
        {
            get { return this._descuento; }
            set { this._descuento = value; }
        }

        public decimal Total
        {
            get { return this._total; }
            set { this._total = value; }
        }

        public string Moneda
        {
            get { return this._moneda; }
            set { this._moneda = value; }
        }

        public decimal TipoCambio
        {
            get { return this._tipoCambio; }
            set { this._tipoCambio = value; }
        }

        public string TipoComprobante
        {
            get { return this._tipoComprobante; }
            set { this._tipoComprobante = value; }
        }

        public string MetodoPago
        {
            get { return this._metodoPago; }
            set { this._metodoPago = value; }
        }

        public string RfcEmisor
        {
            get { return this._rfcEmisor; }
            set { this._rfcEmisor = value; }
        }

        public string RfcReceptor
        {
            get { return this._rfcReceptor; }
            set { this._rfcReceptor = value; }
        }

        public string UsoCfdi
        {
            get { return this._usoCfdi; }
            set { this._usoCfdi = value; }
        }

        public Guid Uuid
        {
            get { return this._uuid; }
            set { this._uuid = value; }
        }

        public DateTime FechaTimbrado
        {
            get { return this._fechaTimbrado; }
            set { this._fechaTimbrado = value; }
        }

        public decimal TotalImpuestosTraslado
        {
            get { return this._totalImpuestosTraslado; }
            set { this._totalImpuestosTraslado = value; }
        }

        public decimal TotalImpuestosRetencion
        {
            get { return this._totalImpuestosRetencion; }
            set { this._totalImpuestosRetencion = value; }
        }

        public OperacionFile OperacionFile
        {
            get { return this._operacionFile; }
            set { this._operacionFile = value; }
        }

        /// <summary>
        /// The setter replaces the whole list reference; any other holder of the old list keeps
        /// seeing the old one.
        /// </summary>
        public List<OperacionDetalle> OperacionesDetalles
        {
            get { return this._operacionesDetalles; }
            set { this._operacionesDetalles = value; }
        }

        public List<OperacionImpuesto> OperacionesImpuestos
        {
            get { return this._operacionesImpuestos; }
            set { this._operacionesImpuestos = value; }
        }

        #endregion

    }

    /// <summary>
    /// Line-item counterpart of Operacion. Importe and Descuento are stored as given, and nothing
    /// here checks them against Cantidad times ValorUnitario.
    /// </summary>
    public class OperacionDetalle
    {
        private string _claveProdServ;
        /// <summary>
        /// Decimal keeps fractional quantities as assigned, without binary rounding.
        /// </summary>
        private decimal _cantidad;
        private string _claveUnidad;
        private string _descripcion;
        private decimal _valorUnitario;
        private decimal _importe;
        private decimal _descuento;
        private List<OperacionDetalleImpuesto> _operacionesDetallesImpuestos;

        /// <summary>
        /// The tax list starts empty and non-null, just as Operacion's lists do.
        /// </summary>
        public OperacionDetalle()
        {
            OperacionesDetallesImpuestos = new List<OperacionDetalleImpuesto>();
        }

        #region PROPERTIES

        public string ClaveProdServ
        {
            get { return this._claveProdServ; }
            set { this._claveProdServ = value; }
        }

        public decimal Cantidad
        {
            get { return this._cantidad; }
            set { this._cantidad = value; }
        }

        public string ClaveUnidad
        {
            get { return this._claveUnidad; }
            set { this._claveUnidad = value; }
        }

        public string Descripcion
        {
            get { return this._descripcion; }
            set { this._descripcion = value; }
        }

        public decimal ValorUnitario
        {
            get { return this._valorUnitario; }
            set { this._valorUnitario = value; }
        }

        public decimal Importe
        {
            get { return this._importe; }
            set { this._importe = value; }
        }

        public decimal Descuento
        {
            get { return this._descuento; }
            set { this._descuento = value; }
        }

        /// <summary>
        /// Like the lists on Operacion, this can be set to null or to a list shared with another
        /// object.
        /// </summary>
        public List<OperacionDetalleImpuesto> OperacionesDetallesImpuestos
        {
            get { return this._operacionesDetallesImpuestos; }
            set { this._operacionesDetallesImpuestos = value; }
        }

        #endregion
    }
}
