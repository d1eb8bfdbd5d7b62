// Stand-in for the PAC's services that 003_clsCFDI calls (SOAP 1.1 document/literal, namespace
// http://wservicios/, unqualified children):
//   WSForcogsaService:      Autenticar(usuario, contrasena) -> return/token;
//                           Timbrar(cfdi, token) -> return/cfdi (stamped) or return/mensaje (why not).
//   WSCancelacion40Service: Cancelacion40_1(rfcEmisor, fecha, folios*, publicKey, privateKey, password, accesos)
//                           -> return/acuse, codEstatus, folios/folio(estatusUUID, mensaje, uuid), mensaje.
// Accounts: the lines "usuario contraseña" of usuarios.txt in the folder given at start (none without it).
// Stamping is Program.Timbrar (seal check, TFD with the PAC's own key); cancelling accepts only UUIDs this
// run stamped, for their issuer, with that issuer's certificate and a private key that opens with the
// password and matches it; the acuse is signed with the PAC's key.
using System.Net;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml;
using System.Xml.Linq;

namespace PacTimbrado;

static class Forcogsa
{
    internal const string Ns = "http://wservicios/";

    record Timbrado(string Rfc, byte[] Certificado)
    {
        public bool Cancelado;
    }

    static readonly Dictionary<string, Timbrado> timbrados = new(StringComparer.OrdinalIgnoreCase);
    static readonly HashSet<string> tokens = new();

    internal static void Registrar(string uuid, XmlElement comprobante, X509Certificate2 certificado)
    {
        var emisor = comprobante.ChildNodes.OfType<XmlElement>().First(e => e.LocalName == "Emisor");
        lock (timbrados)
            timbrados[uuid] = new Timbrado(emisor.GetAttribute("Rfc"), certificado.RawData);
    }

    internal static void Atender(HttpListenerContext contexto, XElement operacion)
    {
        string Hijo(string nombre) => (string)operacion.Element(nombre);
        XElement resultado;
        switch (operacion.Name.LocalName)
        {
            case "Autenticar":
                resultado = new XElement("return");
                if (CuentaValida(Hijo("usuario"), Hijo("contrasena")))
                {
                    string token = Guid.NewGuid().ToString("N");
                    lock (tokens) tokens.Add(token);
                    resultado.Add(new XElement("token", token));
                }
                break;
            case "Timbrar":
                resultado = new XElement("return");
                try
                {
                    bool valido;
                    lock (tokens) valido = Hijo("token") != null && tokens.Contains(Hijo("token"));
                    if (!valido)
                        throw new InvalidOperationException("Token de autenticación inválido.");
                    var timbrado = Program.Timbrar(Encoding.UTF8.GetBytes(Hijo("cfdi") ?? ""), Hijo("token"));
                    resultado.Add(new XElement("cfdi", Encoding.UTF8.GetString(timbrado)));
                }
                catch (Exception ex)
                {
                    resultado.Add(new XElement("mensaje", ex.Message));
                }
                break;
            case "Cancelacion40_1":
                resultado = Cancelar(operacion);
                break;
            default:
                throw new InvalidOperationException("Operación no soportada: " + operacion.Name.LocalName);
        }
        XNamespace soap = "http://schemas.xmlsoap.org/soap/envelope/";
        var respuesta = new XDocument(new XElement(soap + "Envelope", new XElement(soap + "Body",
            new XElement(XName.Get(operacion.Name.LocalName + "Response", Ns), resultado))));
        var bytes = Encoding.UTF8.GetBytes(respuesta.ToString(SaveOptions.DisableFormatting));
        contexto.Response.ContentType = "text/xml; charset=utf-8";
        contexto.Response.OutputStream.Write(bytes);
        contexto.Response.Close();
    }

    static bool CuentaValida(string usuario, string contrasena)
    {
        if (Program.carpeta == null || string.IsNullOrEmpty(usuario)) return false;
        string archivo = Path.Combine(Program.carpeta, "usuarios.txt");
        if (!File.Exists(archivo)) return false;
        return File.ReadAllLines(archivo).Select(l => l.Split(' ', 2)).Any(p => p.Length == 2 && p[0] == usuario && p[1] == contrasena);
    }

