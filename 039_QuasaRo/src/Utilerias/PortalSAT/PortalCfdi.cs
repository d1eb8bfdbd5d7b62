#region

using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using mshtml;

#endregion

namespace QuasaRo.Utilerias.PortalSAT
{
	/// <summary>
	/// Runs one portal search per call; properties hold the state of the current search, so
	/// concurrent searches on one instance share and overwrite it.
	/// </summary>
	public class PortalCfdi
	{

		/// <summary>
		/// Event generado al terminar de obtener cada cfdi.
		/// </summary>
		public event OnCfdiEntry OnCfdiEntryEvent;

		/// <summary>
		/// Objeto del explorador de internet utilizado para automatizar el portal.
		/// </summary>
		private WebBrowser webBrowser;

		/// <summary>
		/// Habilita la propiedad CancelarTarea para poder cancelar la busqueda de cfdis que están en ejecución.
		/// </summary>
		private bool cancelarTarea;

		/// <summary>
		/// Exponer la propiedad bool cancelarTarea.
		/// </summary>
		public bool CancelarTarea
		{
			get { return cancelarTarea; }
			set { cancelarTarea = value; }
		}

		/// <summary>
		/// Variables miembro para asignacion de propieades.
		/// </summary>
		private string claveCiec;

		/// <summary>
		/// Almacenar la clave CIEC del contribuyente.
		/// </summary>
		public string ClaveCiec
		{
			get { return claveCiec; }
			set { claveCiec = value; }
		}

		/// <summary>
		/// Almacenar la fecha final de búsqueda de los cfdis.
		/// </summary>
		private DateTime fechaFinal;

		/// <summary>
		/// Habilita la propiedad FechaFinal.
		/// </summary>
		public DateTime FechaFinal
		{
			get { return fechaFinal; }
			set { fechaFinal = value; }
		}

		/// <summary>
		/// Almacenar la fecha inicial de búsqueda de los cfdis.
		/// </summary>
		private DateTime fechaInicial;

		/// <summary>
		/// Habilita la propiedad FechaInicial.
		/// </summary>
		public DateTime FechaInicial
		{
			get { return fechaInicial; }
			set { fechaInicial = value; }
		}

		/// <summary>
		/// Almacenar la lista de objetos CfdiEntity.
		/// </summary>
		private List<CfdiEntity> lstCfdis;

		/// <summary>
		/// Obtener la lista de objetos CfdiEntity.
		/// </summary>
		public List<CfdiEntity> LstCfdis
		{
			get { return lstCfdis; }
		}
		/// <summary>
		/// Private setter: only ObtenCfdis and StartWork replace the list, and a non-null list
		/// blocks later result processing.
		/// </summary>
		private void SetCfdiEntity( List<CfdiEntity> value )
		{
			lstCfdis = value;
		}

		/// <summary>
		/// Almacena el maximo valor del control de avance ProgressBar.
		/// </summary>
		private int progressLimit;

		/// <summary>
		/// Habilitar la propiedad ProgressLimit.
		/// </summary>
		public int ProgressLimit
		{
			get { return progressLimit; }
			set { progressLimit = value; }
		}

		/// <summary>
		/// Almacena el valor actual del control ProgressBar.
		/// </summary>
		private int progressValue;

		/// <summary>
		/// Habilitar a la propiedad ProgressValue.
		/// </summary>
		public int ProgressValue
		{
			get { return progressValue; }
			set { progressValue = value; }
		}

		/// <summary>
		/// Almacena el RFC del contribuyente.
		/// </summary>
		private string rfc;

		/// <summary>
		/// Habilita la propiedad RFC.
		/// </summary>
		public string Rfc
		{
			get { return rfc; }
			set { rfc = value; }
		}

		/// <summary>
		/// Obtener o asignar el tipo de consulta que se ejecutara.
		/// </summary>
		private TipoBusqueda tipoBusqueda;

		/// <summary>
		/// Obtener o asignar el tipo de consulta que se ejecutara.
		/// </summary>
		public TipoBusqueda TipoBusqueda
		{
			get { return tipoBusqueda; }
			set { tipoBusqueda = value; }
		}

		/// <summary>
		/// Almacena el uuid por buscar.
		/// </summary>
		private string uuidBuscar;

		/// <summary>
		/// Habilita la propiedad UuidBuscar.
		/// </summary>
		public string UuidBuscar
		{
			get { return uuidBuscar; }
			set { uuidBuscar = value; }
		}

		/// <summary>
		/// Variable de tipo array para mantener la lista de uuids que se excluirán de la búsqueda.
		/// </summary>
		private string[] uuidExcluir;

		public string[] UuidExcluir
		{
			get { return uuidExcluir; }
			set { uuidExcluir = value; }
		}

		/// <summary>
		/// Permite obtenter las cookies de sesión del objeto IE.
		/// </summary>
		/// <param name="pchURL">Almacena la url del sitio.</param>
		/// <param name="pchCookieName">Almacena el nombre de la cookie.</param>
		/// <param name="pchCookieData">Almacena la cookie encriptada.</param>
		/// <param name="pcchCookieData">Tamaño del buffer de la cookie.</param>
		/// <param name="dwFlags">Bandera a utilizar para la petición de la cookie.</param>
		/// <param name="lpReserved">Variable a utilizar para enviar un dato.</param>
		/// <returns>Retorna true o false para indicar si la consulta de datos fue exitosa.</returns>
		[DllImport("wininet.dll", EntryPoint = "InternetGetCookieEx", SetLastError = true)]
		private static extern bool InternetGetCookieExVB( string pchURL, string pchCookieName,
			StringBuilder pchCookieData, ref int pcchCookieData, int dwFlags, IntPtr lpReserved );

