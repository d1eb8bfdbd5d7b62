using System;
using System.Collections.Generic;
using FenlaTix.Extensions;
using System.Linq;
using FenlaTix.CfdV40;

namespace FenlaTix.Complementos.Comprobante.Detallista
{
    /// <summary>
    /// Stateful builder used by calling the numbered steps in order: 01 first, 39 last. Repeated
    /// child data is gathered in lists and copied into arrays when closing. A single instance holds
    /// one complement and nothing is cleared after closing.
    /// </summary>
    public class FachadaDetallista
    {

        #region Declaraciones

        /// <summary>
        /// Objeto base para todo el complemento.
        /// </summary>
        detallista _detallista;

        /// <summary>
        /// Informacion de Cargos y Descuentos.
        /// </summary>
        List<detallistaAllowanceCharge> _lstAllowanceCharge;

        /// <summary>
        /// Objeto que incorpora la moneda de la factura, inluidas las respectivas tasas de cambio.
        /// </summary>
        List<detallistaCurrency> _lstCurrency;

        /// <summary>
        /// Numero de identificacion de la Aduana en que las mercancias se introducen relacionado al pedimento de import.
        /// </summary>
        List<detallistaCustoms> _lstCustoms;

        /// <summary>
        /// Entidad que identifica el numero o codigo de las referencias con respecto a la orden.
        /// </summary>
        List<detallistaOrderIdentificationReferenceIdentification> _lstIdReferencias;

        /// <summary>
        /// Información complementaria, como los siguientes valores: Informacion referente a los Bancos y las cuentas de los mismos; Referencia bancaria; Formula para el calculo de las desviaciones de existencia de inventario.
        /// </summary>
        List<detallistaReferenceIdentification> _lstInformacionAdicional;

        /// <summary>
        /// Conjunto de opciones a utilizar para líneas de tipo texto libre: Mensaje propio, Texto de cargos y descuentos; Nombre de la región comercial; Firma del usuario; Nombre o dirección del Seguro del Comprador; NO usar PAL
        /// </summary>
        List<detallistaSpecialInstruction> _lstInstruccionesEspeciales;

        /// <summary>
        /// Información de cada línea que se incluye en la sección de la factura.
        /// </summary>
        List<detallistaLineItem> _lstLineItem;

        /// <summary>
        /// Numero de identificación unico atribuido a la factura por el emisor de la factura. Puede ser el mismo que el Número de de la orden de compra
        /// </summary>
        List<string> _lstReferenciasDeEntrega;

        /// <summary>
        /// Parallel to _datosEntregaValores: entry i here names the element kind for value i there.
        /// Both lists are created together and appended together in ComplementoDetallista11, so
        /// their counts always match.
        /// </summary>
        List<ItemsChoiceType> _datosDeEntregaTipo;
        List<string> _datosEntregaValores;

        #endregion

        /// <summary>
        /// Obtiene el ultimo error que se haya encontrado.
        /// Si el resultado del ultimo metodo es false, entonces puede consultarse el mensaje
        /// del error.
        /// </summary>
        public string MensajeError { get; set; }



        /// <summary>
        /// Nodo Inicial del Complemento tipo Detallista para CFD 4.0 en el se incluirá la informacion del nodo Detallista.
        /// </summary>
        /// <param name="estatusDocumento">Indicador del status del documento. Sea copia o cancelacion.</param>
        /// <param name="tipoIdentificacionDePago">Identificación de la entidad de pago: Sujeto(S) o Parte Relacionada(RU)</param>
        public void ComplementoDetallista01_Detallista(detallistaDocumentStatus estatusDocumento, detallistaRequestForPaymentIdentificationEntityType tipoIdentificacionDePago)
        {
            // Every later step requires this object and checks it first. Calling this again
            // discards the root nodes set so far. The lists held in the fields are not cleared and
            // still get attached when closing.
            _detallista = new detallista
            {
                type = "SimpleInvoiceType",
                documentStructureVersion = "AMC8.1",
                documentStatus = estatusDocumento,
                contentVersion = "1.3.1",
                requestForPaymentIdentification = new detallistaRequestForPaymentIdentification { entityType = tipoIdentificacionDePago }
            };
        }

        /// <summary>
        ///  Este Metodo incluye instrucciones especiales en el Complemento del CFD, las cuales se podran fragmentar hasta en 16 grupos de 70 caracteres cada una.
        /// </summary>
        /// <param name="codigo">Código usado para accionar los campos de Texto Libre en base a sus instrucciones especiales.</param>
        /// <param name="textos">Grupo de elementos de texto. Respetar la longitud de los elementos.</param>
        /// <returns></returns>
        public bool ComplementoDetallista02_SpecialInstruction(detallistaSpecialInstructionCode codigo, string textos)
        {
            // Steps that return bool report a missing step 01 through MensajeError. The void steps
            // below simply return without doing anything.
            if (_detallista == null)
            {
                MensajeError = "No se ha llamado al metodo ComplementoDetallista01";
                return false;
            }


            if (_lstInstruccionesEspeciales == null)
            {
                _lstInstruccionesEspeciales = new List<detallistaSpecialInstruction>();
            }

            // The check runs before adding, so at most 4 instructions are kept. With 4 already
            // stored (Count 4 > 3), the fifth call is refused.
            if (_lstInstruccionesEspeciales.Count > 3)
            {
                MensajeError = "No puede agregar mas de 4 instrucciones.";
                return false;
            }

            // A pipe splits textos into separate text groups, for example "A|B" gives two groups.
            // A string with no pipe yields one element, and an empty string yields one empty
            // element. A null textos throws before the length check runs.
            var instruccionEspecial = new detallistaSpecialInstruction { code = codigo, text = textos.Split('|') };

            if (instruccionEspecial.text.Length == 0)
            {
                MensajeError = "ComplementoDetallista02_AgregarInstruccionEspecial: El atributo texto es obligatorio.";
                return false;
            }

            _lstInstruccionesEspeciales.Add(instruccionEspecial);

            return true;
        }


