// Stand-in for the cloud sync web services (SOAP 1.1, namespace http://tempuri.org/) that 031_clsSyncRenreRo
// calls: wsAutenticar, wsClientes, wsCxC, wsCxP, wsProveedores, wsInventario (any *.asmx path on 127.0.0.1).
// It keeps every table it is sent (JSON or DataSet) in <folder>/nube.xml, one table per name, rows keyed by
// CLAVE, CODIGO or ID (or by their first column), and answers from it:
//   Recibe*/Registra*(.., ds|json)        stores the rows; answers a table RESPUESTA (key, MENSAJE 1 new / 2 updated)
//   Descarga*(branch, ..)                 the rows of the table that branch has not yet confirmed (SINCRONIZADO=0),
//                                         at most Cuantos when given
//   Elimina*Actualizad*(branch)           confirms them for that branch; answers how many
//   Existe*(Clave), DameLastCliente       looks the key up / the highest CLAVE of CLIENTES
//   RegistraMovs*(.., ds, ..)             stores receivable / payable movements by ID; answers ID, MENSAJE
//                                         (CxC: "[01] ..." new, "[03] ..." already there; CxP: the plain texts)
//   DameSaldo(Cliente|Proveedor)          CARGO - ABONO of the stored CXC / CXP rows of that CLIENTE / PROVEEDOR
//   SaldaDetalles*(ds)                    settles the movements of those IDs (pending for no branch); answers how many
//   Autenticar(Sucursal, Empresa)         1 when the branch is registered under that company (the first sign-in
//                                         registers it, in table SUCURSALES), 0 for another company or an empty name
//   Descarga* of a table never sent        no rows, with the columns of the movements (a table keeps its columns)
// Operations it does not keep (EjecutaSQL, LLeerSQL, ...) answer a SOAP fault. A GET gets a plain service page.
// Usage: SyncNube <folder> [port]   (default port 8734)
using System.Data;
using System.Net;
using System.Text;
using System.Text.Json;
using System.Xml;
using System.Xml.Linq;

namespace SyncNube;

public static class Program
{
    static readonly XNamespace Tns = "http://tempuri.org/";
    static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
    static DataSet nube = new("NUBE");
    static string archivo;