		/// <summary>
		/// Constructor de la clase.
		/// </summary>
		public PortalCfdi()
		{

		}
		
		/// <summary>
		/// Método que Obtiene las sesiones actuales del objeto IE.
		/// </summary>
		/// <param name="uri">Variable de tipo Uri con los datos de la url.</param>
		/// <returns>Devuelve un objeto CookieContainer con las cookies obtenidas.</returns>
		private static CookieContainer GetUriCookieContainer( Uri uri )
		{
			// Almacenar las cookies del objeto CookieContainer.
			int intDataSize = 131072;
			StringBuilder sbCookieData = new StringBuilder( intDataSize );

			// Consulta para validar los datos.
			if( !InternetGetCookieExVB( uri.ToString( ), null, sbCookieData, ref intDataSize, 0x00002000, IntPtr.Zero ) )
			{
				// If the first call fails, intDataSize holds the size wininet reported, and a
				// second call is made with a buffer of that size.
				if( intDataSize < 0 )
				{
					return null;
				}

				sbCookieData = new StringBuilder( intDataSize );
				if( !InternetGetCookieExVB( uri.ToString( ), null, sbCookieData, ref intDataSize, 0x00002000, IntPtr.Zero ) )
				{
					return null;
				}
			}

			// Validar cookies.
			if( sbCookieData.Length <= 0 )
			{
				// Returns null when there are no cookies for the URI; the caller then sends the
				// request without a cookie container.
				return null;
			}

			// Guardar los datos de las cookies obtenidas.
			CookieContainer cCookies = new CookieContainer( );
			// SetCookies takes comma-separated cookies, while wininet returns them separated by
			// semicolons.
			cCookies.SetCookies( uri, sbCookieData.ToString( ).Replace( ';', ',' ) );

			return cCookies;
		}

		/// <summary>
		/// Obtiene los cfdis timbrados a partir de una fecha y tiempo inicial hasta una fecha y tiempo final, con los que se haya emitido, teniendo la opción de agregar uno o varios uuids en excepción.
		/// </summary>
		/// <param name="rfc">RFC del contribuyente.</param>
		/// <param name="claveCiec">Clave CIEC del contribuyente.</param>
		/// <param name="fechaInicial">Fecha inicial de la busqueda.</param>
		/// <param name="fechaFinal">Fecha final de la busqueda.</param>
		/// <param name="excluirUuids">Opcional. Ingresa arreglo de los uuids que se excluiran de la busqueda.</param>
		public void ObtenEmitidosPorFecha( string rfc, string claveCiec, DateTime fechaInicial, DateTime fechaFinal,
			params string[] excluirUuids )
		{
			Rfc = rfc;
			ClaveCiec = claveCiec;
			TipoBusqueda = TipoBusqueda.EmitidosPorFecha;
			FechaInicial = fechaInicial;
			FechaFinal = fechaFinal;
			UuidExcluir = excluirUuids;

			StartWork( );
		}

		/// <summary>
		/// Obtiene los cfdis timbrados por mes, con los que se haya emitido, teniendo la opción de agregar uno o varios uuids en excepción.
		/// </summary>
		/// <param name="rfc">RFC del contribuyente.</param>
		/// <param name="claveCiec">Clave CIEC del contribuyente.</param>
		/// <param name="anio">Año del reporte.</param>
		/// <param name="mes">Mes del reporte.</param>
		/// <param name="excluirUuids">Opcional. Ingresa arreglo de los uuids que se excluiran de la busqueda.</param>
		public void ObtenEmitidosPorMes( string rfc, string claveCiec, int anio, int mes,
			params string[] excluirUuids )
		{
			Rfc = rfc;
			ClaveCiec = claveCiec;
			TipoBusqueda = TipoBusqueda.EmitidosPorMes;
			FechaInicial = new DateTime( anio, mes, 1 );
			// One second before the first day of the next month: for March 2024 this gives 1 Mar
			// 00:00:00 to 31 Mar 23:59:59.
			FechaFinal = FechaInicial.AddMonths( 1 ).AddSeconds( -1 );
			UuidExcluir = excluirUuids;
			StartWork( );
		}

		/// <summary>
		/// Obtiene el cfdi emitido.
		/// </summary>
		/// <param name="rfc">RFC del contribuyente.</param>
		/// <param name="claveCiec">Clave CIEC del contribuyente.</param>
		/// <param name="uuid">Uuid del cfdi por buscar.</param>
		public void ObtenEmitidosPorUuid( string rfc, string claveCiec, string uuid )
		{
			Rfc = rfc;
			ClaveCiec = claveCiec;
			TipoBusqueda = TipoBusqueda.EmitidosPorUuid;
			UuidBuscar = uuid;

			StartWork( );
		}