        /// <summary>
        /// Metodo que establece el elemento que contiene el numero o codigo de la orden de compra.
        /// </summary>
        /// <param name="fechaReferencia">Fecha para la referencia de la orden. Dejar vacío no lo desee.</param>
        /// <returns>Devuelve false si hubo un error. Para saber el error, lea la propiedad MensajeError</returns>
        public bool ComplementoDetallista03_OrderIdentification(string fechaReferencia)
        {
            if (_detallista == null)
            {
                MensajeError = "No se ha llamado al metodo ComplementoDetallista01";
                return false;
            }
            detallistaOrderIdentification orderIdentification = new detallistaOrderIdentification();

            // A null or empty string skips the date. An unparsable string makes Convert.ToDateTime
            // throw FormatException using the current culture's date format. Calling this again
            // replaces any earlier orderIdentification.
            if (!string.IsNullOrEmpty(fechaReferencia))
            {
                // The Specified flag is needed for the serializer to write the date at all.
                orderIdentification.ReferenceDate = Convert.ToDateTime(fechaReferencia);
                orderIdentification.ReferenceDateSpecified = true;
            }

            _detallista.orderIdentification = orderIdentification;

            return true;
        }

        /// <summary>
        /// Agrega un ID de Referencia a la orden del Detallista.
        /// </summary>
        /// <param name="valor">Numero de la referencia.</param>
        /// <param name="tipo">Tipo de referencia</param>
        /// <returns>Devuelve false si hubo un error. Para saber el error, lea la propiedad MensajeError</returns>
        public bool ComplementoDetallista04_IdentificacionDeOrden_AgregarIdentificacionReferencia(string valor, detallistaOrderIdentificationReferenceIdentificationType tipo)
        {
            if (_detallista == null)
            {
                MensajeError = "No se ha llamado al metodo ComplementoDetallista01";
                return false;
            }

            if (_lstIdReferencias == null)
            {
                _lstIdReferencias = new List<detallistaOrderIdentificationReferenceIdentification>();
            }

            // Refuses once 30 are stored, since Count 30 > 29. The limit matches the message.
            if (_lstIdReferencias.Count > 29)
            {
                MensajeError = "No puede agregar mas de 30 Referencias.";
                return false;
            }

            var refereceIdentification = new detallistaOrderIdentificationReferenceIdentification
            {
                Value = valor,
                type = tipo
            };

            _lstIdReferencias.Add(refereceIdentification);

            return true;
        }

        /// <summary>
        /// Metodo que proporciona la referencia de la orden de compra.
        /// </summary>
        /// <param name="valor">Referencia de la orden de compra.</param>
        /// <returns>Devuelve false si hubo un error. Para saber el error, lea la propiedad MensajeError</returns> 
        public bool ComplementoDetallista05_InformacionAdicional(string valor, detallistaReferenceIdentificationType tipo)
        {
            if (_detallista == null)
            {
                MensajeError = "No se ha llamado al metodo ComplementoDetallista01.";
                return false;
            }

            if (_lstInformacionAdicional == null)
            {
                _lstInformacionAdicional = new List<detallistaReferenceIdentification>();
            }
            // Refuses once 99 are stored, since Count 99 > 98.
            if (_lstInformacionAdicional.Count > 98)
            {
                MensajeError = "No puede agregar mas de 99 elementos de información adicional.";
                return false;
            }

            var referenceIdentification = new detallistaReferenceIdentification
            {
                Value = valor,
                type = tipo
            };

            _lstInformacionAdicional.Add(referenceIdentification);

            return true;
        }

        /// <summary>
        /// Metodo que contiene dos elementos opcionales.
        /// </summary>
        /// <param name="fechaDeReferencia">Fecha para referencia de la nota del a entrega. Si desea usar sólo parámetro vacio.</param>
        /// <returns>Devuelve false si hubo un error. Para saber el error, lea la propiedad MensajeError</returns> 
        public bool ComplementoDetallista06_AgregarNotasDeEntrega_Opcional(string fechaDeReferencia)
        {
            if (_detallista == null)
            {
                MensajeError = "No se ha llamado al metodo ComplementoDetallista01.";
                return false;
            }

            _detallista.DeliveryNote = new detallistaDeliveryNote();

            // Each call replaces DeliveryNote with a new one, dropping any earlier date. The
            // references collected in step 07 are kept, because they are stored separately until
            // closing.
            if (string.IsNullOrEmpty(fechaDeReferencia)) return true;

            // Parsing follows the current culture, so the same text may read differently on
            // another machine. Unparsable text throws.
            _detallista.DeliveryNote.ReferenceDate = Convert.ToDateTime(fechaDeReferencia);
            _detallista.DeliveryNote.ReferenceDateSpecified = true;

            return true;
        }

        /// <summary>
        /// Metodo que contiene Número(s) secuencial de nota de entrega.
        /// </summary>
        /// <param name="valor">Numero de nota de entrega.</param>
        /// <returns>Devuelve false si hubo un error. Para saber el error, lea la propiedad MensajeError</returns>
        public bool ComplementoDetallista07_NotasDeEntrega_AgregarReferencia(string valor)
        {
            if (_detallista == null)
            {
                MensajeError = "No se ha llamado al metodo ComplementoDetallista01.";
                return false;
            }

            if (_lstReferenciasDeEntrega == null)
            {
                _lstReferenciasDeEntrega = new List<string>();
            }
            // Refuses once 30 delivery references are stored. Duplicate values are accepted.
            if (_lstReferenciasDeEntrega.Count > 29)
            {
                MensajeError = "No puede agregar mas de 30 notas de Entrega.";
                return false;
            }

            _lstReferenciasDeEntrega.Add(valor);

            return true;
        }

