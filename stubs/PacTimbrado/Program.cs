// Stand-in for the PAC's stamping web service "WsTimbrado" (SOAP 1.1, namespace http://tempuri.org/)
// that 039_QuasaRo calls through WsTimbrado (Timbrar32) and WsTimbrado33 (Timbrar33). It does
// the PAC's work plainly: checks the access key and the CFDI's seal against its own certificate
// and original string, then adds a Timbre Fiscal Digital (1.1 for CFDI 3.3, 1.0 for 3.2) sealed
// with a key and certificate it creates at start, and answers RespuestaTFD.
// Usage: PacTimbrado [port [folder]]   (default 8733; http://127.0.0.1:port/WsTimbrado.asmx);
// with a folder, its certificate is written there as pac.cer so stamps can be checked.
// It also answers the PAC's WSForcogsaService and WSCancelacion40Service (namespace http://wservicios/)
// for CFDI 3.3 and 4.0: see Forcogsa.cs.
using System.Net;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Xsl;

namespace PacTimbrado;

public static class Program
{
    const string Tempuri = "http://tempuri.org/";
    const string Cfdi = "http://www.sat.gob.mx/cfd/3";
    const string Cfdi4 = "http://www.sat.gob.mx/cfd/4";
    const string Tfd = "http://www.sat.gob.mx/TimbreFiscalDigital";
    const string RfcPac = "AAA010101AAA";

    internal static RSA llave;
    internal static string noCertificado;
    internal static string carpeta;

    public static void Main(string[] args)
    {
        int puerto = args.Length > 0 ? int.Parse(args[0]) : 8733;
        var certificado = CrearCertificado();
        if (args.Length > 1)
            carpeta = args[1];
        if (args.Length > 1)
            File.WriteAllBytes(Path.Combine(args[1], "pac.cer"), certificado.RawData);
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{puerto}/");
        listener.Start();
        Console.WriteLine($"WsTimbrado en http://127.0.0.1:{puerto}/WsTimbrado.asmx, certificado {noCertificado}");
        while (true)
        {
            var contexto = listener.GetContext();
            try
            {
                Atender(contexto);
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine(ex);
                // A request that fails outside a refused stamp gets HTTP 500 with an empty body
                // here, not the SOAP 1.1 Fault element a SOAP service answers. This covers a body
                // that isn't XML, bad Base64 or an unknown operation, including one sent to the
                // Forcogsa namespace.
                contexto.Response.StatusCode = 500;
                contexto.Response.Close();
            }
        }
    }

    /// <summary>
    /// The PAC's own CSD: RSA 2048, self-signed, serial number = the certificate number in ASCII digits.
    /// </summary>
    static X509Certificate2 CrearCertificado()
    {
        llave = RSA.Create(2048);
        // The key and certificate number are made anew at each start, whereas a PAC's come from
        // the SAT. A pac.cer written by an earlier run therefore does not verify this run's
        // stamps.
        noCertificado = "3000100000050000" + Random.Shared.Next(1000, 9999);
        var pedido = new CertificateRequest("CN=PAC DE PRUEBA, SERIALNUMBER=" + RfcPac, llave, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1);
        return pedido.Create(pedido.SubjectName, X509SignatureGenerator.CreateForRSA(llave, RSASignaturePadding.Pkcs1),
            DateTimeOffset.Now.AddDays(-1), DateTimeOffset.Now.AddYears(1), Encoding.ASCII.GetBytes(noCertificado));
    }