		/// <summary>
		/// Procesar cfdis etiquetados emitidos o recibidos.
		/// </summary>
		/// <param name="elTable">Obtener la referencia a las etiquetas del nodo.</param>
		private void ObtenCfdis( HtmlElement elTable )
		{
			// Validar objeto
			try
			{
				// ReSharper disable once ObjectCreationAsStatement
				SetCfdiEntity( new List<CfdiEntity>( ) );

				foreach (HtmlElement el in elTable.Children)
				{
					// Children without two levels of first children hold no result rows and are
					// skipped.
					if (el.FirstChild == null || el.FirstChild.FirstChild == null)
						continue;

					// Each row is read by cell position: 0 is the download link, 1 to 11 fill the
					// invoice fields in order, and 12 is read only for received searches.
					foreach (HtmlElement elTr in el.FirstChild.FirstChild.Children)
					{
						CfdiEntity cfdi = new CfdiEntity( );
						int c = 0;
						while (c < elTr.Children.Count)
						{
							HtmlElement elTd = elTr.Children[c];

							if (elTd.FirstChild != null)
							{
								// Detectar el tipo de dato a procesar.
								if (c == 0)
								{
									// Validar si existe el folder del cfdi a leer.
									if (elTd.FirstChild.Children.Count > 0)
									{
										string html = elTd.FirstChild.Children[2].OuterHtml;
										// The start index is a fixed 12 characters past where
										// "np=" begins, and the end is the next single quote, so
										// the folder value depends on this exact markup in the
										// third child of the first cell's first element.
										int inicio = html.IndexOf("np=", StringComparison.InvariantCultureIgnoreCase) + 12;
										int dos = html.IndexOf("'", inicio, StringComparison.InvariantCultureIgnoreCase);
										string folder = html.Substring(inicio, dos - inicio);
										cfdi.Url = folder;
									}
									else
									{
										// An empty Url marks a row without a download link; the
										// download loop skips it.
										cfdi.Url = string.Empty;
									}
								}
								else if (c == 1)
									cfdi.Uuid = elTd.FirstChild.InnerHtml;
								else if (c == 2)
									cfdi.EmisorRfc = elTd.FirstChild.InnerHtml;
								else if (c == 3)
									cfdi.EmisorNombre = elTd.FirstChild.InnerHtml;
								else if (c == 4)
									cfdi.ReceptorRfc = elTd.FirstChild.InnerHtml;
								else if (c == 5)
									cfdi.ReceptorNombre = elTd.FirstChild.InnerHtml;
								else if (c == 6)
									cfdi.FechaEmision = DateTime.Parse( elTd.FirstChild.InnerHtml );
								else if (c == 7)
								{
									// Every row starts with a cancellation date of the current
									// time; for received searches, cell 12 replaces it with the
									// parsed date only when the status is "Cancelado".
									cfdi.FechaCertificacion = DateTime.Parse( elTd.FirstChild.InnerHtml );
									cfdi.FechaCancelacion = DateTime.Now;
								}
								else if (c == 8)
									cfdi.PacRfc = elTd.FirstChild.InnerHtml;
								else if (c == 9)
									cfdi.Total = CGlobal.GetSafeDecimal( elTd.FirstChild.InnerHtml );
								else if (c == 10)
									cfdi.TipoComprobante = elTd.FirstChild.InnerHtml;
								else if (c == 11)
									cfdi.Estatus = elTd.FirstChild.InnerHtml;

								if (TipoBusqueda == TipoBusqueda.RecibidosPorFecha ||
									 TipoBusqueda == TipoBusqueda.RecibidosPorUuid)
								{
									// Cell 12 is parsed only when the status read from cell 11 in
									// the same row is "Cancelado", so cell 11 must come before
									// cell 12 in the loop.
									if (c == 12)
										cfdi.FechaCancelacion = string.Equals( cfdi.Estatus, "Cancelado",
											StringComparison.InvariantCultureIgnoreCase )
											? DateTime.Parse( elTd.FirstChild.InnerHtml )
											: DateTime.Now;
								}
							}

							c += 1;
						}
						LstCfdis.Add( cfdi );
					}
				}

				// Establecer el maximo valor de la barra de avance.
				ProgressLimit = LstCfdis.Count;
				ProgressValue = 0;

				// Recorrer los objetos.
				foreach (CfdiEntity cfdi in LstCfdis)
				{
					ProgressValue += 1;
					// The progress value is counted before the exclusion and missing-link checks,
					// so skipped invoices still advance progress.
					if (UuidExcluir != null && UuidExcluir.Any( x => x.Equals( cfdi.Uuid ) ))
						continue;

					// Obtener la url del cfdi.
					if (cfdi.Url == string.Empty)
						continue;

					// Descargar el archivo.
					HttpWebRequest httpWebRequest =
						WebRequest.Create( @"https://verificacfdi.facturaelectronica.sat.gob.mx/verificaInternas/Recupera_cfd.aspx?np=" +
						                   cfdi.Url ) as HttpWebRequest;
					if (httpWebRequest == null)
						return;

					// Obtener las cookies del objeto IE.
					httpWebRequest.CookieContainer =
						GetUriCookieContainer( new Uri( @"https://verificacfdi.facturaelectronica.sat.gob.mx/verificaInternas/Recupera_cfd.aspx?np=" ) );
					httpWebRequest.Method = "GET";

					// Obtener y convertir el archivo a su representación en bytes.
					Stream responseStream = httpWebRequest.GetResponse( ).GetResponseStream( );
					if (responseStream == null)
						return;

					MemoryStream xmlStream = new MemoryStream( );
					// The whole response is buffered in memory before it is copied into the
					// invoice as a byte array.
					responseStream.CopyTo( xmlStream );
					xmlStream.Seek( 0, SeekOrigin.Begin );

					cfdi.XmlFile = xmlStream.ToArray( );

					// Crear el evento para guardar la información en la BD.
					bool finalizado = ProgressValue == ProgressLimit;
					// The last invoice is flagged as finished only when it is the last row in the
					// list; if that row is excluded or has no link, no event carries true.
					OnCfdiEntryEventArgs args = new OnCfdiEntryEventArgs( cfdi, finalizado );
					OnCfdiEntry( args );
				}

				// Obtener botón para descargar siguientes cfdis.
				if (webBrowser.Document == null)
					return;

				// Clicking the next-page button loads more results, which are handled again
				// through the ready-state handler attached to this button.
				HtmlElement btnSiguiente = webBrowser.Document.GetElementById( "ctl00_MainContent_BtnSiguiente" );
				if (btnSiguiente != null)
				{
					SetCfdiEntity( null );
					btnSiguiente.InvokeMember( "click" );
				}
			}
			catch (Exception ex)
			{
				// The rethrown exception keeps only the message, not the type or stack of the
				// original.
				throw new Exception( ex.Message );
			}
		}