        /// <summary>
        /// Metodo que contiene el nombre del comprador de la mercancia y el numero de localizacion.
        /// </summary>
        /// <param name="numeroDeLocalizacionGlobal">GLN</param>
        /// <param name="nombreContacto">NAME</param>
        public void ComplementoDetallista08_AgregarComprador(string numeroDeLocalizacionGlobal, string nombreContacto)
        {
            // The buyer is replaced on every call. Contact information is only created when a name
            // is given, so a null or empty name leaves it out.
            if (_detallista == null) return;

            _detallista.buyer = new detallistaBuyer { gln = numeroDeLocalizacionGlobal };

            if (!String.IsNullOrEmpty(nombreContacto))
            {
                _detallista.buyer.contactInformation = new detallistaBuyerContactInformation { personOrDepartmentName = new detallistaBuyerContactInformationPersonOrDepartmentName { text = nombreContacto } };
            }

        }

        /// <summary>
        /// Metodo que contiene el nodo de proveedor, incluyendo elementos opcionales, como el identificador del proveedor,
        /// el tipo de identificacion y el numero de localizacion.
        /// </summary>
        /// <param name="numeroDeLocalizacionGlobal">Clave de identificación para entidades legales o físicas como parte del comercio.</param>
        /// <param name="valor">Identificador del Vendedor de Mercancia.</param>
        /// <param name="tipoIdentificacion">Tipo de identificador del proveedor.</param>
        public void ComplementoDetallista09_AgregarVendedor_Opcional(string numeroDeLocalizacionGlobal, string valor, detallistaSellerAlternatePartyIdentificationType tipoIdentificacion)
        {
            if (_detallista == null) return;

            // The seller's alternate identification is always created, even when valor is null.
            _detallista.seller = new detallistaSeller
            {
                gln = numeroDeLocalizacionGlobal,
                alternatePartyIdentification = new detallistaSellerAlternatePartyIdentification { Value = valor, type = tipoIdentificacion }
            };

        }

        /// <summary>
        /// Información del recibo, incluyendo el número de localización.
        /// </summary>
        /// <param name="numeroDeLocalizacionGlobal">Clave de identificación para entidades legales o físicas como parte del comercio.</param>
        public void ComplementoDetallista10_AgregarEnvioA_Opcional(string numeroDeLocalizacionGlobal)
        {
            if (_detallista == null) return;

            // Replacing shipTo also drops its nameAndAddress. The address collected in step 11 is
            // still restored when closing.
            _detallista.shipTo = new detallistaShipTo { gln = numeroDeLocalizacionGlobal };

        }

        /// <summary>
        /// Metodo que contiene 250 elementos del direccionario de envio.
        /// </summary>
        /// <param name="valor">Información del envio. Maxio 250 elementos.</param>
        /// <param name="tipo">Tipo de opción del envio. El tipo y numero de ocurrencia deben hacer match.</param>
        public void ComplementoDetallista11_EnvioA_AgregarInformacionEnvio(string valor, ItemsChoiceType tipo)
        {
            // Shipping data is only collected after ComplementoDetallista10 has created shipTo.
            // Without it the call returns silently and nothing is recorded, so no error is
            // reported.
            if (_detallista == null || _detallista.shipTo == null) return;

            if (_datosDeEntregaTipo == null)
            {
                _datosDeEntregaTipo = new List<ItemsChoiceType>();
                _datosEntregaValores = new List<string>();
            }

            // The value and its type are appended one after the other with no early return between
            // them, so the paired lists stay the same length. Reordering or guarding only one of
            // them would break the index pairing used when closing.
            _datosEntregaValores.Add(valor);

            _datosDeEntregaTipo.Add(tipo);
        }

        /// <summary>
        /// Metodo que pone el elemento de información de la factura creada.
        /// </summary>
        /// <param name="numeroDeLocalizacionGlobal">Clave de identificación para entidades legales o físicas como parte del comercio.</param>
        public void ComplementoDetallista12_InvoiceCreator_Opcional(string numeroDeLocalizacionGlobal)
        {
            if (_detallista == null) return;


            // A new InvoiceCreator discards the name and address or alternate identification set
            // by steps 13 and 14, so call this first.
            _detallista.InvoiceCreator = new detallistaInvoiceCreator { gln = numeroDeLocalizacionGlobal };

        }

        /// <summary>
        /// Metodo que contiene el nodo de la información de la factura creada, cuatro elementos.
        /// </summary>
        /// <param name="ciudad">Información de la ciudad.</param>
        /// <param name="nombre">Información del nombre.</param>
        /// <param name="codigoPostal">Información del zip Code.</param>
        /// <param name="calle">Informacion de la calle.</param>
        public void ComplementoDetallista13_InvoiceCreator_NameAndAddress(string ciudad, string nombre, string codigoPostal, string calle)
        {
            // Requires step 12 to have run; otherwise the call is silently ignored.
            if ((_detallista == null) || (_detallista.InvoiceCreator == null))
                return;

            // The node is created when at least one field is non-null. Fields left null stay null
            // in the node.
            if ((ciudad != null) || (nombre != null) || (codigoPostal != null) || (calle != null))
            {
                _detallista.InvoiceCreator.nameAndAddress = new detallistaInvoiceCreatorNameAndAddress
                {
                    city = ciudad,
                    name = nombre,
                    postalCode = codigoPostal,
                    streetAddressOne = calle
                };
            }
        }

        /// <summary>
        /// Metodo que contiene el numero de identificación del propietario de la factura, se proyecta en gln al principio
        /// asi que no es necesario que utilice el elemento.
        /// </summary>
        /// <param name="alternatePartyIdentificationValue">Identificador alterno.</param>
        /// <param name="tipo">Tipo del identificador alterno.</param>
        public void ComplementoDetallista14_InvoiceCreator_PartyIdentification(string alternatePartyIdentificationValue, detallistaInvoiceCreatorAlternatePartyIdentificationType tipo)
        {
            // Requires step 12 to have run; otherwise nothing is recorded.
            if ((_detallista == null) || (_detallista.InvoiceCreator == null))
                return;


            _detallista.InvoiceCreator.alternatePartyIdentification = new detallistaInvoiceCreatorAlternatePartyIdentification { type = tipo, Value = alternatePartyIdentificationValue };

        }