    public static void Main(string[] args)
    {
        Directory.CreateDirectory(args[0]);
        archivo = Path.Combine(args[0], "nube.xml");
        if (File.Exists(archivo)) nube.ReadXml(archivo, XmlReadMode.ReadSchema);
        int puerto = args.Length > 1 ? int.Parse(args[1]) : 8734;
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{puerto}/");
        listener.Start();
        Console.WriteLine($"Sincronización en http://127.0.0.1:{puerto}/ws*.asmx, datos en {archivo}");
        while (true)
        {
            var c = listener.GetContext();
            string respuesta; int estado = 200;
            if (c.Request.HttpMethod == "GET")
            {   // like an ASMX, a GET gets the service page (the program's connection check asks for it)
                c.Response.ContentType = "text/html; charset=utf-8";
                c.Response.OutputStream.Write(Encoding.UTF8.GetBytes("<html><body>SyncNube</body></html>"));
                c.Response.Close();
                continue;
            }
            try
            {
                var sobre = XDocument.Load(c.Request.InputStream);
                var op = sobre.Root.Element(Soap + "Body").Elements().First();
                lock (nube) respuesta = Sobre(new XElement(Tns + (op.Name.LocalName + "Response"), new XElement(Tns + (op.Name.LocalName + "Result"), Atender(op))));
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine(ex);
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

    static object Atender(XElement op)
    {
        string nombre = op.Name.LocalName;
        string Arg(string n) => (string)op.Elements().FirstOrDefault(e => e.Name.LocalName == n);
        var dsArg = op.Elements().FirstOrDefault(e => e.Name.LocalName == "ds");
        var jsonArg = op.Elements().FirstOrDefault(e => e.Name.LocalName.Equals("json", StringComparison.OrdinalIgnoreCase));
        string sucursal = Arg("Sucursal") ?? "";

        if (nombre.StartsWith("SaldaDetalles"))
        {
            var t = nube.Tables[TablaDe(nombre)];
            int n = 0;
            foreach (DataTable tabla in LeerDataSet(dsArg).Tables)
                foreach (DataRow r in tabla.Rows)
                    foreach (var fila in t?.Rows.Cast<DataRow>().Where(x => x["ID"].ToString() == r["ID"].ToString()) ?? [])
                    { fila["_CONFIRMADO"] = "*;"; n++; }
            nube.WriteXml(archivo, XmlWriteMode.WriteSchema);
            return n;
        }
        if (nombre.StartsWith("Recibe") || nombre.StartsWith("Registra") || nombre.StartsWith("ActualizaExistencias"))
        {
            var entrada = dsArg != null ? LeerDataSet(dsArg) : LeerJson(jsonArg.Value);
            bool movs = nombre.StartsWith("RegistraMovs");
            var resp = Guardar(entrada, sucursal, movs ? TablaDe(nombre) : null);
            if (nombre == "ActualizaExistencias") return "true";
            return dsArg != null ? EscribirDataSet(resp) : EscribirJson(resp);
        }
        // the branch asking is the first argument (DescargaInventario is called with the branch in Empresa)
        string rama = (string)op.Elements().FirstOrDefault() ?? "";
        if (nombre.StartsWith("Descarga"))
        {
            var t = Pendientes(TablaDe(nombre), rama);
            int cuantos = int.TryParse(Arg("Cuantos"), out var c) ? c : 0;
            while (cuantos > 0 && t.Rows.Count > cuantos) t.Rows.RemoveAt(t.Rows.Count - 1);
            return nombre.StartsWith("DescargaMovs") ? EscribirDataSet(t) : EscribirJson(t);
        }
        if (nombre.StartsWith("Elimina"))
        {
            var t = nube.Tables[TablaDe(nombre)];
            int n = 0;
            if (t != null)
                foreach (DataRow r in t.Rows)
                    if (!Confirmada(r, rama)) { r["_CONFIRMADO"] = r["_CONFIRMADO"] + rama + ";"; n++; }
            nube.WriteXml(archivo, XmlWriteMode.WriteSchema);
            return n;
        }
        if (nombre.StartsWith("Existe"))
            return Buscar(nombre == "ExisteCliente" ? "CLIENTES" : "PROVEEDORES", Arg("Clave")) != null ? "true" : "false";
        if (nombre == "DameLastCliente")
            return nube.Tables["CLIENTES"]?.Rows.Cast<DataRow>().Select(r => r["CLAVE"].ToString()).Max() ?? "";
        if (nombre == "DameSaldo")
        {
            string clave = Arg("Cliente") ?? Arg("Proveedor");
            var t = nube.Tables[Arg("Cliente") != null ? "CXC" : "CXP"];
            string col = Arg("Cliente") != null ? "CLIENTE" : "PROVEEDOR";
            if (t == null || !t.Columns.Contains(col)) return 0;
            return t.Rows.Cast<DataRow>().Where(r => r[col].ToString() == clave).Sum(r => Numero(r, "CARGO") - Numero(r, "ABONO"));
        }
        if (nombre == "Autenticar")
        {   // the branch signs in under its company: the first sign-in registers it (table SUCURSALES), a branch
            // registered under another company, or one without a name or company, is refused
            string empresa = Arg("Empresa") ?? "";
            if (sucursal.Trim() == "" || empresa.Trim() == "") return 0;
            var sucursales = nube.Tables["SUCURSALES"] ?? nube.Tables.Add("SUCURSALES");
            if (sucursales.Columns.Count == 0) { sucursales.Columns.Add("SUCURSAL"); sucursales.Columns.Add("EMPRESA"); }
            var fila = sucursales.Rows.Cast<DataRow>().FirstOrDefault(r => r["SUCURSAL"].ToString() == sucursal);
            if (fila != null) return fila["EMPRESA"].ToString() == empresa ? 1 : 0;
            sucursales.Rows.Add(sucursal, empresa);
            nube.WriteXml(archivo, XmlWriteMode.WriteSchema);
            return 1;
        }
        throw new NotSupportedException("Operación no atendida por el sustituto: " + nombre);
    }

    static string TablaDe(string op) => op switch
    {
        _ when op.Contains("Clientes") => "CLIENTES",
        _ when op.Contains("Proveedores") => "PROVEEDORES",
        _ when op.Contains("Inventario") => "INVENTARIO",
        _ when op.Contains("CxC") => "CXC",
        _ when op.Contains("CxP") => "CXP",
        _ => throw new NotSupportedException(op)
    };

    static bool Confirmada(DataRow r, string sucursal) => r["_CONFIRMADO"].ToString().Split(';').Any(x => x == sucursal || x == "*");

    static DataRow Buscar(string tabla, string clave)
    {
        var t = nube.Tables[tabla];
        if (t == null) return null;
        string col = new[] { "CLAVE", "CODIGO", "ID" }.FirstOrDefault(t.Columns.Contains) ?? t.Columns[0].ColumnName;
        return t.Rows.Cast<DataRow>().FirstOrDefault(r => r[col].ToString() == clave);
    }

    static double Numero(DataRow r, string col) =>
        r.Table.Columns.Contains(col) && double.TryParse(r[col].ToString(), System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, out var v) ? v : 0;

    // Stores each table's rows (upsert by key); the answer says per key 1 = new, 2 = updated. Receivable and
    // payable movements (tabla CXC / CXP) are keyed by ID and answered with the service's messages.
    static DataTable Guardar(DataSet entrada, string sucursal, string tabla = null)
    {
        var resp = new DataTable("RESPUESTA");
        foreach (DataTable t in entrada.Tables)
        {
            string nombre = tabla ?? t.TableName.ToUpperInvariant();
            // MENSAJE is the sending screen's result column, not a field of a movement: a download adds its own
            if (tabla != null && t.Columns.Contains("MENSAJE")) t.Columns.Remove("MENSAJE");
            var destino = nube.Tables[nombre] ?? nube.Tables.Add(nombre);
            foreach (DataColumn c in t.Columns)
                if (!destino.Columns.Contains(c.ColumnName)) destino.Columns.Add(c.ColumnName, c.DataType);
            foreach (var extra in new[] { "_ORIGEN", "_CONFIRMADO" })
                if (!destino.Columns.Contains(extra)) destino.Columns.Add(extra);
            string llave = (tabla == null ? new[] { "CLAVE", "CODIGO", "ID" } : new[] { "ID" }).FirstOrDefault(t.Columns.Contains) ?? t.Columns[0].ColumnName;
            if (resp.Columns.Count == 0) { resp.Columns.Add(llave); resp.Columns.Add("MENSAJE"); }
            foreach (DataRow r in t.Rows)
            {
                string clave = r[llave].ToString();
                var fila = destino.Rows.Cast<DataRow>().FirstOrDefault(x => x[llave].ToString() == clave);
                bool nueva = fila == null;
                if (nueva) fila = destino.NewRow();
                foreach (DataColumn c in t.Columns) fila[c.ColumnName] = r[c];
                fila["_ORIGEN"] = sucursal;
                fila["_CONFIRMADO"] = sucursal + ";";
                if (nueva) destino.Rows.Add(fila);
                resp.Rows.Add(clave, tabla == null ? (nueva ? "1" : "2") : tabla == "CXC" ? (nueva ? "[01] Movimiento creado con éxito" : "[03] Movimiento ya registrado") : nueva ? "Movimiento creado con éxito" : "Movimiento editado con éxito.");
            }
        }
        nube.WriteXml(archivo, XmlWriteMode.WriteSchema);
        return resp;
    }

    // The rows of a table the branch has not confirmed, with SINCRONIZADO = 0.
    static DataTable Pendientes(string tabla, string sucursal)
    {
        var t = nube.Tables[tabla];
        var res = new DataTable(tabla);
        if (t == null)
        {   // like a service's table, one nothing was sent to yet still has the columns of the movements it takes
            foreach (var c in Columnas.GetValueOrDefault(tabla, []))
                res.Columns.Add(c, c.StartsWith("FECHA") ? typeof(DateTime) : typeof(string));
            return res;
        }
        foreach (DataColumn c in t.Columns)
            if (!c.ColumnName.StartsWith("_")) res.Columns.Add(c.ColumnName, c.DataType);
        if (!res.Columns.Contains("SINCRONIZADO")) res.Columns.Add("SINCRONIZADO");
        foreach (DataRow r in t.Rows)
        {
            if (Confirmada(r, sucursal)) continue;
            var fila = res.NewRow();
            foreach (DataColumn c in res.Columns) fila[c.ColumnName] = t.Columns.Contains(c.ColumnName) ? r[c.ColumnName] : "0";
            fila["SINCRONIZADO"] = Convert.ChangeType(0, res.Columns["SINCRONIZADO"].DataType);
            res.Rows.Add(fila);
        }
        return res;
    }

    // The columns of the receivable / payable movements the branches send (031 EnviaCargoCxC / EnviaCargoCxP).
    static readonly Dictionary<string, string[]> Columnas = new()
    {
        ["CXC"] = ["ID", "CLIENTE", "NOMBRE", "SUCURSAL", "EMPRESA", "FECHA", "FECHA_VENC", "CONCEPTO", "REFERENCIA", "DOCUMENTO",
            "FOLIO_CONCEPTO", "CARGO", "ABONO", "MOVIMIENTO", "USUARIO", "VENDEDOR", "OBSERVACIONES", "TCARGO", "TABONO", "STATUS",
            "REQUIERE_PREVIO", "IVA", "SINCRONIZADO"],
        ["CXP"] = ["ID", "PROVEEDOR", "NOMBRE", "SUCURSAL", "EMPRESA", "FECHA", "FECHA_VENC", "CONCEPTO", "REFERENCIA", "DOCUMENTO",
            "FOLIO_CONCEPTO", "CARGO", "ABONO", "MOVIMIENTO", "USUARIO", "OBSERVACIONES", "TCARGO", "TABONO", "STATUS",
            "REQUIERE_PREVIO", "SINCRONIZADO"],
    };

    static DataSet LeerJson(string json)
    {
        var ds = new DataSet();
        using var doc = JsonDocument.Parse(json);
        foreach (var tabla in doc.RootElement.EnumerateObject())
        {
            var t = ds.Tables.Add(tabla.Name);
            foreach (var fila in tabla.Value.EnumerateArray())
            {
                foreach (var p in fila.EnumerateObject())
                    if (!t.Columns.Contains(p.Name)) t.Columns.Add(p.Name);
                var r = t.NewRow();
                foreach (var p in fila.EnumerateObject())
                    r[p.Name] = p.Value.ValueKind switch { JsonValueKind.Null => DBNull.Value, JsonValueKind.String => p.Value.GetString(), _ => p.Value.GetRawText() };
                t.Rows.Add(r);
            }
        }
        return ds;
    }

    static string EscribirJson(DataTable t)
    {
        using var ms = new MemoryStream();
        using (var w = new Utf8JsonWriter(ms))
        {
            w.WriteStartObject();
            w.WriteStartArray(t.TableName);
            foreach (DataRow r in t.Rows)
            {
                w.WriteStartObject();
                foreach (DataColumn c in t.Columns)
                    if (r.IsNull(c)) w.WriteNull(c.ColumnName); else w.WriteString(c.ColumnName, r[c].ToString());
                w.WriteEndObject();
            }
            w.WriteEndArray();
            w.WriteEndObject();
        }
        return Encoding.UTF8.GetString(ms.ToArray());
    }

    // A DataSet argument travels as its xs:schema followed by its diffgram.
    static DataSet LeerDataSet(XElement e)
    {
        var ds = new DataSet();
        var esquema = e.Elements().FirstOrDefault(x => x.Name.LocalName == "schema");
        var datos = e.Elements().FirstOrDefault(x => x.Name.LocalName == "diffgram");
        if (esquema != null) ds.ReadXmlSchema(esquema.CreateReader());
        if (datos != null) ds.ReadXml(datos.CreateReader(), XmlReadMode.DiffGram);
        return ds;
    }

    static object[] EscribirDataSet(DataTable t)
    {
        var ds = new DataSet("NewDataSet");
        ds.Tables.Add(t.Copy());
        var esquema = new StringWriter(); ds.WriteXmlSchema(esquema);
        var datos = new StringWriter(); ds.WriteXml(datos, XmlWriteMode.DiffGram);
        return new object[] { XDocument.Parse(esquema.ToString()).Root, XDocument.Parse(datos.ToString()).Root };
    }
}