    static void Atender(HttpListenerContext contexto)
    {
        var peticion = XDocument.Load(contexto.Request.InputStream);
        var operacion = peticion.Root.Elements().First(e => e.Name.LocalName == "Body").Elements().First();
        if (operacion.Name.NamespaceName == Forcogsa.Ns)
        {
            Forcogsa.Atender(contexto, operacion);
            return;
        }
        string nombre = operacion.Name.LocalName;
        if (nombre != "Timbrar33" && nombre != "Timbrar32")
            throw new InvalidOperationException("Operación no soportada: " + nombre);
        byte[] xml = Convert.FromBase64String((string)operacion.Element(XName.Get("xmlBytes", Tempuri)));
        string clave = (string)operacion.Element(XName.Get("key", Tempuri));

        string error = null;
        byte[] timbrado = null;
        try
        {
            timbrado = Timbrar(xml, clave);
        }
        catch (Exception ex)
        {
            error = ex.Message;
        }

        var resultado = new XElement(XName.Get(nombre + "Result", Tempuri),
            new XElement(XName.Get("OperacionExitosa", Tempuri), error == null ? "true" : "false"),
            new XElement(XName.Get("MensajeError", Tempuri), error ?? ""));
        if (timbrado != null)
            resultado.Add(new XElement(XName.Get("XmlFile", Tempuri), Convert.ToBase64String(timbrado)));
        XNamespace soap = "http://schemas.xmlsoap.org/soap/envelope/";
        var respuesta = new XDocument(new XElement(soap + "Envelope", new XElement(soap + "Body",
            new XElement(XName.Get(nombre + "Response", Tempuri), resultado))));
        var bytes = Encoding.UTF8.GetBytes(respuesta.ToString(SaveOptions.DisableFormatting));
        contexto.Response.ContentType = "text/xml; charset=utf-8";
        contexto.Response.OutputStream.Write(bytes);
        contexto.Response.Close();
    }