        /// <summary>
        /// Metodo para identicar el número de identificación de la Aduana Mexicana
        /// </summary>
        /// <param name="numeroDeLocalizacionGlobal">clave de identificación para entidades legales o físicas como parte del comercio.</param>
        public void ComplementoDetallista15_Customs(string numeroDeLocalizacionGlobal)
        {
            if (_detallista == null) return;

            // Customs entries accumulate with no upper limit, and duplicates are kept.
            if (_lstCustoms == null)
            {
                _lstCustoms = new List<detallistaCustoms>();
            }

            var customs = new detallistaCustoms { gln = numeroDeLocalizacionGlobal };

            _lstCustoms.Add(customs);

        }

        /// <summary>
        /// Metodo que contiene un objeto de moneda donde describe la moneda, tasa de cambio y más.
        /// </summary>
        /// <param name="moneda">Clave de la moneda.</param>
        /// <param name="tasaDeCambio">Ultimo tipo de cambio registrado en Banco de México, para la moneda.</param>
        public void ComplementoDetallista16_Currency(detallistaCurrencyCurrencyISOCode moneda, decimal tasaDeCambio)
        {
            if (_detallista == null) return;

            // Several currencies may be added. Step 17 always targets the last one added.
            if (_lstCurrency == null)
            {
                _lstCurrency = new List<detallistaCurrency>();
            }

            var currency = new detallistaCurrency { currencyISOCode = moneda };

            // A zero or negative rate is treated as absent: the Specified flag stays false, so the
            // rate is not serialized.
            if (tasaDeCambio > 0)
            {
                currency.rateOfChange = tasaDeCambio;
                currency.rateOfChangeSpecified = true;
            }

            _lstCurrency.Add(currency);
        }

        /// <summary>
        /// Objeto que identifica la funcion de la moneda: original, conversion, resultado u otro.
        /// </summary>
        /// <param name="currencyFunction">Funcion de la Moneda.</param>
        public void ComplementoDetallista17_Currency_CurrencyFunction(detallistaCurrencyCurrencyFunction currencyFunction)
        {
            // The function applies to the most recently added currency, so call it after the
            // matching step 16. Without any currency the call is ignored.
            if ((_detallista == null) || (_lstCurrency == null))
                return;

            if (_lstCurrency.Count <= 0) return;
            var current = _lstCurrency[_lstCurrency.Count - 1];

            // The array is rebuilt with one more element on every call, so functions accumulate in
            // call order and duplicates are kept.
            if (current.currencyFunction == null)
            {
                current.currencyFunction = new[]
                { currencyFunction};

            }
            else
            {
                var lista = current.currencyFunction.ToList();
                lista.Add(currencyFunction);
                current.currencyFunction = lista.ToArray();
            }

        }

        /// <summary>
        /// Metodo que establece los terminos de pago: el evento a partir del cual se cuenta el plazo
        /// y la relacion de tiempo respecto a ese evento.
        /// </summary>
        /// <param name="paymentTermsEvent">Indica la fecha de efectividad del aline en base a si es fecha neta o no.</param>
        /// <param name="paymentTermsRelationTime">Identifica si la fecha de termino se basa en la entidad de pago de otro nodo. Si son iguales o no.</param>
        /// <param name="paymentTermsRelationTimeSpecified">Indica que la relacion de tiempo es especificada.</param>
        public void ComplementoDetallista18_PaymentTerms(detallistaPaymentTermsPaymentTermsEvent paymentTermsEvent, detallistaPaymentTermsPaymentTermsRelationTime paymentTermsRelationTime, bool paymentTermsRelationTimeSpecified)
        {
            if (_detallista == null) return;

            // Replacing paymentTerms discards any netPayment or discountPayment set earlier, so
            // steps 19 and 20 must come after this one.
            _detallista.paymentTerms = new detallistaPaymentTerms { paymentTermsEvent = paymentTermsEvent, PaymentTermsRelationTime = paymentTermsRelationTime, PaymentTermsRelationTimeSpecified = paymentTermsRelationTimeSpecified };

        }

        /// <summary>
        /// Metodo que contiene la fecha de pago o el numero de dias despues de colocada la orden de pago, es decir a que tiempo se levanta la alarma de pago.
        /// </summary>
        /// <param name="periodo">El valor númerico del período.</param>
        /// <param name="tipo">Tipo del periodo. La fecha de vencimiento o el numero de dias proyectados.</param>
        public void ComplementoDetallista19_PaymentTerms_NetPayment(string periodo, detallistaPaymentTermsNetPaymentNetPaymentTermsType tipo)
        {
            // Silently ignored unless step 18 ran first.
            if (_detallista == null || _detallista.paymentTerms == null) return;

            _detallista.paymentTerms.netPayment = new detallistaPaymentTermsNetPayment
            {
                netPaymentTermsType = tipo,
                paymentTimePeriod = new detallistaPaymentTermsNetPaymentPaymentTimePeriod
                {
                    timePeriodDue = new detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDue
                    {
                        timePeriod = detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDueTimePeriod.DAYS,
                        value = periodo
                    }
                }
            };

        }

        /// <summary>
        /// Metodo que contiene el porcentaje de descuento por pronto pago.
        /// </summary>
        /// <param name="porcentaje">Porcentaje de descuento</param>
        /// <param name="tipoDescuento">Tipo de descuento: Tipo de transacción por adelantado; Descuento final de linea.</param>
        public void ComplementoDetallista20_PaymentTerms_DiscountPayment(string porcentaje, detallistaPaymentTermsDiscountPaymentDiscountType tipoDescuento)
        {
            // Silently ignored unless step 18 ran first. Calling again replaces the earlier
            // discount.
            if (_detallista == null || _detallista.paymentTerms == null) return;
            _detallista.paymentTerms.discountPayment = new detallistaPaymentTermsDiscountPayment { discountType = tipoDescuento, percentage = porcentaje };
        }