		/// <summary>
		/// Obtiene los cfdis timbrados por fecha, con los que se haya recibido.
		/// </summary>
		/// <param name="rfc">RFC del contribuyente.</param>
		/// <param name="claveCiec">Clave CIEC del contribuyente.</param>
		/// <param name="anio">Año del cfdi recibido.</param>
		/// <param name="mes">Mes del cfdi recibido.</param>
		/// <param name="dia">Día del cfdi recibido.</param>
		/// <param name="excluirUuids">Opcional. Ingresa arreglo de los uuids que se excluiran de la busqueda.</param>
		public void ObtenRecibidosPorFecha( string rfc, string claveCiec, int anio, int mes, int dia,
			params string[] excluirUuids )
		{
			Rfc = rfc;
			ClaveCiec = claveCiec;
			TipoBusqueda = TipoBusqueda.RecibidosPorFecha;

			FechaInicial = new DateTime( anio, mes, dia, 0, 0, 0 );
			// The range covers a single day, from 00:00:00 to 23:59:59.
			FechaFinal = new DateTime( anio, mes, dia, 23, 59, 59 );
			UuidExcluir = excluirUuids;
			StartWork( );
		}

		/// <summary>
		/// Obtiene los cfdis timbrados por mes, con los que se haya recibido.
		/// </summary>
		/// <param name="rfc">RFC del contribuyente.</param>
		/// <param name="claveCiec">Clave CIEC del contribuyente.</param>
		/// <param name="anio">Año del reporte.</param>
		/// <param name="mes">Mes del reporte.</param>
		/// <param name="excluirUuids">Variable array para limitar la extracción de cfdis de acuerdo al uuids ingresados.</param>
		public void ObtenRecibidosPorMes( string rfc, string claveCiec, int anio, int mes, params string[] excluirUuids )
		{
			Rfc = rfc;
			ClaveCiec = claveCiec;
			TipoBusqueda = TipoBusqueda.RecibidosPorMes;

			FechaInicial = new DateTime( anio, mes, 1, 0, 0, 0 );
			FechaFinal = FechaInicial.AddMonths( 1 ).AddSeconds( -1 );
			UuidExcluir = excluirUuids;
			StartWork( );
		}

		/// <summary>
		/// Evento que se ejecuta una vez por cada cfdi encontrado. Se usa para poder guardar la info del cfdi en la BD en el aplicativo que esté usando ésta clase.
		/// </summary>
		/// <param name="cfdiEntryEventArgs">Almacena la informacion del cfdi.</param>
		protected void OnCfdiEntry( OnCfdiEntryEventArgs cfdiEntryEventArgs )
		{
			if (OnCfdiEntryEvent != null)
				OnCfdiEntryEvent( cfdiEntryEventArgs );
		}


		/// <summary>
		/// Evento que ejecuta un codigo dependiendo de el evento hayado en el documento.
		/// </summary>
		/// <param name="sender">Control que genero el evento.</param>
		/// <param name="e">Identificador para complementar la información del evento.</param>
		private void WbDocumentCompleted_Html( object sender, EventArgs e )
		{
			HtmlElement otCanvas = sender as HtmlElement;
			if (otCanvas == null)
				return;

			// Detectar el elemento a descargar
			if (otCanvas.Style.IndexOf( "display:none", StringComparison.InvariantCultureIgnoreCase ) != -1)
				return;

			if (webBrowser.Document == null)
				return;

			// Results are processed only while LstCfdis is null; ObtenCfdis sets it, so later
			// readiness changes do not process the table again until the next page is requested.
			HtmlElement elTable = webBrowser.Document.GetElementById( "ctl00_MainContent_tblResult" );
			if (elTable != null && (LstCfdis == null))
			{
				// Procesar cfdis que contiene el xml listos para descargar.
				ObtenCfdis( elTable );
			}

			HtmlElement elControl = webBrowser.Document.GetElementById( "ctl00_MainContent_reCAPTCHA" );
			// When the captcha fallback markup appears, the only action is a console notice.
			if (elControl == null || !elControl.OuterHtml.Contains( "recaptcha/api/fallback" ))
				return;

			Console.WriteLine( "AVISO: Reemplazar el captcha" );
		}
		private void ShowMessage( string message )
		{
			Console.WriteLine( message );
		}

