/*
 * Builds a transport-waybill complement for an invoice. Callers add its pieces in a series of
 * calls and then attach the result to a comprobante. All methods share two pieces of state: the
 * ComplementoCartaPorte object graph, and a dictionary of goods lines keyed by generated ids.
 * Goods-level methods find their line through the id returned when it was added. Section-level
 * methods (road, maritime, rail) must run before the methods that add their child rows, which
 * silently do nothing otherwise. CompletarCartaPorte then recomputes totals and clears fields that
 * do not apply to the chosen transport modes, and AgregarComplementoCartaPorteCerrar runs it
 * before serializing the complement into the comprobante.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using FenlaTix.CfdV40;
using FenlaTix.Extensions;

namespace FenlaTix.Complementos.Comprobante.CartaPorte.V2
{
	/// <summary>
	/// Accumulates one complement across many calls, so an instance is meant to describe a single
	/// waybill from first add to final close.
	/// </summary>
	public class FachadaCartaPorte20
	{
		/// <summary>
		/// Holds every goods line added through CartaPorteMercanciaAgregar or already present in a
		/// complement passed to the constructor; the Mercancia list on the complement is rebuilt
		/// from its values on each add.
		/// </summary>
		private Dictionary<string, CartaPorteMercanciasMercancia> _mercancias;
		/// <summary>
		/// Complemento de carta porte 2.0.
		/// </summary>
		public CartaPorte ComplementoCartaPorte { get; set; }
		/// <summary>
		/// Constructor de fachada de carta porte 2.0.
		/// </summary>
		/// <param name="complementoCartaPorte">Complemento de carta porte.</param>
		public FachadaCartaPorte20(CartaPorte complementoCartaPorte)
			: this()
		{
			// The default constructor has already run and built an empty complement; this
			// assignment replaces it with the caller's object, so later calls modify that object
			// in place.
			ComplementoCartaPorte = complementoCartaPorte;
			// Existing goods lines get fresh keys. These keys are never returned, so the id-taking
			// goods methods reach only lines whose id came from CartaPorteMercanciaAgregar.
			if(ComplementoCartaPorte?.Mercancias?.Mercancia != null)
			{
				foreach(CartaPorteMercanciasMercancia m in ComplementoCartaPorte.Mercancias.Mercancia)
					_mercancias.Add(Guid.NewGuid().ToString("N"), m);
			}
		}
		/// <summary>
		/// Starts with an empty location list and an empty goods section, so later calls that reach
		/// into Mercancias without a null check find an object there.
		/// </summary>
		public FachadaCartaPorte20() 
		{
			ComplementoCartaPorte = new CartaPorte();
			ComplementoCartaPorte.Ubicaciones = new List<CartaPorteUbicacion>();
			ComplementoCartaPorte.Mercancias = new CartaPorteMercancias();
			// Only this instance's dictionary is created here. Goods already present in a
			// complement passed to the other constructor are added to it there.
			_mercancias = new Dictionary<string, CartaPorteMercanciasMercancia>();
		}
		/// <summary>
		/// Agregando datos generales de complemento de carta porte 2.0.
		/// </summary>
		/// <param name="transpInternac">Sí o No.</param>
		/// <param name="entradaSalidaMerc">Entrada o Salida.</param>
		/// <param name="paisOrigenDestino">PaisOrigenDestino</param>
		/// <param name="viaEntradaSalida">ViaEntradaSalida</param>
		/// <param name="totalDistRec">Total de la distancia recorrida.</param>
		public void CartaPorte(string transpInternac
			, string entradaSalidaMerc
			, string paisOrigenDestino
			, string viaEntradaSalida
			, decimal totalDistRec)
		{
			// The comparison is exact and case-sensitive: any other value, including "No", null or
			// a different spelling, takes the else branch and drops the three cross-border fields.
			ComplementoCartaPorte.TranspInternac = CGlobal.GetSafeString(transpInternac);
			if(string.Equals(ComplementoCartaPorte.TranspInternac, "Sí"))
			{
				ComplementoCartaPorte.EntradaSalidaMerc = CGlobal.GetSafeString(entradaSalidaMerc);
				ComplementoCartaPorte.PaisOrigenDestino = CGlobal.GetSafeString(paisOrigenDestino);
				ComplementoCartaPorte.ViaEntradaSalida = CGlobal.GetSafeString(viaEntradaSalida);
			}
			else
			{
				ComplementoCartaPorte.EntradaSalidaMerc = null;
				ComplementoCartaPorte.PaisOrigenDestino = null;
				ComplementoCartaPorte.ViaEntradaSalida = null;
			}
			// Both values can be overwritten later: CartaPorteUbicacionAgregar replaces
			// TotalDistRec with the sum of all locations, and CompletarCartaPorte recomputes it
			// from destination distances.
			ComplementoCartaPorte.TotalDistRec = totalDistRec;
			// A zero or negative distance leaves the attribute unspecified, so it is omitted from
			// the serialized output.
			ComplementoCartaPorte.TotalDistRecSpecified = ComplementoCartaPorte.TotalDistRec > 0;
		}
		/// <summary>
		/// Adds one location without an address and refreshes the document-wide distance total
		/// after each add.
		/// </summary>
		public void CartaPorteUbicacionAgregar(string tipoUbicacion
			, string idUbicacion
			, string rfcRemitenteDestinatario
			, string nombreRemitenteDestinatario
			, string numRegIdTrib
			, string residenciaFiscal
			, string numEstacion
			, string nombreEstacion
			, string navegacionTrafico
			, DateTime fechaHoraSalidaLlegada
			, string tipoEstacion
			, decimal distanciaRecorrida)
		{
			CartaPorteUbicacion obj = new CartaPorteUbicacion();
			obj.TipoUbicacion = CGlobal.GetSafeString(tipoUbicacion);
			obj.IDUbicacion = CGlobal.GetSafeString(idUbicacion);
			obj.RFCRemitenteDestinatario = CGlobal.GetSafeString(rfcRemitenteDestinatario);
			obj.NombreRemitenteDestinatario = CGlobal.GetSafeString(nombreRemitenteDestinatario, 254);
			obj.NumRegIdTrib = CGlobal.GetSafeString(numRegIdTrib, 40);
			obj.ResidenciaFiscal = CGlobal.GetSafeString(residenciaFiscal);
			// The station number is kept only for foreign or blank residence. "MEX" instead clears
			// the residence itself and leaves NumEstacion unset.
			if(!string.Equals(obj.ResidenciaFiscal, "MEX"))
			{
				obj.NumEstacion = CGlobal.GetSafeString(numEstacion);
			}
			else
			{
				obj.ResidenciaFiscal = null;
			}
			obj.NombreEstacion = CGlobal.GetSafeString(nombreEstacion, 50);
			obj.NavegacionTrafico = CGlobal.GetSafeString(navegacionTrafico);
			obj.FechaHoraSalidaLlegada = fechaHoraSalidaLlegada;
			obj.TipoEstacion = CGlobal.GetSafeString(tipoEstacion);
			obj.DistanciaRecorrida = CGlobal.GetSafeDecimal(distanciaRecorrida, 2, false);
			// The flag is decided from the raw argument, not from the value returned by
			// GetSafeDecimal.
			obj.DistanciaRecorridaSpecified = distanciaRecorrida > 0;

			// The string comparison is exact. For an "Origen" location, any distance passed in is
			// discarded and the attribute is omitted.
			if(string.Equals(obj.TipoUbicacion, "Origen"))
			{
				obj.DistanciaRecorrida = 0;
				obj.DistanciaRecorridaSpecified = false;
			}

			if(ComplementoCartaPorte.Ubicaciones == null)
				ComplementoCartaPorte.Ubicaciones = new List<CartaPorteUbicacion>();
			ComplementoCartaPorte.Ubicaciones.Add(obj);

			// Sums every location, not just destinations, and leaves TotalDistRecSpecified as it
			// was. For example, Origen 0, Destino 120.5 and Destino 80 give 200.5.
			ComplementoCartaPorte.TotalDistRec = ComplementoCartaPorte.Ubicaciones.Sum(a => a.DistanciaRecorrida);
		}
		/// <summary>
		/// Adds a location with an address. Unlike CartaPorteUbicacionAgregar, it keeps the
		/// distance for an "Origen" location as given, sets NumEstacion regardless of residence,
		/// and does not refresh TotalDistRec.
		/// </summary>
		public void CartaPorteUbicacionConDomicilioAgregar(string tipoUbicacion
			, string idUbicacion
			, string rfcRemitenteDestinatario
			, string nombreRemitenteDestinatario
			, string numRegIdTrib
			, string residenciaFiscal
			, string numEstacion
			, string nombreEstacion
			, string navegacionTrafico
			, DateTime fechaHoraSalidaLlegada
			, string tipoEstacion
			, decimal distanciaRecorrida
			, string calle
			, string numeroExterior
			, string numeroInterior
			, string colonia
			, string localidad
			, string referencia
			, string municipio
			, string estado
			, string pais
			, string codigoPostal)
		{
			CartaPorteUbicacion obj = new CartaPorteUbicacion();
			obj.TipoUbicacion = CGlobal.GetSafeString(tipoUbicacion);
			obj.IDUbicacion = CGlobal.GetSafeString(idUbicacion);
			obj.RFCRemitenteDestinatario = CGlobal.GetSafeString(rfcRemitenteDestinatario);
			obj.NombreRemitenteDestinatario = CGlobal.GetSafeString(nombreRemitenteDestinatario, 254);
			obj.NumRegIdTrib = CGlobal.GetSafeString(numRegIdTrib, 40);
			obj.ResidenciaFiscal = CGlobal.GetSafeString(residenciaFiscal);
			obj.NumEstacion = CGlobal.GetSafeString(numEstacion);
			obj.NombreEstacion = CGlobal.GetSafeString(nombreEstacion, 50);
			obj.NavegacionTrafico = CGlobal.GetSafeString(navegacionTrafico);
			obj.FechaHoraSalidaLlegada = fechaHoraSalidaLlegada;
			obj.TipoEstacion = CGlobal.GetSafeString(tipoEstacion);
			obj.DistanciaRecorrida = distanciaRecorrida;
			obj.DistanciaRecorridaSpecified = distanciaRecorrida > 0;
			// The address is always created, even when every address argument is empty.
			obj.Domicilio = new CartaPorteUbicacionDomicilio
			{
				Calle = CGlobal.GetSafeString(calle, 100),
				NumeroExterior = CGlobal.GetSafeString(numeroExterior)
				, NumeroInterior = CGlobal.GetSafeString(numeroInterior)
				, Colonia = CGlobal.GetSafeString(colonia, 120)
				, Localidad = CGlobal.GetSafeString(localidad, 120)
				, Referencia = CGlobal.GetSafeString(referencia)
				, Municipio = CGlobal.GetSafeString(municipio, 120)
				, Estado = CGlobal.GetSafeString(estado, 30)
				, Pais = CGlobal.GetSafeString(pais)
				, CodigoPostal = CGlobal.GetSafeString(codigoPostal, 12)
			};

			if(ComplementoCartaPorte.Ubicaciones == null)
				ComplementoCartaPorte.Ubicaciones = new List<CartaPorteUbicacion>();
			ComplementoCartaPorte.Ubicaciones.Add(obj);
		}
		/// <summary>
		/// Sets the goods-section totals directly. Each later CartaPorteMercanciaAgregar recomputes
		/// PesoBrutoTotal, PesoNetoTotal and NumTotalMercancias, so the values passed here survive
		/// only if no goods line is added afterwards. CargoPorTasacion itself is never recomputed.
		/// </summary>
		public void CartaPorteMercancia(decimal pesoBrutoTotal
			, string unidadPeso
			, decimal pesoNetoTotal
			, int numTotalMercancias
			, decimal cargoPorTasacion)
		{
			if(ComplementoCartaPorte.Mercancias == null)
				ComplementoCartaPorte.Mercancias = new CartaPorteMercancias();

			ComplementoCartaPorte.Mercancias.PesoBrutoTotal = CGlobal.GetSafeDecimal(pesoBrutoTotal, 3, true);
			ComplementoCartaPorte.Mercancias.UnidadPeso = CGlobal.GetSafeString(unidadPeso);
			ComplementoCartaPorte.Mercancias.PesoNetoTotal = CGlobal.GetSafeDecimal(pesoNetoTotal, 3, true);
			ComplementoCartaPorte.Mercancias.PesoNetoTotalSpecified = pesoNetoTotal > 0;
			ComplementoCartaPorte.Mercancias.NumTotalMercancias = numTotalMercancias;
			ComplementoCartaPorte.Mercancias.CargoPorTasacion = CGlobal.GetSafeDecimal(cargoPorTasacion, 6, true);
			ComplementoCartaPorte.Mercancias.CargoPorTasacionSpecified = cargoPorTasacion > 0;
		}
		/// <summary>
		/// Adds one goods line and returns its generated id, a 32-character hex string. The
		/// pedimento, guide, quantity and detail methods use this id to reach the line.
		/// </summary>
		public string CartaPorteMercanciaAgregar(
			 string bienesTransp
			, string claveSTCC
			, string descripcion
			, decimal cantidad
			, string claveUnidad
			, string unidad
			, string dimensiones
			, string materialPeligroso
			, string cveMaterialPeligroso
			, string embalaje
			, string descripEmbalaje
			, decimal pesoEnKg
			, decimal valorMercancia
			, string moneda
			, string fraccionArancelaria
			, string uuidComercioExt)
		{
			CartaPorteMercanciasMercancia obj = new CartaPorteMercanciasMercancia();
			obj.BienesTransp = CGlobal.GetSafeString(bienesTransp);
			obj.ClaveSTCC = CGlobal.GetSafeString(claveSTCC);
			obj.Descripcion = CGlobal.GetSafeString(descripcion, 1000);
			obj.Cantidad = CGlobal.GetSafeDecimal(cantidad, 6, true);
			obj.ClaveUnidad = CGlobal.GetSafeString(claveUnidad);
			obj.Unidad = CGlobal.GetSafeString(unidad, 20);
			obj.Dimensiones = CGlobal.GetSafeString(dimensiones);
			obj.MaterialPeligroso = CGlobal.GetSafeString(materialPeligroso);
			// The hazardous-material key is stored only when the flag is exactly "Sí"; for any
			// other value it is discarded.
			if(string.Equals(obj.MaterialPeligroso, "Sí"))
			{
				obj.CveMaterialPeligroso = CGlobal.GetSafeString(cveMaterialPeligroso);
			}
			else
			{
				obj.CveMaterialPeligroso = null;
			}
			obj.Embalaje = CGlobal.GetSafeString(embalaje);
			obj.DescripEmbalaje = CGlobal.GetSafeString(descripEmbalaje, 100);
			obj.PesoEnKg = CGlobal.GetSafeDecimal(pesoEnKg, 3, true);
			obj.ValorMercancia = CGlobal.GetSafeDecimal(valorMercancia, 6, true);
			obj.ValorMercanciaSpecified = valorMercancia > 0;
			obj.Moneda = CGlobal.GetSafeString(moneda);
			obj.FraccionArancelaria = CGlobal.GetSafeString(fraccionArancelaria);
			// This tariff-code value is treated the same as an absent one and is not serialized.
			if(string.Equals(obj.FraccionArancelaria, "0000000000"))
			{
				obj.FraccionArancelaria = null;
			}
			
			obj.UUIDComercioExt = CGlobal.GetSafeString(uuidComercioExt);

			string guid = Guid.NewGuid().ToString("N");
			// The dictionary is the source of the goods list. The next line replaces Mercancia
			// with a new list built from it, so lines inserted into Mercancia by other code would
			// be dropped on the next add.
			_mercancias.Add(guid, obj);

			if(ComplementoCartaPorte.Mercancias == null)
				ComplementoCartaPorte.Mercancias = new CartaPorteMercancias();
			ComplementoCartaPorte.Mercancias.Mercancia = _mercancias.Select(a=>a.Value).ToList();

			// The gross total is the sum of every line's PesoEnKg. For example, 10.5 and 4.25 give
			// 14.75.
			ComplementoCartaPorte.Mercancias.PesoBrutoTotal = CGlobal.GetSafeDecimal(
				ComplementoCartaPorte.Mercancias.Mercancia.Sum(a => a.PesoEnKg), 3, true);
			// Only lines that already carry a detail are counted. A detail attached afterwards
			// through CartaPorteMercanciaDetalleMercancia shows up only when another line is added
			// or when CompletarCartaPorte recomputes the total for maritime transport.
			ComplementoCartaPorte.Mercancias.PesoNetoTotal = CGlobal.GetSafeDecimal(
				ComplementoCartaPorte.Mercancias.Mercancia.Where(a => a.DetalleMercancia != null).Sum(b => b.DetalleMercancia.PesoNeto), 3, true);
			ComplementoCartaPorte.Mercancias.PesoNetoTotalSpecified = ComplementoCartaPorte.Mercancias.PesoNetoTotal > 0;
			ComplementoCartaPorte.Mercancias.NumTotalMercancias = ComplementoCartaPorte.Mercancias.Mercancia.Count();
			// CargoPorTasacion is not recomputed here; only its flag is refreshed from whatever
			// CartaPorteMercancia last stored.
			ComplementoCartaPorte.Mercancias.CargoPorTasacionSpecified = ComplementoCartaPorte.Mercancias.CargoPorTasacion > 0;

			return guid;
		}
		/// <summary>
		/// Lookup is a linear scan over the keys. An unknown or null id yields the default pair,
		/// whose Value is null, so the call returns without effect.
		/// </summary>
		public void CartaPorteMercanciaPedimentoAgregar(string id, string pedimento)
		{
			CartaPorteMercanciasMercancia m = _mercancias.FirstOrDefault(a=>a.Key == id).Value;
			if(m == null)
				return;
			if(m.Pedimentos == null)
				m.Pedimentos = new List<CartaPorteMercanciasMercanciaPedimentos>();

			// The pedimento is stored as given, without passing through GetSafeString. Repeated
			// calls append further entries to the same line.
			m.Pedimentos.Add(new CartaPorteMercanciasMercanciaPedimentos { Pedimento = pedimento });
		}
		/// <summary>
		/// Appends one identification guide to the line with this id; an unknown id makes the call
		/// a no-op.
		/// </summary>
		public void CartaPorteMercanciaGuiasIdentificacion(string id, string numeroGuiaIdentificacion, string descripGuiaIdentificacion, decimal pesoGuiaIdentificacion)
		{
			CartaPorteMercanciasMercancia m = _mercancias.FirstOrDefault(a=>a.Key == id).Value;
			if(m == null)
				return;
			if(m.GuiasIdentificacion == null)
				m.GuiasIdentificacion = new List<CartaPorteMercanciasMercanciaGuiasIdentificacion>();

			m.GuiasIdentificacion.Add(new CartaPorteMercanciasMercanciaGuiasIdentificacion
			{
				NumeroGuiaIdentificacion = CGlobal.GetSafeString(numeroGuiaIdentificacion, 30),
				DescripGuiaIdentificacion = CGlobal.GetSafeString(descripGuiaIdentificacion, 1000),
				PesoGuiaIdentificacion = CGlobal.GetSafeDecimal(pesoGuiaIdentificacion, 3, true)
			});
		}
		/// <summary>
		/// Appends one quantity-moved row to the line. CompletarCartaPorte later clears
		/// CvesTransporte on every row when fewer than two transport sections exist.
		/// </summary>
		public void CartaPorteMercanciaCantidadTransporta(string id, decimal cantidad, string idOrigen, string idDestino, string cvesTransporte)
		{
			CartaPorteMercanciasMercancia m = _mercancias.FirstOrDefault(a=>a.Key == id).Value;
			if(m == null)
				return;
			if(m.CantidadTransporta == null)
				m.CantidadTransporta = new List<CartaPorteMercanciasMercanciaCantidadTransporta>();

			m.CantidadTransporta.Add(new CartaPorteMercanciasMercanciaCantidadTransporta
			{
				Cantidad = CGlobal.GetSafeDecimal(cantidad, 6, true),
				IDOrigen = CGlobal.GetSafeString(idOrigen),
				IDDestino = CGlobal.GetSafeString(idDestino),
				CvesTransporte = CGlobal.GetSafeString(cvesTransporte)
			});
		}
		/// <summary>
		/// Replaces any earlier detail on the line instead of appending. In maritime shipments
		/// CompletarCartaPorte sums these weights and then removes the detail.
		/// </summary>
		public void CartaPorteMercanciaDetalleMercancia(string id, string unidadPesoMerc, decimal pesoBruto, decimal pesoNeto, decimal pesoTara, int numPiezas)
		{
			CartaPorteMercanciasMercancia m = _mercancias.FirstOrDefault(a=>a.Key == id).Value;
			if(m == null)
				return;

			m.DetalleMercancia = new CartaPorteMercanciasMercanciaDetalleMercancia
			{
				UnidadPesoMerc = CGlobal.GetSafeString(unidadPesoMerc),
				PesoBruto = CGlobal.GetSafeDecimal(pesoBruto, 3, true),
				PesoNeto = CGlobal.GetSafeDecimal(pesoNeto, 3, true),
				PesoTara = CGlobal.GetSafeDecimal(pesoTara, 3, true),
				NumPiezas = numPiezas,
				NumPiezasSpecified = numPiezas > 0
			};
		}
		/// <summary>
		/// Replaces any earlier road section, together with its trailers. Creates Mercancias when it
		/// is null.
		/// </summary>
		public void CartaPorteMercanciaAutoTransporte(
			 string permSCT
			, string numPermisoSCT
			, string identificacionVehicular_ConfigVehicular
			, string identificacionVehicular_PlacaVM
			, int identificacionVehicular_AnioModeloVM
			, string seguro_AseguraRespCivil
			, string seguro_PolizaRespCivil
			, string seguro_AseguraMedAmbiente
			, string seguro_PolizaMedAmbiente
			, string seguro_AseguraCarga
			, string seguro_PolizaCarga
			, decimal seguro_PrimaSeguro)
		{
			if(ComplementoCartaPorte.Mercancias == null)
				ComplementoCartaPorte.Mercancias = new CartaPorteMercancias();
			ComplementoCartaPorte.Mercancias.Autotransporte = new CartaPorteMercanciasAutotransporte();
			ComplementoCartaPorte.Mercancias.Autotransporte.PermSCT = CGlobal.GetSafeString(permSCT);
			ComplementoCartaPorte.Mercancias.Autotransporte.NumPermisoSCT = CGlobal.GetSafeString(numPermisoSCT, 50);
			ComplementoCartaPorte.Mercancias.Autotransporte.IdentificacionVehicular = new CartaPorteMercanciasAutotransporteIdentificacionVehicular
			{
				ConfigVehicular = CGlobal.GetSafeString(identificacionVehicular_ConfigVehicular)
				, PlacaVM = CGlobal.GetSafeString(identificacionVehicular_PlacaVM)
				, AnioModeloVM = identificacionVehicular_AnioModeloVM
			};
			ComplementoCartaPorte.Mercancias.Autotransporte.Seguros = new CartaPorteMercanciasAutotransporteSeguros
			{
				AseguraRespCivil = CGlobal.GetSafeString(seguro_AseguraRespCivil, 50)
				, PolizaRespCivil = CGlobal.GetSafeString(seguro_PolizaRespCivil, 30)
				, AseguraMedAmbiente = CGlobal.GetSafeString(seguro_AseguraMedAmbiente, 50)
				, PolizaMedAmbiente = CGlobal.GetSafeString(seguro_PolizaMedAmbiente, 30)
				, AseguraCarga = CGlobal.GetSafeString(seguro_AseguraCarga, 50)
				, PolizaCarga = CGlobal.GetSafeString(seguro_PolizaCarga, 30)
				, PrimaSeguro = CGlobal.GetSafeDecimal(seguro_PrimaSeguro, 6, true)
				, PrimaSeguroSpecified = seguro_PrimaSeguro > 0
			};
		}
		/// <summary>
		/// Trailers attach only to an existing road section: call CartaPorteMercanciaAutoTransporte
		/// first, or the trailer is silently dropped. Calling that method again discards the
		/// trailers already added.
		/// </summary>
		public void CartaPorteMercanciaAutoTransporteRemolques(string subTipoRem, string placa)
		{
			if(ComplementoCartaPorte.Mercancias.Autotransporte == null)
				return;
			if(ComplementoCartaPorte.Mercancias.Autotransporte.Remolques == null)
				ComplementoCartaPorte.Mercancias.Autotransporte.Remolques = new List<CartaPorteMercanciasAutotransporteRemolque>();
			ComplementoCartaPorte.Mercancias.Autotransporte.Remolques.Add(new CartaPorteMercanciasAutotransporteRemolque
			{
				SubTipoRem = CGlobal.GetSafeString(subTipoRem),
				Placa = CGlobal.GetSafeString(placa)
			});
		}
		/// <summary>
		/// Replaces any earlier maritime section, together with its containers. Each optional
		/// numeric value is flagged as specified only when it is above zero.
		/// </summary>
		public void CartaPorteMercanciaTransporteMaritimo(
			 string permSCT
			, string numPermisoSCT
			, string nombreAseg
			, string numPolizaSeguro
			, string tipoEmbarcacion
			, string matricula
			, string numeroOMI
			, int anioEmbarcacion
			, string nombreEmbarc
			, string nacionalidadEmbarc
			, decimal unidadesDeArqBruto
			, string tipoCarga
			, string numCertITC
			, decimal eslora
			, decimal manga
			, decimal calado
			, string lineaNaviera
			, string nombreAgenteNaviero
			, string numAutorizacionNaviero
			, string numViaje
			, string numConocEmbarc)
		{
			if(ComplementoCartaPorte.Mercancias == null)
				ComplementoCartaPorte.Mercancias = new CartaPorteMercancias();
			ComplementoCartaPorte.Mercancias.TransporteMaritimo = new CartaPorteMercanciasTransporteMaritimo
			{
				PermSCT = CGlobal.GetSafeString(permSCT)
				, NumPermisoSCT = CGlobal.GetSafeString(numPermisoSCT)
				, NombreAseg = CGlobal.GetSafeString(nombreAseg)
				, NumPolizaSeguro = CGlobal.GetSafeString(numPolizaSeguro)
				, TipoEmbarcacion = CGlobal.GetSafeString(tipoEmbarcacion)
				, Matricula = CGlobal.GetSafeString(matricula)
				, NumeroOMI = CGlobal.GetSafeString(numeroOMI)
				, AnioEmbarcacion = anioEmbarcacion
				, AnioEmbarcacionSpecified = anioEmbarcacion > 0
				, NombreEmbarc = CGlobal.GetSafeString(nombreEmbarc)
				, NacionalidadEmbarc = CGlobal.GetSafeString(nacionalidadEmbarc)
				, UnidadesDeArqBruto = CGlobal.GetSafeDecimal(unidadesDeArqBruto, 3, true)
				, TipoCarga = CGlobal.GetSafeString(tipoCarga)
				, NumCertITC = CGlobal.GetSafeString(numCertITC)
				, Eslora = CGlobal.GetSafeDecimal(eslora, 2, true)
				, EsloraSpecified = eslora > 0
				, Manga = CGlobal.GetSafeDecimal(manga, 2, true)
				, MangaSpecified = manga > 0
				, Calado = CGlobal.GetSafeDecimal(calado, 2, true)
				, CaladoSpecified = calado > 0
				, LineaNaviera = CGlobal.GetSafeString(lineaNaviera)
				, NombreAgenteNaviero = CGlobal.GetSafeString(nombreAgenteNaviero)
				, NumAutorizacionNaviero = CGlobal.GetSafeString(numAutorizacionNaviero)
				, NumViaje = CGlobal.GetSafeString(numViaje)
				, NumConocEmbarc = CGlobal.GetSafeString(numConocEmbarc)
			};
		}
		/// <summary>
		/// Requires CartaPorteMercanciaTransporteMaritimo to have run first; without a maritime
		/// section the container is silently dropped.
		/// </summary>
		public void CartaPorteMercanciaTransporteMaritimoContenedor(string matriculaContenedor, string tipoContenedor, string numPrecinto)
		{
			if(ComplementoCartaPorte.Mercancias.TransporteMaritimo == null)
				return;

			if(ComplementoCartaPorte.Mercancias.TransporteMaritimo.Contenedor == null)
				ComplementoCartaPorte.Mercancias.TransporteMaritimo.Contenedor = new List<CartaPorteMercanciasTransporteMaritimoContenedor>();

			ComplementoCartaPorte.Mercancias.TransporteMaritimo.Contenedor.Add(new CartaPorteMercanciasTransporteMaritimoContenedor
			{
				MatriculaContenedor = CGlobal.GetSafeString(matriculaContenedor),
				TipoContenedor = CGlobal.GetSafeString(tipoContenedor),
				NumPrecinto = CGlobal.GetSafeString(numPrecinto)
			});
		}
		/// <summary>
		/// Replaces any earlier air section. Its presence later makes CompletarCartaPorte take the
		/// gross total from the lines' PesoEnKg.
		/// </summary>
		public void CartaPorteMercanciaTransporteAereo(
			 string permSCT
			, string numPermisoSCT
			, string matriculaAeronave
			, string nombreAseg
			, string numPolizaSeguro
			, string numeroGuia
			, string lugarContrato
			, string codigoTransportista
			, string rfcEmbarcador
			, string numRegIdTribEmbarc
			, string residenciaFiscalEmbarc
			, string nombreEmbarcador)
		{
			if(ComplementoCartaPorte.Mercancias == null)
				ComplementoCartaPorte.Mercancias = new CartaPorteMercancias();
			ComplementoCartaPorte.Mercancias.TransporteAereo = new CartaPorteMercanciasTransporteAereo
			{
				PermSCT = CGlobal.GetSafeString(permSCT)
				, NumPermisoSCT = CGlobal.GetSafeString(numPermisoSCT)
				, MatriculaAeronave = CGlobal.GetSafeString(matriculaAeronave)
				, NombreAseg = CGlobal.GetSafeString(nombreAseg)
				, NumPolizaSeguro = CGlobal.GetSafeString(numPolizaSeguro)
				, NumeroGuia = CGlobal.GetSafeString(numeroGuia)
				, LugarContrato = CGlobal.GetSafeString(lugarContrato)
				, CodigoTransportista = CGlobal.GetSafeString(codigoTransportista)
				, RFCEmbarcador = CGlobal.GetSafeString(rfcEmbarcador)
				, NumRegIdTribEmbarc = CGlobal.GetSafeString(numRegIdTribEmbarc)
				, ResidenciaFiscalEmbarc = CGlobal.GetSafeString(residenciaFiscalEmbarc)
				, NombreEmbarcador = CGlobal.GetSafeString(nombreEmbarcador)
			};
		}
		/// <summary>
		/// Replaces any earlier rail section, discarding its rights of way and cars.
		/// </summary>
		public void CartaPorteMercanciaTransporteFerroviario(
			 string tipoDeServicio
			, string tipoDeTrafico	
			, string nombreAseg
			, string numPolizaSeguro)
		{
			if(ComplementoCartaPorte.Mercancias == null)
				ComplementoCartaPorte.Mercancias = new CartaPorteMercancias();
			ComplementoCartaPorte.Mercancias.TransporteFerroviario = new CartaPorteMercanciasTransporteFerroviario
			{
				TipoDeServicio = CGlobal.GetSafeString(tipoDeServicio)
				, TipoDeTrafico = CGlobal.GetSafeString(tipoDeTrafico)
				, NombreAseg = CGlobal.GetSafeString(nombreAseg)
				, NumPolizaSeguro = CGlobal.GetSafeString(numPolizaSeguro)
			};
		}
		/// <summary>
		/// Needs a rail section; without one the right of way is silently dropped.
		/// </summary>
		public void CartaPorteMercanciaTransporteFerroviarioDerechoDePaso(string tipoDerechoDePaso, decimal kilometrajePagado)
		{
			if(ComplementoCartaPorte.Mercancias.TransporteFerroviario == null)
				return;
			if(ComplementoCartaPorte.Mercancias.TransporteFerroviario.DerechosDePaso == null)
				ComplementoCartaPorte.Mercancias.TransporteFerroviario.DerechosDePaso = new List<CartaPorteMercanciasTransporteFerroviarioDerechosDePaso>();

			ComplementoCartaPorte.Mercancias.TransporteFerroviario.DerechosDePaso.Add(new CartaPorteMercanciasTransporteFerroviarioDerechosDePaso
			{
				TipoDerechoDePaso = CGlobal.GetSafeString(tipoDerechoDePaso),
				KilometrajePagado = kilometrajePagado.GetSafeDecimal(2, true)
			});
		}
		/// <summary>
		/// Adds a rail car, or reuses one already listed, and optionally attaches a container to
		/// it. Needs a rail section first.
		/// </summary>
		public void CartaPorteMercanciaTransporteFerroviarioCarro(
			 string tipoCarro
			, string matriculaCarro
			, string guiaCarro
			, decimal toneladasNetasCarro
			, string contenedor_TipoContenedor
			, decimal contenedor_PesoContenedorVacio
			, decimal contenedor_PesoNetoMercancia
			)
		{
			if(ComplementoCartaPorte.Mercancias.TransporteFerroviario == null)
				return;

			if(ComplementoCartaPorte.Mercancias.TransporteFerroviario.Carro == null)
				ComplementoCartaPorte.Mercancias.TransporteFerroviario.Carro = new List<CartaPorteMercanciasTransporteFerroviarioCarro>();
			// A car is matched on type, registration and guide, comparing the raw arguments with
			// the stored values. A repeat call with the same three values reuses the car and keeps
			// the tonnage from the first call.
			var carro = ComplementoCartaPorte.Mercancias.TransporteFerroviario.Carro
				.FirstOrDefault(a => a.TipoCarro == tipoCarro && a.MatriculaCarro == matriculaCarro && a.GuiaCarro == guiaCarro);

			if(carro == null)
			{
				carro = new CartaPorteMercanciasTransporteFerroviarioCarro
				{
					TipoCarro = CGlobal.GetSafeString(tipoCarro),
					MatriculaCarro = CGlobal.GetSafeString(matriculaCarro),
					GuiaCarro = CGlobal.GetSafeString(guiaCarro),
					ToneladasNetasCarro = toneladasNetasCarro.GetSafeDecimal(3, true)
				};
				ComplementoCartaPorte.Mercancias.TransporteFerroviario.Carro.Add(carro);
			}

			// An empty container type registers only the car, so one car can collect several
			// containers across calls.
			if(!string.IsNullOrEmpty(contenedor_TipoContenedor))
			{
				if(carro.Contenedor == null)
					carro.Contenedor = new List<CartaPorteMercanciasTransporteFerroviarioCarroContenedor>();
				carro.Contenedor.Add(new CartaPorteMercanciasTransporteFerroviarioCarroContenedor
				{
					TipoContenedor = CGlobal.GetSafeString(contenedor_TipoContenedor),
					PesoContenedorVacio = contenedor_PesoContenedorVacio.GetSafeDecimal(3, true),
					PesoNetoMercancia = contenedor_PesoNetoMercancia.GetSafeDecimal(3, true)
				});
			}
		}
		/// <summary>
		/// Adds a transport figure, or reuses a matching one, and optionally appends a transport
		/// part with its address.
		/// </summary>
		public void CartaPorteFiguraTransporte(
			 string tipoFigura
			, string rfcFigura
			, string numLicencia
			, string nombreFigura
			, string numRegIdTribFigura
			, string residenciaFiscalFigura
			, string parteTransporte
			, string calle
			, string numeroExterior
			, string numeroInterior
			, string colonia
			, string localidad
			, string referencia
			, string municipio
			, string estado
			, string pais
			, string codigoPostal)
		{
			if(ComplementoCartaPorte.FiguraTransporte == null)
			{
				ComplementoCartaPorte.FiguraTransporte = new List<CartaPorteTiposFigura>();
			}

			// A figure matches on type, RFC and licence. On a match, the name, foreign tax id and
			// residence from the first call are kept and the new ones are ignored.
			var figura = ComplementoCartaPorte.FiguraTransporte.FirstOrDefault(a =>
			{
				bool result = a.TipoFigura == tipoFigura
					&& a.RFCFigura == rfcFigura
					&& a.NumLicencia == numLicencia;
				return result;
			});
			if(figura == null)
			{
				figura = new CartaPorteTiposFigura
				{
					TipoFigura = CGlobal.GetSafeString(tipoFigura),
					RFCFigura = CGlobal.GetSafeString(rfcFigura),
					NumLicencia = CGlobal.GetSafeString(numLicencia),
					NombreFigura = CGlobal.GetSafeString(nombreFigura),
					NumRegIdTribFigura = CGlobal.GetSafeString(numRegIdTribFigura),
					ResidenciaFiscalFigura = CGlobal.GetSafeString(residenciaFiscalFigura)
				};
				ComplementoCartaPorte.FiguraTransporte.Add(figura);
			}

			// Each call with a non-empty part appends a new part, even if the same part was added
			// before.
			if(!string.IsNullOrEmpty(parteTransporte))
			{
				if(figura.PartesTransporte == null)
					figura.PartesTransporte = new List<CartaPorteTiposFiguraPartesTransporte>();
				CartaPorteTiposFiguraPartesTransporte p = new CartaPorteTiposFiguraPartesTransporte
				{
					ParteTransporte = CGlobal.GetSafeString(parteTransporte)
				};
				// The part gets an address only when the street is non-empty after GetSafeString;
				// the other address arguments alone do not create one.
				if(!string.IsNullOrEmpty(CGlobal.GetSafeString(calle)))
				{
					p.Domicilio = new CartaPorteTiposFiguraPartesTransporteDomicilio
					{
						Calle = CGlobal.GetSafeString(calle)
						, NumeroExterior = CGlobal.GetSafeString(numeroExterior)
						, NumeroInterior = CGlobal.GetSafeString(numeroInterior)
						, Colonia = CGlobal.GetSafeString(colonia)
						, Localidad = CGlobal.GetSafeString(localidad)
						, Referencia = CGlobal.GetSafeString(referencia)
						, Municipio = CGlobal.GetSafeString(municipio)
						, Estado = CGlobal.GetSafeString(estado)
						, Pais = CGlobal.GetSafeString(pais)
						, CodigoPostal = CGlobal.GetSafeString(codigoPostal)
					};
				}

				figura.PartesTransporte.Add(p);
			}
		}

		/// <summary>
		/// Normalizes the whole complement before serialization: recomputes totals, then clears
		/// fields that the chosen transport sections and international flags make inapplicable. The
		/// steps below depend on running in this order.
		/// </summary>
		public void CompletarCartaPorte()
		{
			// The comparison here ignores case, unlike the exact "Sí" check in CartaPorte. A value
			// such as "no" set directly on the property is also treated as domestic.
			if(string.Equals(ComplementoCartaPorte.TranspInternac, "No", StringComparison.InvariantCultureIgnoreCase))
			{
				ComplementoCartaPorte.EntradaSalidaMerc = null;
				ComplementoCartaPorte.PaisOrigenDestino = null;
				ComplementoCartaPorte.ViaEntradaSalida = null;
			}

			if(ComplementoCartaPorte.Ubicaciones != null)
			{
				// Only destination distances count. For example, Origen 0 plus Destino 120 and
				// Destino 80 give 200. This overwrites the all-locations sum kept by
				// CartaPorteUbicacionAgregar.
				ComplementoCartaPorte.TotalDistRec = ComplementoCartaPorte.Ubicaciones
					.Where(a => a.TipoUbicacion == "Destino").Sum(b => b.DistanciaRecorrida);
				ComplementoCartaPorte.TotalDistRecSpecified = ComplementoCartaPorte.TotalDistRec > 0;
			}

			if(ComplementoCartaPorte.Mercancias != null)
			{
				// Without a road or rail section, the total distance is dropped entirely, even if
				// it was just computed above.
				if(ComplementoCartaPorte.Mercancias.Autotransporte == null
					&& ComplementoCartaPorte.Mercancias.TransporteFerroviario == null)
				{
					ComplementoCartaPorte.TotalDistRec = 0;
					ComplementoCartaPorte.TotalDistRecSpecified = false;
				}

				if(ComplementoCartaPorte.Mercancias.Mercancia != null)
				{
					if(ComplementoCartaPorte.Mercancias?.Autotransporte != null
						|| ComplementoCartaPorte.Mercancias?.TransporteAereo != null
						|| ComplementoCartaPorte.Mercancias?.TransporteFerroviario != null)
					{
						// This replaces any gross total passed to CartaPorteMercancia with the sum
						// of the lines' PesoEnKg.
						ComplementoCartaPorte.Mercancias.PesoBrutoTotal = ComplementoCartaPorte.Mercancias.Mercancia.Sum(a => a.PesoEnKg);
					}
					if(ComplementoCartaPorte.Mercancias?.TransporteMaritimo != null)
					{
						decimal pesoBruto = 0;
						decimal pesoNeto = 0;
						foreach(CartaPorteMercanciasMercancia m in ComplementoCartaPorte.Mercancias.Mercancia)
						{
							if(m.DetalleMercancia != null)
							{
								pesoBruto += m.DetalleMercancia.PesoBruto;
								pesoNeto += m.DetalleMercancia.PesoNeto;
							}
						}
						
						// Replaces the current PesoBrutoTotal with the sum of detail gross weights
						// when any goods line carries a positive detail gross weight.
						if(pesoBruto > 0)
							ComplementoCartaPorte.Mercancias.PesoBrutoTotal = pesoBruto;
						// The net total is always replaced in maritime shipments, even with zero.
						// The gross total above is replaced only when detail gross weights add up
						// to more than zero.
						ComplementoCartaPorte.Mercancias.PesoNetoTotal = pesoNeto;
						ComplementoCartaPorte.Mercancias.PesoNetoTotalSpecified = pesoNeto > 0;
					}
					if(ComplementoCartaPorte.Mercancias?.TransporteFerroviario != null)
					{
						decimal PesoNetoCarro = 0;
						if(ComplementoCartaPorte.Mercancias.TransporteFerroviario.Carro != null)
						{
							PesoNetoCarro = ComplementoCartaPorte.Mercancias.TransporteFerroviario.Carro
										.Sum(a => a.ToneladasNetasCarro);
							// Car net tonnes are added onto whatever net total is already there.
							// For example, a maritime net of 0 plus cars of 12.5 and 8 gives 20.5.
							// Because it is an addition, calling this method twice adds the car
							// total twice, so run it once (AgregarComplementoCartaPorteCerrar
							// already does).
							ComplementoCartaPorte.Mercancias.PesoNetoTotal += PesoNetoCarro;
							// The flag follows the car sum alone, so it becomes false when the
							// cars total zero, even if the goods' net total is above zero.
							ComplementoCartaPorte.Mercancias.PesoNetoTotalSpecified = PesoNetoCarro > 0;
						}
					}
					// The line count is taken after any earlier changes to the list and includes
					// every line, with or without a detail.
					ComplementoCartaPorte.Mercancias.NumTotalMercancias = ComplementoCartaPorte.Mercancias.Mercancia.Count();

					foreach(CartaPorteMercanciasMercancia m in ComplementoCartaPorte.Mercancias.Mercancia)
					{
						// Domestic shipments drop both the tariff code and the pedimentos of every
						// line.
						if(string.Equals(ComplementoCartaPorte.TranspInternac, "No", StringComparison.InvariantCultureIgnoreCase))
						{
							m.FraccionArancelaria = null;
							m.Pedimentos = null;
						}
						if(string.Equals(ComplementoCartaPorte.TranspInternac, "Sí", StringComparison.InvariantCultureIgnoreCase))
						{
							// In international shipments, pedimentos survive only when the
							// direction is "Entrada" (case ignored). Exit or a missing direction
							// removes them.
							if(!string.Equals(ComplementoCartaPorte.EntradaSalidaMerc, "Entrada", StringComparison.InvariantCultureIgnoreCase))
							{
								m.Pedimentos = null;
							}
						}
						// Counts how many of the four transport sections exist. The count is the
						// same on every pass, so all lines get the same treatment.
						int tipoTransporte = 0;
						if(ComplementoCartaPorte.Mercancias?.Autotransporte != null)
							tipoTransporte++;
						if(ComplementoCartaPorte.Mercancias?.TransporteMaritimo != null)
							tipoTransporte++;
						if(ComplementoCartaPorte.Mercancias?.TransporteAereo != null)
							tipoTransporte++;
						if(ComplementoCartaPorte.Mercancias?.TransporteFerroviario != null)
							tipoTransporte++;
						// Transport keys on quantity rows are kept only when two or more transport
						// sections are present.
						if(tipoTransporte < 2)
						{
							if(m.CantidadTransporta != null)
							{
								foreach(CartaPorteMercanciasMercanciaCantidadTransporta ct in m.CantidadTransporta)
								{
									ct.CvesTransporte = null;
								}
							}
						}
						if(ComplementoCartaPorte.Mercancias?.TransporteMaritimo != null)
						{
							// This must come after the maritime weight sums above, which read
							// DetalleMercancia before it is removed here.
							m.DetalleMercancia = null;
						}
						// The environmental insurer and policy for the whole vehicle are cleared
						// only when no goods line is marked "Sí".
						if(!ComplementoCartaPorte.Mercancias.Mercancia.Any(x => string.Equals(x.MaterialPeligroso, "Sí", StringComparison.InvariantCultureIgnoreCase)))
						{
							if(ComplementoCartaPorte.Mercancias?.Autotransporte != null)
							{
								if(ComplementoCartaPorte.Mercancias.Autotransporte.Seguros != null)
								{
									ComplementoCartaPorte.Mercancias.Autotransporte.Seguros.AseguraMedAmbiente = null;
									ComplementoCartaPorte.Mercancias.Autotransporte.Seguros.PolizaMedAmbiente = null;
								}
							}
						}
					}
				}
			}

			if(ComplementoCartaPorte.Ubicaciones != null)
			{
				foreach(CartaPorteUbicacion u in ComplementoCartaPorte.Ubicaciones)
				{
					if(!string.IsNullOrEmpty(u.ResidenciaFiscal))
					{
						// Mexican residence is treated the same as none and is removed.
						if(string.Equals(u.ResidenciaFiscal, "MEX", StringComparison.InvariantCultureIgnoreCase))
						{
							u.ResidenciaFiscal = null;
						}
						else
						{
							// Any other residence replaces the location's RFC with the fixed value
							// in the code, overwriting what the caller passed.
							u.RFCRemitenteDestinatario = "XEXX010101000";
						}
					}

					if(ComplementoCartaPorte.Mercancias?.Autotransporte != null)
					{
						// Road shipments never keep station numbers; maritime routing is kept only
						// in maritime shipments.
						u.NumEstacion = null;
					}

					if(ComplementoCartaPorte.Mercancias?.TransporteMaritimo == null)
					{
						u.NavegacionTrafico = null;
					}

					if(ComplementoCartaPorte.Mercancias?.TransporteFerroviario != null)
					{
						// In rail shipments, locations with this station type lose their address.
						// The comparison is exact.
						if(string.Equals(u.TipoEstacion, "02"))
						{
							u.Domicilio = null;
						}
					}
				}
			}

			if(ComplementoCartaPorte.FiguraTransporte != null)
			{
				foreach(CartaPorteTiposFigura f in ComplementoCartaPorte.FiguraTransporte)
				{
					// Only figures of type "01" keep a licence number, even though the licence was
					// part of the match key when the figure was added.
					if(!string.Equals(f.TipoFigura, "01"))
					{
						f.NumLicencia = null;
					}
					// Fiscal residence is kept only together with a foreign tax id.
					if(string.IsNullOrEmpty(f.NumRegIdTribFigura))
					{
						f.ResidenciaFiscalFigura = null;
					}
				}
			}
		}
		/// <summary>
		/// Agrega complemento de carta porte 2.0 al CFD.
		/// </summary>
		/// <param name="cfd">CFD al que se agrega el complemento.</param>
		public void AgregarComplementoCartaPorteCerrar(FenlaTix.CfdV40.Comprobante cfd)
		{
			// Normalization must run before serialization. Running CompletarCartaPorte separately
			// beforehand would add the rail car tonnes to the net total a second time.
			CompletarCartaPorte();
			// When the comprobante's currency is "XXX", its exchange rate is zeroed and omitted.
			if(string.Equals(cfd.Moneda, "XXX"))
			{
				cfd.TipoCambio = 0;
				cfd.TipoCambioSpecified = false;
			}
			// Serializes the normalized complement and hands it to the comprobante together with
			// its schema location, prefix and namespace.
			cfd.IntegrarComplemento(ComplementoCartaPorte.Serialize(), "http://www.sat.gob.mx/CartaPorte20 http://www.sat.gob.mx/sitio_internet/cfd/CartaPorte/CartaPorte20.xsd", "cartaporte20", "http://www.sat.gob.mx/CartaPorte20");
		}
	}
}
