// Stand-in for the order app's web service wsPedidosOff (SOAP 1.1, namespace http://tempuri.org/, pedidos.example)
// that 012_clsPOS's proxy ws.wsPedidosOff reaches for the orders taken in the order app (012 frmBajaPedido and POS
// 2024, and 010's sales forms through it). The service keeps the orders of each company in two tables named with
// the company's prefix (Conf.ini [DATOS] EMPRESA): <EMPRESA>_PEDIDOS and <EMPRESA>_DETALLE_PEDIDOS. Here they live in
// the SQLite file <folder>/pedidos.db; a table is created the first time a statement names it.
//   LeerSQL(strSQL)     runs the query and answers its rows as a JSON DataSet ({"Table":[{...}]}, as Newtonsoft reads it)
//   EjecutaSQL(strSQL)  runs the statement (the order taken to a sale is marked STATUS='E'; the order app, or a test,
//                       puts orders in with INSERT) and answers how many rows it changed
// Other operations answer a SOAP fault. A GET gets a plain service page.
// Usage: PedidosOff <folder> [port]   (default port 8735)
using System.Globalization;
using System.Net;
using System.Text;
using System.Text.Json;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using Microsoft.Data.Sqlite;

namespace PedidosOff;

public static class Program
{
    static readonly XNamespace Tns = "http://tempuri.org/";
    static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
    static SqliteConnection db;

    public static void Main(string[] args)
    {
        Directory.CreateDirectory(args[0]);
        string archivo = Path.Combine(args[0], "pedidos.db");
        db = new SqliteConnection("Data Source=" + archivo);
        db.Open();
        int puerto = args.Length > 1 ? int.Parse(args[1]) : 8735;
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{puerto}/");
        listener.Start();
        Console.WriteLine($"Pedidos en http://127.0.0.1:{puerto}/wsPedidosoff.asmx, datos en {archivo}");
        while (true)
        {
            var c = listener.GetContext();
            string respuesta; int estado = 200;
            if (c.Request.HttpMethod == "GET")
            {
                c.Response.ContentType = "text/html; charset=utf-8";
                c.Response.OutputStream.Write(Encoding.UTF8.GetBytes("<html><body>wsPedidosOff</body></html>"));
                c.Response.Close();
                continue;
            }
            try
            {
                var sobre = XDocument.Load(c.Request.InputStream);
                var op = sobre.Root.Element(Soap + "Body").Elements().First();
                respuesta = Sobre(new XElement(Tns + (op.Name.LocalName + "Response"), new XElement(Tns + (op.Name.LocalName + "Result"), Atender(op))));
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine(ex.Message);
                estado = 500;
                respuesta = Sobre(new XElement(Soap + "Fault", new XElement("faultcode", "soap:Server"), new XElement("faultstring", ex.Message)));
            }
            var bytes = Encoding.UTF8.GetBytes(respuesta);
            c.Response.StatusCode = estado;
            c.Response.ContentType = "text/xml; charset=utf-8";
            c.Response.OutputStream.Write(bytes);
            c.Response.Close();
        }
    }

    static string Sobre(XElement cuerpo) =>
        new XDocument(new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap.NamespaceName), new XElement(Soap + "Body", cuerpo))).ToString(SaveOptions.DisableFormatting);

    static string Atender(XElement op)
    {
        string sql = (string)op.Elements().FirstOrDefault(e => e.Name.LocalName == "strSQL");
        if (sql == null || (op.Name.LocalName != "LeerSQL" && op.Name.LocalName != "EjecutaSQL"))
            throw new NotSupportedException("Operación no atendida por el sustituto: " + op.Name.LocalName);
        CrearTablas(sql);
        using var cmd = new SqliteCommand(sql, db);
        if (op.Name.LocalName == "EjecutaSQL") return cmd.ExecuteNonQuery().ToString(CultureInfo.InvariantCulture);
        using var r = cmd.ExecuteReader();
        using var salida = new MemoryStream();
        using (var w = new Utf8JsonWriter(salida))
        {
            w.WriteStartObject();
            w.WriteStartArray("Table");
            while (r.Read())
            {
                w.WriteStartObject();
                for (int i = 0; i < r.FieldCount; i++)
                {
                    w.WritePropertyName(r.GetName(i));
                    object v = r.GetValue(i);
                    // a real keeps its decimal point, so the reader types the column as a number with decimals
                    if (v is double d) w.WriteRawValue(d.ToString("0.0##############", CultureInfo.InvariantCulture));
                    else if (v is long l) w.WriteNumberValue(l);
                    else if (v is DBNull) w.WriteNullValue();
                    else w.WriteStringValue(v.ToString());
                }
                w.WriteEndObject();
            }
            w.WriteEndArray();
            w.WriteEndObject();
        }
        return Encoding.UTF8.GetString(salida.ToArray());
    }

    // The order app's two tables for each company prefix the statement names.
    static void CrearTablas(string sql)
    {
        foreach (Match m in Regex.Matches(sql, @"\b(\w+?)_(DETALLE_)?PEDIDOS\b", RegexOptions.IgnoreCase))
        {
            string emp = m.Groups[1].Value;
            using var cmd = new SqliteCommand(
                $"CREATE TABLE IF NOT EXISTS {emp}_PEDIDOS (ID INTEGER PRIMARY KEY AUTOINCREMENT, FECHA TEXT, FOLIO INTEGER, CLIENTE TEXT, USUARIO TEXT, TOTAL REAL, OBSERVACIONES TEXT, REFERENCIA TEXT, STATUS TEXT DEFAULT 'A');" +
                $"CREATE TABLE IF NOT EXISTS {emp}_DETALLE_PEDIDOS (ID INTEGER PRIMARY KEY AUTOINCREMENT, IDPEDIDO INTEGER, CODIGO TEXT, CANTIDAD REAL, PRECIO REAL);", db);
            cmd.ExecuteNonQuery();
        }
    }
}