        /// <summary>
        /// Metodo que describe la información de los cargos ó descuentos/ tope de gastos de servicios especiales.
        /// </summary>
        /// <param name="porcentaje">Porcentaje</param>
        /// <param name="numeroSecuencia">Numero secuencial que identifica el cargo o descuento</param>
        /// <param name="tipoCargo">Indicador del cargo o descuento aplicado.</param>
        /// <param name="cargoTipoSolucion">Declaración de aplicación, o no, del cargo o descuento.</param>
        /// <param name="tipoServicioEspecial">Clave del servicio especial que el se requiere para el tope de gasto o cargo fijo.</param>
        /// <param name="servicioEspecialEspecificado">Indicador de si el servicio especial es especificado</param>
        public void ComplementoDetallista21_AllowanceCharge(decimal porcentaje, string numeroSecuencia, detallistaAllowanceChargeAllowanceChargeType tipoCargo, detallistaAllowanceChargeSettlementType cargoTipoSolucion, detallistaAllowanceChargeSpecialServicesType tipoServicioEspecial, bool servicioEspecialEspecificado)
        {
            if (_detallista == null) return;

            if (_lstAllowanceCharge == null)
            {
                _lstAllowanceCharge = new List<detallistaAllowanceCharge>();
            }

            // The percentage is always expressed against INVOICE_VALUE. No fixed monetary amount
            // is produced here.
            var charge = new detallistaAllowanceCharge
            {
                allowanceChargeType = tipoCargo,
                monetaryAmountOrPercentage = new detallistaAllowanceChargeMonetaryAmountOrPercentage
                {
                    rate = new detallistaAllowanceChargeMonetaryAmountOrPercentageRate
                    {
                        @base = detallistaAllowanceChargeMonetaryAmountOrPercentageRateBase.INVOICE_VALUE,
                        percentage = porcentaje
                    }
                }
            };

            charge.sequenceNumber = numeroSecuencia;
            charge.settlementType = cargoTipoSolucion;
            charge.specialServicesType = tipoServicioEspecial;
            // specialServicesType is serialized only when this flag is true. Otherwise the enum
            // value passed in is left out.
            charge.specialServicesTypeSpecified = servicioEspecialEspecificado;

            _lstAllowanceCharge.Add(charge);
        }

        /// <summary>
        /// Metodo para identificar el segmento de la mercancia.
        /// </summary>
        /// <param name="number">Numeral de identificación del segmento, enumerado del 1 al 100,000.</param>
        /// <param name="tipo">Indicador que identifica que producto o mercancia es la que se describe. Valores: 'EP' Producto; 'SH' Envio.</param>
        public void ComplementoDetallista22_LineItem(string number, string tipo)
        {
            // Each call starts a new line item. Steps 23 to 37 all apply to the most recently
            // added one, so a line's details must be set before the next step 22 call.
            if (_detallista == null) return;

            if (_lstLineItem == null)
            {
                _lstLineItem = new List<detallistaLineItem>();
            }

            var lineItem = new detallistaLineItem
            {
                number = number,
                type = tipo
            };

            _lstLineItem.Add(lineItem);
        }

        /// <summary>
        /// Metodo que contiene información adicional sobre la cantidad que se lista por producto.
        /// </summary>
        /// <param name="textos">Nodo que va en base al renglon actual.</param>
        /// <param name="quantityType">Al parecer contiene el tipo de valor. Ej: 'Dias', 'Precio', etc..</param>
        public void ComplementoDetallista23_LineItem_AditionalQuantity(detallistaLineItemAditionalQuantityQuantityType quantityType, string textos)
        {
            if (_detallista == null) return;

            // If no line item exists yet, the detail is dropped without any error.
            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            // The pipe splits textos into several text parts. A null textos throws.
            var aditionalQuantity = new detallistaLineItemAditionalQuantity
            {
                QuantityType = quantityType,
                Text = textos.Split('|')
            };

            // The array grows by copying on each call, so entries keep their call order and
            // repeated calls add more instead of replacing.
            if (current.aditionalQuantity == null)
            {
                current.aditionalQuantity = new[]
                { aditionalQuantity};
            }
            else
            {
                var lista = current.aditionalQuantity.ToList();
                lista.Add(aditionalQuantity);
                current.aditionalQuantity = lista.ToArray();
            }

        }


        /// <summary>
        /// Metodo para describir la información por renglon para cantidad, porcentaje, número y tipo de servicio especial, y si se aplica cargo o descuento por la línea.
        /// </summary>
        /// <param name="porcentajePorUnidad">Dónde especificar el descuento/ cargo como un porcentaje, contiene la tasa del descuento/cargo a aplicar.</param>
        /// <param name="cantidadPorUnidad">Que unidad de medida se requiere aplicar el cargo/descuento.</param>
        /// <param name="numeroSecuencial">Numero secuencial que lo identifica en la seccion de cargo/descuento de la linea.</param>
        /// <param name="allowanceChargeType">Indicador del cargo, descuento aplicado o textual de la referencia de cargo/descuento de la linea.</param>
        /// <param name="tipoCargoSolucion">Clave del servicio especial que se requiere para el tope de precio o cargo fijo.</param>
        /// <param name="tipoCargoSolucionEspecificado"></param>
        /// <param name="tipoServicioEspecial">Indicador de si se usa un servicio especial para el presente cargo de descuento.</param>
        /// <param name="tipoServicioEspecialEspecificado"></param>
        public void ComplementoDetallista24_LineItem_AllowanceCharge(string porcentajePorUnidad, string cantidadPorUnidad, string numeroSecuencial, detallistaLineItemAllowanceChargeAllowanceChargeType allowanceChargeType, detallistaLineItemAllowanceChargeSettlementType tipoCargoSolucion, bool tipoCargoSolucionEspecificado, detallistaLineItemAllowanceChargeSpecialServicesType tipoServicioEspecial, bool tipoServicioEspecialEspecificado)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;


            var current = _lstLineItem[_lstLineItem.Count - 1];

            // Both the percentage and the per-unit amount are always set, and either may be null.
            // The Specified flags decide whether settlementType and specialServicesType are
            // written.
            var allowanceCharge =
                new detallistaLineItemAllowanceCharge
                {
                    allowanceChargeType = allowanceChargeType,
                    monetaryAmountOrPercentage = new detallistaLineItemAllowanceChargeMonetaryAmountOrPercentage
                    {
                        percentagePerUnit = porcentajePorUnidad,
                        ratePerUnit = new detallistaLineItemAllowanceChargeMonetaryAmountOrPercentageRatePerUnit { amountPerUnit = cantidadPorUnidad }
                    },
                    sequenceNumber = numeroSecuencial,
                    settlementType = tipoCargoSolucion,
                    settlementTypeSpecified = tipoCargoSolucionEspecificado,
                    specialServicesType = tipoServicioEspecial,
                    specialServicesTypeSpecified = tipoServicioEspecialEspecificado
                };