    static XElement Cancelar(XElement operacion)
    {
        var resultado = new XElement("return");
        var accesos = operacion.Element("accesos");
        if (accesos == null || !CuentaValida((string)accesos.Element("usuario"), (string)accesos.Element("password")))
            return Error(resultado, "300", "Usuario o contraseña inválidos.");
        string rfc = (string)operacion.Element("rfcEmisor");
        X509Certificate2 certificado;
        try
        {
            certificado = X509CertificateLoader.LoadCertificate(Convert.FromBase64String((string)operacion.Element("publicKey")));
            using var llaveEmisor = RSA.Create();
            llaveEmisor.ImportEncryptedPkcs8PrivateKey((string)operacion.Element("password") ?? "", Convert.FromBase64String((string)operacion.Element("privateKey")), out _);
            if (!llaveEmisor.ExportParameters(false).Modulus.SequenceEqual(certificado.GetRSAPublicKey().ExportParameters(false).Modulus))
                return Error(resultado, "305", "La llave privada no corresponde al certificado.");
        }
        catch (Exception ex)
        {
            return Error(resultado, "305", "Certificado o llave privada inválidos: " + ex.Message);
        }

        var folios = new XElement("folios");
        var acuse = new StringBuilder($"<Acuse Fecha=\"{(string)operacion.Element("fecha")}\" RfcEmisor=\"{rfc}\">");
        foreach (var peticion in operacion.Elements("folios").Select(f => f.Element("folio")).Where(f => f != null))
        {
            string uuid = (string)peticion.Element("uuid") ?? "";
            string motivo = (string)peticion.Element("motivo") ?? "";
            string sustituto = (string)peticion.Element("folioSustitucion") ?? "";
            string estatus, mensaje;
            Timbrado timbrado;
            lock (timbrados) timbrados.TryGetValue(uuid, out timbrado);
            if (timbrado == null || timbrado.Rfc != rfc)
                (estatus, mensaje) = ("205", "UUID no existe para el emisor.");
            else if (!timbrado.Certificado.SequenceEqual(certificado.RawData))
                (estatus, mensaje) = ("203", "El certificado no es el que selló el comprobante.");
            else if (motivo is not ("01" or "02" or "03" or "04"))
                (estatus, mensaje) = ("206", "Motivo de cancelación inválido.");
            else if (motivo == "01" && sustituto.Length != 36)
                (estatus, mensaje) = ("206", "El motivo 01 requiere el folio que sustituye.");
            else if (timbrado.Cancelado)
                (estatus, mensaje) = ("202", "UUID previamente cancelado.");
            else
            {
                timbrado.Cancelado = true;
                (estatus, mensaje) = ("201", "Solicitud de cancelación exitosa.");
            }
            folios.Add(new XElement("folio", new XElement("estatusUUID", estatus), new XElement("mensaje", mensaje), new XElement("uuid", uuid)));
            acuse.Append($"<Folios UUID=\"{uuid}\" EstatusUUID=\"{estatus}\" Motivo=\"{motivo}\"/>");
        }
        acuse.Append("</Acuse>");
        // The acuse is signed here as a bare Base64 RSA-SHA256 signature over its own text, placed
        // in a Signature element that carries only NoCertificado. The SAT's acuse carries an
        // XML-DSig signature instead, so a client checking this one must recompute the signature
        // over the text as it stood before that element was inserted.
        string sello = Convert.ToBase64String(Program.llave.SignData(Encoding.UTF8.GetBytes(acuse.ToString()), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1));
        resultado.Add(new XElement("acuse", acuse.ToString().Replace("</Acuse>", $"<Signature NoCertificado=\"{Program.noCertificado}\">{sello}</Signature></Acuse>")),
            new XElement("codEstatus", "200"), folios, new XElement("mensaje", "Solicitud procesada."));
        return resultado;
    }

    static XElement Error(XElement resultado, string codigo, string mensaje)
    {
        resultado.Add(new XElement("codEstatus", codigo), new XElement("mensaje", mensaje));
        return resultado;
    }
}