		/// <summary>
		/// Iniciar la búsqueda a sat.
		/// </summary>
		private void StartWork( )
		{
			// Ejecutar el objeto webBrowser.
			SetCfdiEntity( null );
			Thread t = new Thread( ShowActiveX ) {IsBackground = true};
			t.SetApartmentState( ApartmentState.STA );

			// StartWork returns as soon as the thread starts; results come back only through
			// OnCfdiEntryEvent.
			t.Start( );

			// Iniciar el cronómetro para calcular el tiempo de proceso de búsqueda de cfdis.
			Stopwatch stopwatch = new Stopwatch( );
			stopwatch.Start( );
		}

		/// <summary>
		/// Evento que se ejecuta al cargar el archivo HTML.
		/// </summary>
		/// <param name="sender">Control que genero el evento.</param>
		/// <param name="e">Identificador para complementar la información del evento.</param>
		private void wbDocumentCompleted( object sender, WebBrowserDocumentCompletedEventArgs e )
		{
			ShowMessage( "INFO: wbDocumentCompleted" );

			// Navegar hacía la página de cfdi.
			webBrowser.Navigate( "www.sat.gob.mx" );

			webBrowser.DocumentCompleted -= wbDocumentCompleted;
			webBrowser.DocumentCompleted += wbDocument_LoginCompleted;
		}

		private void wbDocument_LoginCompleted( object sender, WebBrowserDocumentCompletedEventArgs e )
		{
			ShowMessage( "INFO: WbDocument_LoginCompleted" );

			// Validar si navegó a la URL adecuada.
			if (!webBrowser.Url.ToString( )
				.Contains( "https://cfdiau.sat.gob.mx/nidp/app/login?id=SATUPCFDiCon&sid=0&option=credential&sid=0" ))
				return;

			// The handler is detached before the form is filled, so the page load after submit is
			// not handled as a login again.
			webBrowser.DocumentCompleted -= wbDocument_LoginCompleted;

			// Validar si la página esta disponible.
			if (webBrowser.Document == null)
				return;

			// Obtener los inputs necesarios para enviar el RFC y CIEC.
			webBrowser.Document.All.GetElementsByName( "Ecom_User_ID" )[0].SetAttribute( "value", Rfc );
			webBrowser.Document.All.GetElementsByName( "Ecom_Password" )[0].SetAttribute( "value", ClaveCiec );

			// The menu handler is attached before the click so it receives the load that follows
			// the submit.
			webBrowser.DocumentCompleted += wbDocument_MenuCompleted;

			// Validar objeto.
			HtmlElement btnLogin = webBrowser.Document.GetElementById( "submit" );

			// Ejecutar evento click sobre el botón.
			if (btnLogin != null)
			{
				btnLogin.InvokeMember( "click" );
			}
		}


		/// <summary>
		/// Evento que se ejecuta al cargar el HTML totalmente.
		/// </summary>
		/// <param name="sender">Control que genero el evento.</param>
		/// <param name="e">Identificador para complementar la información del evento.</param>
		private void wbDocument_MenuCompleted( object sender, WebBrowserDocumentCompletedEventArgs e )
		{
			ShowMessage( "INFO: WbDocument_MenuCompleted" );

			// Validar si sigue en la página de inicio de sesión.
			if (webBrowser.Url.ToString( ).Contains( "https://cfdiau.sat.gob.mx/nidp/app/login?id=SATUPCFDiCon&sid=0&option=credential&sid=0" ))
				return;

			// Validar que el objeto no este nulo.
			if (webBrowser.Document == null)
				return;

			// Validar si inicio sesión exitoso.
			if (webBrowser.Document.GetElementById( "ctl00_MainContent_RdoFechas" ) == null)
				return;

			webBrowser.DocumentCompleted -= wbDocument_MenuCompleted;

			// Navegar a la página de consulta de cfdis.
			if (TipoBusqueda == TipoBusqueda.EmitidosPorFecha || TipoBusqueda == TipoBusqueda.EmitidosPorUuid ||
				 TipoBusqueda == TipoBusqueda.EmitidosPorMes)
			{
				webBrowser.DocumentCompleted += wbDocumentComplete_Emitidos;
				webBrowser.Navigate( "https://verificacfdi.facturaelectronica.sat.gob.mx/verificaInternas/consultaemit.aspx" );
			}
			else if (TipoBusqueda == TipoBusqueda.RecibidosPorFecha || TipoBusqueda == TipoBusqueda.RecibidosPorUuid || TipoBusqueda == TipoBusqueda.RecibidosPorMes)
			{
				webBrowser.DocumentCompleted += wbDocumentComplete_Recibidos;
				webBrowser.Navigate( "https://verificacfdi.facturaelectronica.sat.gob.mx/verificaInternas/ConsultaRecep.aspx" );
			}
		}