    /// <summary>
    /// Returns the CFDI with its stamp, or throws with the reason the PAC refuses it.
    /// </summary>
    internal static byte[] Timbrar(byte[] xml, string clave)
    {
        // Only a blank key is refused here, and no list of keys is consulted, unlike the PAC's
        // service, which accepts the keys it gives its clients.
        if (string.IsNullOrWhiteSpace(clave))
            throw new InvalidOperationException("No se especificó la clave de acceso al servicio.");
        var documento = new XmlDocument { PreserveWhitespace = true };
        documento.Load(new MemoryStream(xml));
        var raiz = documento.DocumentElement;
        if (raiz.LocalName != "Comprobante" || (raiz.NamespaceURI != Cfdi && raiz.NamespaceURI != Cfdi4))
            throw new InvalidOperationException("El documento no es un CFDI.");
        bool v40 = raiz.NamespaceURI == Cfdi4 && raiz.GetAttribute("Version") == "4.0";
        bool v33 = v40 || raiz.GetAttribute("Version") == "3.3";
        if (!v33 && raiz.GetAttribute("version") != "3.2")
            throw new InvalidOperationException("Versión de CFDI no soportada.");
        // The only checks made here are the root element, the version, an earlier stamp and the
        // seal. The schema, issuer data and dates that the SAT's rules have a PAC validate are not
        // checked, so a CFDI the PAC would refuse can still be stamped.
        if (raiz.GetElementsByTagName("TimbreFiscalDigital", Tfd).Count > 0)
            throw new InvalidOperationException("El CFDI ya fue timbrado.");

        string sello = raiz.GetAttribute(v33 ? "Sello" : "sello");
        var certificado = X509CertificateLoader.LoadCertificate(Convert.FromBase64String(raiz.GetAttribute(v33 ? "Certificado" : "certificado")));
        string cadena = CadenaOriginal(documento, v40 ? "cfdi40/cadenaoriginal.xslt" : v33 ? "cadenaoriginal_3_3.xslt" : "cadenaoriginal_3_2.xslt");
        var hash = v33 ? HashAlgorithmName.SHA256 : HashAlgorithmName.SHA1;
        if (!certificado.GetRSAPublicKey().VerifyData(Encoding.UTF8.GetBytes(cadena), Convert.FromBase64String(sello), hash, RSASignaturePadding.Pkcs1))
            throw new InvalidOperationException("El sello del comprobante no corresponde a su cadena original y certificado.");

        string uuid = Guid.NewGuid().ToString().ToUpperInvariant();
        string fecha = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss");
        var tfd = documento.CreateElement("tfd", "TimbreFiscalDigital", Tfd);
        string cadenaTfd;
        if (v33)
        {
            tfd.SetAttribute("Version", "1.1");
            tfd.SetAttribute("UUID", uuid);
            tfd.SetAttribute("FechaTimbrado", fecha);
            tfd.SetAttribute("RfcProvCertif", RfcPac);
            tfd.SetAttribute("SelloCFD", sello);
            tfd.SetAttribute("NoCertificadoSAT", noCertificado);
            cadenaTfd = $"||1.1|{uuid}|{fecha}|{RfcPac}|{sello}|{noCertificado}||";
            tfd.SetAttribute("SelloSAT", Convert.ToBase64String(llave.SignData(Encoding.UTF8.GetBytes(cadenaTfd), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)));
        }
        else
        {
            tfd.SetAttribute("version", "1.0");
            tfd.SetAttribute("UUID", uuid);
            tfd.SetAttribute("FechaTimbrado", fecha);
            tfd.SetAttribute("selloCFD", sello);
            tfd.SetAttribute("noCertificadoSAT", noCertificado);
            cadenaTfd = $"||1.0|{uuid}|{fecha}|{sello}|{noCertificado}||";
            tfd.SetAttribute("selloSAT", Convert.ToBase64String(llave.SignData(Encoding.UTF8.GetBytes(cadenaTfd), HashAlgorithmName.SHA1, RSASignaturePadding.Pkcs1)));
        }
        tfd.SetAttribute("schemaLocation", "http://www.w3.org/2001/XMLSchema-instance",
            "http://www.sat.gob.mx/TimbreFiscalDigital http://www.sat.gob.mx/sitio_internet/cfd/TimbreFiscalDigital/TimbreFiscalDigital" + (v33 ? "v11" : "") + ".xsd");

        // The stamp goes into cfdi:Complemento, created before cfdi:Addenda when missing.
        var complemento = raiz.GetElementsByTagName("Complemento", raiz.NamespaceURI).Cast<XmlElement>().FirstOrDefault(e => e.ParentNode == raiz);
        if (complemento == null)
        {
            complemento = documento.CreateElement(raiz.Prefix, "Complemento", raiz.NamespaceURI);
            var addenda = raiz.GetElementsByTagName("Addenda", raiz.NamespaceURI).Cast<XmlElement>().FirstOrDefault(e => e.ParentNode == raiz);
            if (addenda != null)
                raiz.InsertBefore(complemento, addenda);
            else
                raiz.AppendChild(complemento);
        }
        complemento.AppendChild(tfd);
        Forcogsa.Registrar(uuid, raiz, certificado);

        var salida = new MemoryStream();
        using (var escritor = XmlWriter.Create(salida, new XmlWriterSettings { Encoding = new UTF8Encoding(false) }))
            documento.Save(escritor);
        return salida.ToArray();
    }

    static string CadenaOriginal(XmlDocument documento, string hoja)
    {
        var xslt = new XslCompiledTransform();
        using (var stream = typeof(Program).Assembly.GetManifestResourceStream(hoja))
            xslt.Load(XmlReader.Create(stream, null, "res:///" + hoja), XsltSettings.Default, new Recursos());
        var texto = new StringWriter();
        xslt.Transform(documento.CreateNavigator(), null, texto);
        return texto.ToString();
    }
}

/// <summary>
/// Resolves the stylesheets' xsl:include from this program's embedded resources (cfdi40/...).
/// </summary>
class Recursos : XmlUrlResolver
{
    public override object GetEntity(Uri absoluteUri, string role, Type ofObjectToReturn)
        => typeof(Program).Assembly.GetManifestResourceStream(absoluteUri.AbsolutePath.TrimStart('/'));
}