            if (current.allowanceCharge == null)
            {
                current.allowanceCharge = new[]
                { allowanceCharge};
            }
            else
            {
                var lista = current.allowanceCharge.ToList();
                lista.Add(allowanceCharge);
                current.allowanceCharge = lista.ToArray();
            }
        }

        /// <summary>
        /// Información genérica de cada linea del artículo actual.
        /// </summary>
        /// <param name="textos">Código para seleccionar el Tipo de archivo.</param>
        /// <param name="tipoIdenteificacion">ISO 6523 ICD List 0160 Codigo para autorizar el proceso del codigo del artículo.</param>
        public void ComplementoDetallista25_LineItem_AlternateTradeItemIdentification(string textos, detallistaLineItemAlternateTradeItemIdentificationType tipoIdenteificacion)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            // A pipe in textos separates several text parts. A null textos throws.
            var alternateTradeItemIdentification = new detallistaLineItemAlternateTradeItemIdentification
            {
                Text = textos.Split('|'),
                type = tipoIdenteificacion
            };

            if (current.alternateTradeItemIdentification == null)
            {
                current.alternateTradeItemIdentification = new[]
                { alternateTradeItemIdentification};
            }
            else
            {
                var lista = current.alternateTradeItemIdentification.ToList();
                lista.Add(alternateTradeItemIdentification);
                current.alternateTradeItemIdentification = lista.ToArray();
            }
        }

        /// <summary>
        /// Metodo que contiene información sobre el fabricante del producto del renglon actual.
        /// </summary>
        /// <param name="tipoIdentificacion">Tipo del identificador.</param>
        /// <param name="partyIdentificacionValue">Valor del identificador.</param>
        /// <param name="numeroDeLocalizacionGlobal">Clave de identificación del fabricante para entidades legales o físicas como parte del comercio.</param>
        /// <param name="nombre">Nombre del fabricante.</param>
        /// <param name="fechaReferencia">Fecha de referencia del produccto (MAYÚSCULA INICIAL).</param>
        public void ComplementoDetallista26_LineItem_Customs(detallistaLineItemCustomsAlternatePartyIdentificationType tipoIdentificacion, string partyIdentificacionValue, string numeroDeLocalizacionGlobal, string nombre, string fechaReferencia)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            // The reference date is always parsed. A null fechaReferencia gives DateTime.MinValue,
            // and empty or unparsable text throws FormatException.
            var customs =
                new detallistaLineItemCustoms
                {
                    alternatePartyIdentification = new detallistaLineItemCustomsAlternatePartyIdentification { type = tipoIdentificacion, Value = partyIdentificacionValue },
                    gln = numeroDeLocalizacionGlobal,

                    nameAndAddress = new detallistaLineItemCustomsNameAndAddress
                    {
                        name = nombre,

                    },
                    ReferenceDate = Convert.ToDateTime(fechaReferencia)
                };

            if (current.Customs == null)
            {
                current.Customs = new[] { customs };
            }
            else
            {
                var lista = current.Customs.ToList();
                lista.Add(customs);
                current.Customs = lista.ToArray();
            }
        }

        /// <summary>
        /// Metodo que contiene información extendida sobre el producto actual de la factura.
        /// </summary>
        /// <param name="fechaProduccion">Fehca de producción del producto actual.</param>
        /// <param name="fechaProduccionEspecificada">Indica que la fecha es expecificada.</param>
        /// <param name="valor">Valor númerico del elemento.</param>
        public void ComplementoDetallista27_LineItem_ExtendedAttributes(string fechaProduccion, bool fechaProduccionEspecificada, string valor)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            // The production date is parsed even when fechaProduccionEspecificada is false. In
            // that case it is simply not serialized, but bad text still throws.
            var extendedAttributes = new detallistaLineItemLotNumber
            {
                productionDate = Convert.ToDateTime(fechaProduccion),
                productionDateSpecified = fechaProduccionEspecificada,
                Value = valor
            };

            if (current.extendedAttributes == null)
            {
                current.extendedAttributes = new[]
                { extendedAttributes };
            }
            else
            {
                var lista = current.extendedAttributes.ToList();
                lista.Add(extendedAttributes);
                current.extendedAttributes = lista.ToArray();
            }
        }


        /// <summary>
        /// Metodo que contiene información referente a la cantidad del producto actual facturado.
        /// </summary>
        /// <param name="invoicedQuantityText">Texto de cantidad unitaria del producto.</param>
        /// <param name="invoicedQuantityUniteOfMeasure">Unidad de medida de la cantidad unitaria.</param>
        public void ComplementoDetallista28_LineItem_InvoicedQuantity(string invoicedQuantityText, string invoicedQuantityUniteOfMeasure)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            // Replaces any earlier quantity of the current line. Pipes in the text produce several
            // parts, and a null text throws.
            current.invoicedQuantity = new detallistaLineItemInvoicedQuantity
            {
                Text = invoicedQuantityText.Split('|'),
                unitOfMeasure = invoicedQuantityUniteOfMeasure
            };

        }

        /// <summary>
        /// Metodo para describir la información de entrega del producto dentro del contenedor, palet o otro emieable.
        /// </summary>
        /// <param name="serialShippingContainerCode">Identificador numerico del producto o número de palet.</param>
        /// <param name="serialShippingContainerCodeType">Tipo del número de identificador del producto actual.</param>
        public void ComplementoDetallista29_LineItem_LogisticUnits(string serialShippingContainerCode, detallistaLineItemLogisticUnitsSerialShippingContainerCodeType serialShippingContainerCodeType)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            // A later call replaces this, so each line keeps only one logistic unit.
            current.LogisticUnits = new detallistaLineItemLogisticUnits
            {
                serialShippingContainerCode = new detallistaLineItemLogisticUnitsSerialShippingContainerCode
                {
                    type = serialShippingContainerCodeType,
                    Value = serialShippingContainerCode
                }
            };

        }

        /// <summary>
        /// Metodo para indicar las caracteristicas de entrega del producto actual.
        /// </summary>
        /// <param name="descripcion">Apreciación para el producto.</param>
        /// <param name="cantidad">Cantidades de palets necesarias.</param>
        /// <param name="tipo">Condiciones de entrega (flete) Pagado o Por Cobrar.</param>
        public void ComplementoDetallista30_LineItem_PalletInformation(string descripcion, string cantidad, detallistaLineItemPalletInformationTransportMethodOfPayment tipo)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            // A null descripcion throws at Split.
            current.palletInformation = new detallistaLineItemPalletInformation
            {
                description = new detallistaLineItemPalletInformationDescription { Text = descripcion.Split('|') },
                palletQuantity = cantidad,
                transport = new detallistaLineItemPalletInformationTransport { methodOfPayment = tipo }
            };
        }

        /// <summary>
        /// Metodo para contener los campos totales de sobre el costo de transporte y pago del producto actual.
        /// </summary>
        /// <param name="grossAmount">Cantidad por pago del coste de transporte sin aditivos o impuestos.</param>
        /// <param name="netAmount">Monto sin impuestos sobre el coste del producto.</param>
        public void ComplementoDetallista31_LineItem_TotalLineAmount(decimal grossAmount, decimal netAmount)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            // Replaces any earlier totals of the current line.
            current.totalLineAmount = new detallistaLineItemTotalLineAmount
            {
                grossAmount = new detallistaLineItemTotalLineAmountGrossAmount { Amount = grossAmount },
                netAmount = new detallistaLineItemTotalLineAmountNetAmount { Amount = netAmount }
            };
        }

        /// <summary>
        /// Metodo de información relacionado a la descripción del producto actual.
        /// </summary>
        /// <param name="language">Lenguaje del texto del producto.</param>
        /// <param name="languageEspecified">Indicador de lenguaje expecificado.</param>
        /// <param name="longText">Descripción larga del producto.</param>
        public void ComplementoDetallista32_LineItem_TradeItemDescriptionInformation(detallistaLineItemTradeItemDescriptionInformationLanguage language, bool languageEspecified, string longText)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            current.tradeItemDescriptionInformation = new detallistaLineItemTradeItemDescriptionInformation
            {
                language = language,
                languageSpecified = languageEspecified,
                longText = longText
            };
        }


        /// <summary>
        /// Metodo para describir la identificación genérica del producto.
        /// </summary>
        /// <param name="gtin">Código de lectura del módulo genérico para el producto.</param>
        public void ComplementoDetallista33_LineItem_TradeItemIdentification(string gtin)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            current.tradeItemIdentification = new detallistaLineItemTradeItemIdentification { gtin = gtin };
        }

        /// <summary>
        /// Metodo que contiene la información de impuestos aplicados al producto actual.
        /// </summary>
        /// <param name="referenceNumber">Número de referencia de aux.</param>
        /// <param name="taxCategoria">Aplica algún impuesto.</param>
        /// <param name="taxCategorySpecified">Indicador de impuesto especificado.</param>
        /// <param name="taxTypeDescription">Tipo de impuesto aplicado.</param>
        /// <param name="taxAmount">Monto del impuesto.</param>
        /// <param name="taxPercentage">El porcentaje aplicado al costo o precio del producto actual.</param>
        public void ComplementoDetallista34_LineItem_TradeItemTaxInformation(string referenceNumber, detallistaLineItemTradeItemTaxInformationTaxCategory taxCategoria, bool taxCategorySpecified, detallistaLineItemTradeItemTaxInformationTaxTypeDescription taxTypeDescription, decimal taxAmount, decimal taxPercentage)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            var tradeItemTaxInformation = new detallistaLineItemTradeItemTaxInformation
            {
                referenceNumber = referenceNumber,
                taxCategory = taxCategoria,
                taxCategorySpecified = taxCategorySpecified,
                taxTypeDescription = taxTypeDescription,
                tradeItemTaxAmount = new detallistaLineItemTradeItemTaxInformationTradeItemTaxAmount { taxAmount = taxAmount, taxPercentage = taxPercentage }
            };

            // Several tax entries accumulate on the current line in call order.
            if (current.tradeItemTaxInformation == null)
            {
                current.tradeItemTaxInformation = new[] { tradeItemTaxInformation };
            }
            else
            {
                var lista = current.tradeItemTaxInformation.ToList();
                lista.Add(tradeItemTaxInformation);
                current.tradeItemTaxInformation = lista.ToArray();
            }
        }

        /// <summary>
        /// Metodo para contener información sobre las referencias del producto actual.
        /// </summary>
        /// <param name="valorEspecificacionReferencia">Valor para identificar el tipo de referencia, consultar tablas ANSI.</param>
        /// <param name="tipoIdentificacionReferencia">Número/Código giro de especificación.</param>
        public void ComplementoDetallista35_LineItem_AdditionalInformation(string valorEspecificacionReferencia, detallistaLineItemAdditionalInformationReferenceIdentificationType tipoIdentificacionReferencia)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            // Each call replaces the earlier reference, so only the last one is kept per line.
            current.AdditionalInformation = new detallistaLineItemAdditionalInformation
            {
                referenceIdentification = new detallistaLineItemAdditionalInformationReferenceIdentification
                {
                    type = tipoIdentificacionReferencia,
                    Value = valorEspecificacionReferencia
                }
            };
        }

        /// <summary>
        /// Metodo para identificar el precio individual del producto actual.
        /// </summary>
        /// <param name="grossPriceAmount">Cantidad unitaria del producto o costo unitario del elemento.</param>
        public void ComplementoDetallista36_LineItem_GrossPrice(decimal grossPriceAmount)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            current.grossPrice = new detallistaLineItemGrossPrice { Amount = grossPriceAmount };
        }

        /// <summary>
        /// Metodo para describir la información del total del producto actual, sin considerar costos adicionales.
        /// </summary>
        /// <param name="netPriceAmount">Monto del costo individual del producto actual sin aditivos.</param>
        public void ComplementoDetallista37_LineItem_NetPrice(decimal netPriceAmount)
        {
            if (_detallista == null) return;

            if ((_lstLineItem == null) || (_lstLineItem.Count <= 0)) return;

            var current = _lstLineItem[_lstLineItem.Count - 1];

            current.netPrice = new detallistaLineItemNetPrice { Amount = netPriceAmount };
        }

        /// <summary>
        /// Metodo para describir la información sobre el tiempo del cargo o descuento total de la factura actual.
        /// </summary>
        /// <param name="chargeType">Indica si el monto a procesar es un descuento o cagando un producto.</param>
        /// <param name="amount">El monto del descuento o cargo.</param>
        /// <param name="amountSpecified">Indica que el monto fué expecificado.</param>
        /// <param name="servicesType">Tipo del servicio especial.</param>
        /// <param name="serviceTypeSpecified">Indicador de servicio de descuento o cargo especial.</param>
        public void ComplementoDetallista38_TotalAllowanceCharge(detallistaTotalAllowanceChargeAllowanceOrChargeType chargeType, decimal amount, bool amountSpecified, detallistaTotalAllowanceChargeSpecialServicesType servicesType, bool serviceTypeSpecified)
        {
            if (_detallista == null) return;

            var allowanceCharge = new detallistaTotalAllowanceCharge
            {
                allowanceOrChargeType = chargeType,
                Amount = amount,
                AmountSpecified = amountSpecified,
                specialServicesType = servicesType,
                specialServicesTypeSpecified = serviceTypeSpecified
            };

            // Invoice-level allowances and charges accumulate in call order, and duplicates are
            // kept.
            if (_detallista.TotalAllowanceCharge == null)
            {
                _detallista.TotalAllowanceCharge = new[] { allowanceCharge };
            }
            else
            {
                var lista = _detallista.TotalAllowanceCharge.ToList();
                lista.Add(allowanceCharge);
                _detallista.TotalAllowanceCharge = lista.ToArray();
            }
        }

        /// <summary>
        /// Metodo para indicar el monto total de la factura.
        /// </summary>
        /// <param name="cantidad">Monto total de la factura.</param>
        public void ComplementoDetallista38_TotalAmount(decimal cantidad)
        {
            if (_detallista == null) return;
            // Each call replaces the previous total. The value is written as given and is not
            // compared with the line sums.
            _detallista.totalAmount = new detallistaTotalAmount { Amount = cantidad };
        }

        /// <summary>
        /// Metodo que cierra el complemento de Detallista integrando lo encontrado al CFD 4.0
        /// </summary>
        /// <param name="cfd">Objeto del CFD 4.0 con su integración respectiva.</param>
        public void ComplementoDetallista39_Cerrar33(FenlaTix.CfdV40.Comprobante cfd)
        {
            // If step 01 never ran, closing does nothing and no complement is attached to the
            // invoice.
            if (_detallista == null) return;

            // The collected lists become arrays only here, so anything added after this call never
            // reaches the serialized complement. A list that was never created leaves its node
            // null, and the serializer then omits it.
            if (_lstInstruccionesEspeciales != null)
            {
                _detallista.specialInstruction = _lstInstruccionesEspeciales.ToArray();
            }

            if (_lstIdReferencias != null)
            {
                // Reference IDs can be added without calling step 03. In that case an empty
                // orderIdentification is created here to hold them, with no ReferenceDate.
                if (_detallista.orderIdentification == null)
                {
                    _detallista.orderIdentification = new detallistaOrderIdentification();
                }
                _detallista.orderIdentification.referenceIdentification = _lstIdReferencias.ToArray();
            }

            if (_lstInformacionAdicional != null)
            {
                _detallista.AdditionalInformation = _lstInformacionAdicional.ToArray();
            }

            if (_lstReferenciasDeEntrega != null)
            {
                // Delivery references can be added without calling step 06. An empty DeliveryNote
                // is created here to hold them, with no date.
                if (_detallista.DeliveryNote == null)
                {
                    _detallista.DeliveryNote = new detallistaDeliveryNote();
                }
                _detallista.DeliveryNote.referenceIdentification = _lstReferenciasDeEntrega.ToArray();
            }

            if (_datosEntregaValores != null)
            {
                // Defensive creation of shipTo. ComplementoDetallista11 only fills the lists once
                // shipTo exists, but a later call to step 10 replaces shipTo, so the address is
                // attached here, after all shipTo changes.
                if (_detallista.shipTo == null)
                {
                    _detallista.shipTo = new detallistaShipTo();
                }

                // Items and ItemsElementName are paired by index, so entry i of the values is
                // written under the element kind at entry i of the types. The two lists are only
                // ever filled together, which keeps their lengths equal.
                _detallista.shipTo.nameAndAddress = new detallistaShipToNameAndAddress
                {
                    Items = _datosEntregaValores.ToArray(),
                    ItemsElementName = _datosDeEntregaTipo.ToArray()
                };
            }

            if (_lstCustoms != null)
            {
                _detallista.Customs = _lstCustoms.ToArray();
            }

            if (_lstCurrency != null)
            {
                _detallista.currency = _lstCurrency.ToArray();
            }

            if (_lstAllowanceCharge != null)
            {
                _detallista.allowanceCharge = _lstAllowanceCharge.ToArray();
            }

            if (_lstLineItem != null)
            {
                _detallista.lineItem = _lstLineItem.ToArray();
            }

            // This serializes and attaches the complement under its schema location, element name
            // and namespace. Calling this twice serializes the same object again and passes it to
            // IntegrarComplemento each time.
            cfd.IntegrarComplemento(_detallista.Serialize(), "http://www.sat.gob.mx/detallista http://www.sat.gob.mx/sitio_internet/cfd/detallista/detallista.xsd", "detallista", "http://www.sat.gob.mx/detallista");
        }



    }
}