		/// <summary>
		/// Evento que se ejecuta al cargar el HTML totalmente.
		/// </summary>
		/// <param name="sender">Control que genero el evento.</param>
		/// <param name="e">Identificador para complementar la información del evento.</param>
		private void wbDocumentComplete_Emitidos( object sender, WebBrowserDocumentCompletedEventArgs e )
		{
			ShowMessage( "INFO: WbDocumentComplete_Emitidos" );

			try
			{
				// The handler is detached before the URL check, so a load of a different page ends
				// the flow without filling the form.
				webBrowser.DocumentCompleted -= wbDocumentComplete_Emitidos;

				// Validar si navegó a la URL adecuada.
				if (webBrowser.Url.ToString( ).IndexOf( "https://verificacfdi.facturaelectronica.sat.gob.mx/verificaInternas/Consultaemit.aspx", StringComparison.OrdinalIgnoreCase ) < 0)
					return;

				// Validar si la página esta disponible.
				if (webBrowser.Document == null)
					return;

				// Detectar el tipo de busqueda.
				if (TipoBusqueda == TipoBusqueda.EmitidosPorUuid)
				{
					// Escribir el uuid
					HtmlElement rbUuid = webBrowser.Document.GetElementById( "ctl00_MainContent_RdoTimbreFiscal" );
					if (rbUuid != null)
					{
						rbUuid.InvokeMember( "click" );
					}

					HtmlElement txtUuid = webBrowser.Document.GetElementById( "ctl00_MainContent_TxtUUID" );
					if (txtUuid != null)
					{
						txtUuid.SetAttribute( "value", UuidBuscar );
					}
				}
				else if ((TipoBusqueda == TipoBusqueda.EmitidosPorFecha) || (TipoBusqueda == TipoBusqueda.EmitidosPorMes))
				{
					HtmlElement rbFechas = webBrowser.Document.GetElementById( "ctl00_MainContent_RdoFechas" );
					if (rbFechas != null)
					{
						rbFechas.InvokeMember( "click" );
					}

					HtmlElement txtFechaInicio = webBrowser.Document.GetElementById( "ctl00_MainContent_CldFechaInicial2_Calendario_text" );
					if (txtFechaInicio != null)
					{
						txtFechaInicio.SetAttribute( "value", FechaInicial.ToString( "dd/MM/yyyy" ) );
					}

					HtmlElement txtFechaFin = webBrowser.Document.GetElementById( "ctl00_MainContent_CldFechaFinal2_Calendario_text" );
					if (txtFechaFin != null)
					{
						txtFechaFin.SetAttribute( "value", FechaFinal.ToString( "dd/MM/yyyy" ) );
					}

					// Esperar a que se seleccionen las fechas correctamente.
					int tiempo = 1;
					Console.WriteLine( $"{@"wbDocumentComplete_Emitidos: "}{tiempo}" );
					Thread.Sleep( 1000 );
					Application.DoEvents( );

					bool seguir = true;
					while (seguir)
					{
						tiempo += 1;

						HtmlElement lblFechasSeleccionadas = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlHoraFinal" );
						if (lblFechasSeleccionadas != null && lblFechasSeleccionadas.GetAttribute( "style" ) != "style")
						{
							seguir = false;
						}

						Console.WriteLine( $"{@"wbDocumentComplete_Emitidos: "}{tiempo}" );
						Thread.Sleep( 200 );
						Application.DoEvents( );
					}

					HtmlElement cmbHoraInicial = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlHoraInicial" );
					if (cmbHoraInicial != null)
					{
						IHTMLSelectElement sel = cmbHoraInicial.DomElement as IHTMLSelectElement;
						// ReSharper disable once PossibleNullReferenceException
						// ReSharper disable once RedundantBoolCompare
						if (sel != null) sel.value = FechaInicial.Hour.ToString( NumberFormatInfo.InvariantInfo );
					}

					HtmlElement cmbMinutoInicial = webBrowser.Document.GetElementById( "ctl00_MainContent_CmbMinutoInicial" );
					if (cmbMinutoInicial != null)
					{
						IHTMLSelectElement sel = cmbMinutoInicial.DomElement as IHTMLSelectElement;
						// ReSharper disable once PossibleNullReferenceException
						// ReSharper disable once RedundantBoolCompare
						if (sel != null) sel.value = FechaInicial.Minute.ToString( NumberFormatInfo.InvariantInfo );
					}

					HtmlElement cmbSegundoInicial = webBrowser.Document.GetElementById( "ctl00_MainContent_CmbSegundoInicial" );
					if (cmbSegundoInicial != null)
					{
						IHTMLSelectElement sel = cmbSegundoInicial.DomElement as IHTMLSelectElement;
						// ReSharper disable once PossibleNullReferenceException
						// ReSharper disable once RedundantBoolCompare
						if (sel != null) sel.value = FechaInicial.Second.ToString( NumberFormatInfo.InvariantInfo );
					}

					HtmlElement cmbHoraFinal = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlHoraFinal" );
					if (cmbHoraFinal != null)
					{
						IHTMLSelectElement sel = cmbHoraFinal.DomElement as IHTMLSelectElement;
						// ReSharper disable once PossibleNullReferenceException
						// ReSharper disable once RedundantBoolCompare
						if (sel != null) sel.value = FechaFinal.Hour.ToString( NumberFormatInfo.InvariantInfo );
					}

					HtmlElement cmbMinutoFinal = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlMinutoFinal" );
					if (cmbMinutoFinal != null)
					{
						IHTMLSelectElement sel = cmbMinutoFinal.DomElement as IHTMLSelectElement;
						// ReSharper disable once PossibleNullReferenceException
						// ReSharper disable once RedundantBoolCompare
						if (sel != null) sel.value = FechaFinal.Minute.ToString( NumberFormatInfo.InvariantInfo );
					}

					HtmlElement cmbSegundoFinal = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlSegundoFinal" );
					if (cmbSegundoFinal != null)
					{
						IHTMLSelectElement sel = cmbSegundoFinal.DomElement as IHTMLSelectElement;
						// ReSharper disable once PossibleNullReferenceException
						// ReSharper disable once RedundantBoolCompare
						if (sel != null) sel.value = FechaFinal.Second.ToString( NumberFormatInfo.InvariantInfo );
					}
				}

				// Ejecutar busqueda.
				webBrowser.Document.All.GetElementsByName( "ctl00$MainContent$BtnBusqueda" )[0].InvokeMember( "click" );

				// Obtener el botón de la siguiente página de resultados.
				HtmlElement btnSiguiente = webBrowser.Document.GetElementById( "ctl00_MainContent_BtnSiguiente" );
				if (btnSiguiente != null)
				{
					// Agregar evento de detección de la nueva página para descargar los xmls.
					btnSiguiente.AttachEventHandler( "onreadystatechange", ( s, ev ) => WbDocumentCompleted_Html( btnSiguiente, ev ) );
				}
			}
			catch (Exception ex)
			{
				ShowMessage( "WbDocumentComplete_Emitidos: " + ex.Message );
			}
		}

		
		/// <summary>
		/// Evento que se ejecuta al cargar el HTML totalmente.
		/// </summary>
		/// <param name="sender">Control que genero el evento.</param>
		/// <param name="e">Identificador para complementar la información del evento.</param>
		private void wbDocumentComplete_Recibidos( object sender, WebBrowserDocumentCompletedEventArgs e )
		{
			ShowMessage( "INFO: WbDocumentComplete_Recibidos" );

			webBrowser.DocumentCompleted -= wbDocumentComplete_Recibidos;

			// Validar si navegó a la URL adecuada.
			if (!webBrowser.Url.ToString( ).Contains( "https://verificacfdi.facturaelectronica.sat.gob.mx/verificaInternas/ConsultaRecep.aspx" ))
				return;

			if (webBrowser.Document == null)
				return;

			// Detectar el tipo de busqueda.
			if (TipoBusqueda == TipoBusqueda.RecibidosPorUuid)
			{
				// Escribir el UUID.
				HtmlElement rbUuid = webBrowser.Document.GetElementById( "ctl00_MainContent_RdoTimbreFiscal" );
				if (rbUuid != null)
				{
					rbUuid.InvokeMember( "click" );
				}

				HtmlElement txtUuid = webBrowser.Document.GetElementById( "ctl00_MainContent_TxtUUID" );
				if (txtUuid != null)
				{
					txtUuid.SetAttribute( "value", UuidBuscar );
				}
			}
			else if (TipoBusqueda == TipoBusqueda.RecibidosPorFecha || TipoBusqueda == TipoBusqueda.RecibidosPorMes)
			{
				// Escribir el rango de fechas a seleccionar.
				HtmlElement rbFechas = webBrowser.Document.GetElementById( "ctl00_MainContent_RdoFechas" );
				if (rbFechas != null)
				{
					rbFechas.InvokeMember( "click" );
				}

				// Esperar a que se seleccionen las fechas correctamente.
				int tiempo = 1;
				Console.WriteLine( $"{@"wbDocumentComplete_Emitidos: "}{tiempo}" );
				Thread.Sleep( 1000 );
				Application.DoEvents( );

				bool seguir = true;
				while (seguir)
				{
					tiempo += 1;

					// For received searches the wait is on the start-year list, which must exist
					// before the date lists are filled.
					HtmlElement lblFechasSeleccionadas = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlAnioInicial" );
					if (lblFechasSeleccionadas != null && lblFechasSeleccionadas.GetAttribute( "style" ) != "style")
					{
						seguir = false;
					}

					Console.WriteLine( $"{@"wbDocumentComplete_Emitidos: "}{tiempo}" );
					Thread.Sleep( 200 );
					Application.DoEvents( );
				}

				//  Escribir el rango de fechas del filtro.
				HtmlElement txtAnio = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlAnioInicial" );
				if (txtAnio != null)
				{
					IHTMLSelectElement sel = txtAnio.DomElement as IHTMLSelectElement;
					// ReSharper disable once PossibleNullReferenceException
					// ReSharper disable once RedundantBoolCompare
					if (sel != null) sel.value = FechaInicial.Year.ToString( );
				}

				HtmlElement txtMes = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlMesInicial" );
				if (txtMes != null)
				{
					IHTMLSelectElement sel = txtMes.DomElement as IHTMLSelectElement;
					// ReSharper disable once PossibleNullReferenceException
					// ReSharper disable once RedundantBoolCompare
					if (sel != null) sel.value = FechaInicial.Month.ToString( );
				}

				// Month searches leave the day list as the page set it; day searches also set the
				// day.
				if (TipoBusqueda != TipoBusqueda.RecibidosPorMes)
				{
					HtmlElement cmbDiaInicial = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlDiaInicial" );
					if (cmbDiaInicial != null)
					{
						IHTMLSelectElement sel = cmbDiaInicial.DomElement as IHTMLSelectElement;
						// ReSharper disable once PossibleNullReferenceException
						// ReSharper disable once RedundantBoolCompare
						if (sel != null) sel.value = FechaInicial.Day.ToString( );
					}
				}

				HtmlElement cmbHoraInicial = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlHoraInicial" );
				if (cmbHoraInicial != null)
				{
					IHTMLSelectElement sel = cmbHoraInicial.DomElement as IHTMLSelectElement;
					// ReSharper disable once PossibleNullReferenceException
					// ReSharper disable once RedundantBoolCompare
					if (sel != null) sel.value = FechaInicial.Hour.ToString( NumberFormatInfo.InvariantInfo );
				}

				HtmlElement cmbMinutoInicial = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlMinutoInicial" );
				if (cmbMinutoInicial != null)
				{
					IHTMLSelectElement sel = cmbMinutoInicial.DomElement as IHTMLSelectElement;
					// ReSharper disable once PossibleNullReferenceException
					// ReSharper disable once RedundantBoolCompare
					if (sel != null) sel.value = FechaInicial.Minute.ToString( NumberFormatInfo.InvariantInfo );
				}

				HtmlElement cmbSegundoInicial = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlSegundoInicial" );
				if (cmbSegundoInicial != null)
				{
					IHTMLSelectElement sel = cmbSegundoInicial.DomElement as IHTMLSelectElement;
					// ReSharper disable once PossibleNullReferenceException
					// ReSharper disable once RedundantBoolCompare
					if (sel != null) sel.value = FechaInicial.Second.ToString( NumberFormatInfo.InvariantInfo );
				}

				HtmlElement cmbHoraFinal = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlHoraFinal" );
				if (cmbHoraFinal != null)
				{
					IHTMLSelectElement sel = cmbHoraFinal.DomElement as IHTMLSelectElement;
					// ReSharper disable once PossibleNullReferenceException
					// ReSharper disable once RedundantBoolCompare
					if (sel != null) sel.value = FechaFinal.Hour.ToString( NumberFormatInfo.InvariantInfo );
				}

				HtmlElement cmbMinutoFinal = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlMinutoFinal" );
				if (cmbMinutoFinal != null)
				{
					IHTMLSelectElement sel = cmbMinutoFinal.DomElement as IHTMLSelectElement;
					// ReSharper disable once PossibleNullReferenceException
					// ReSharper disable once RedundantBoolCompare
					if (sel != null) sel.value = FechaFinal.Minute.ToString( NumberFormatInfo.InvariantInfo );
				}

				HtmlElement cmbSegundoFinal = webBrowser.Document.GetElementById( "ctl00_MainContent_DdlSegundoFinal" );
				if (cmbSegundoFinal != null)
				{
					IHTMLSelectElement sel = cmbSegundoFinal.DomElement as IHTMLSelectElement;
					// ReSharper disable once PossibleNullReferenceException
					// ReSharper disable once RedundantBoolCompare
					if (sel != null) sel.value = FechaFinal.Second.ToString( NumberFormatInfo.InvariantInfo );
				}
			}

			// Ejecutar busqueda.
			webBrowser.Document.All.GetElementsByName( "ctl00$MainContent$BtnBusqueda" )[0].InvokeMember( "click" );

			// Obtener el botón de la siguiente página de resultados.
			HtmlElement btnSiguiente = webBrowser.Document.GetElementById( "ctl00_MainContent_BtnSiguiente" );
			if (btnSiguiente != null)
			{
				// Agregar evento de detección de la nueva página para descargar los xmls.
				btnSiguiente.AttachEventHandler( "onreadystatechange", ( s, ev ) => WbDocumentCompleted_Html( btnSiguiente, ev ) );
			}
		}

		/// <summary>
		/// Ejecuta el objeto ActiveX del explorador de internet para poder automatizar todo el proceso de autenticación y extracción de los cfdis.
		/// </summary>
		private void ShowActiveX( )
		{
			// Crear el objeto del explorador de internet.
			webBrowser = new WebBrowser( );

			ShowMessage( "INFO: ShowActiveX" );

			// Evento al terminar de cargar el documento HTML.
			webBrowser.DocumentCompleted += wbDocumentCompleted;

			// Cargar la pagina de inicio de sesión del SAT.
			webBrowser.Navigate( "https://cfdiau.sat.gob.mx/nidp/app?sid=0" );
			
			// Iniciar el proceso.
			Application.Run( );
		}
	}
}
