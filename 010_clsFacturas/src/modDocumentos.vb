Imports System.Data.SqlClient

''' <summary>
''' Saving of the sales documents whose forms hold no save of their own (orders and quotes): the folio of
''' the document type and the header and lines through clsDocto, inside the caller's transaction.
''' </summary>
Module modDocumentos

    ''' <summary>
    ''' The first folio of document type Documento not yet used in Tabla_CAB, from Folio on; DEF_DOCTOS.FOLIO
    ''' moves past it, as clsConexiones.IncrementaFolioAtomico does for delivery notes.
    ''' </summary>
    Public Function FolioDocumento(ByVal Tabla As String, ByVal Documento As String, ByVal Folio As Long, ByVal Cn As SqlConnection, ByVal t As SqlTransaction) As Long
        Do
            Dim Busca As New SqlCommand("SELECT FOLIO FROM " & Tabla & "_CAB WHERE DOCUMENTO=@Documento AND FOLIO=@Folio", Cn, t)
            Busca.Parameters.AddWithValue("@Documento", Documento)
            Busca.Parameters.AddWithValue("@Folio", Folio)
            If Busca.ExecuteScalar() Is Nothing Then Exit Do
            Folio += 1
        Loop
        Dim Siguiente As New SqlCommand("UPDATE DEF_DOCTOS SET FOLIO=@Folio WHERE CLAVE=@Documento", Cn, t)
        Siguiente.Parameters.AddWithValue("@Folio", Folio + 1)
        Siguiente.Parameters.AddWithValue("@Documento", Documento)
        Siguiente.ExecuteNonQuery()
        Return Folio
    End Function

    ''' <summary>
    ''' Header and lines of an order or quote from its form's grid and totals, saved with clsDocto; returns the
    ''' header ID. Lines without quantity or description are left out.
    ''' </summary>
    Public Function GrabaDocumentoVentas(ByVal Tabla As String, ByVal Cabeza As DataTable, ByVal Partidas As DataTable, ByVal Grid As DataGridView, _
                                         ByVal Documento As String, ByVal Serie As String, ByVal Folio As Long, ByVal Fecha As Date, ByVal Cliente As String, _
                                         ByVal Usuario As String, ByVal SubTotal As Double, ByVal Descuento As Double, ByVal IVA As Double, ByVal IEPS As Double, _
                                         ByVal Total As Double, ByVal ListaPrecios As Integer, ByVal Observaciones As String, _
                                         ByVal Cn As SqlConnection, ByVal t As SqlTransaction, Optional ByVal Nombre As String = "") As Long
        Dim Cab As DataRow = Cabeza.NewRow
        Cab("DOCUMENTO") = Documento
        Cab("SERIE") = Serie
        Cab("FOLIO") = Folio
        Cab("TIPO") = ""
        Cab("CLIENTE") = Cliente
        ' The customer's name, which a delivery note linked to a quote takes as its own.
        If Cabeza.Columns.Contains("TXTLIBRE1") Then Cab("TXTLIBRE1") = Nombre
        Cab("REFERENCIA") = Serie & "-" & Folio
        Cab("FECHA") = Fecha
        If Cabeza.Columns.Contains("FECHAV") Then Cab("FECHAV") = Fecha
        If Cabeza.Columns.Contains("FORMA_PAGO") Then Cab("FORMA_PAGO") = ""
        Cab("USUARIO") = Usuario
        Cab("STATUS") = "A"
        Cab("SUBTOTAL_ANTES_DESC") = SubTotal
        Cab("DESCUENTO_PORC") = 0
        Cab("DESCUENTO_MONTO") = Descuento
        Cab("SUBTOTAL_DESP_DESC") = SubTotal - Descuento
        Cab("IVA") = IVA
        Cab("IEPS") = IEPS
        Cab("TOTAL") = Total
        Cab("LISTA_PRECIOS") = ListaPrecios
        Cab("OBSERVACIONES") = Observaciones
        Cabeza.Rows.Add(Cab)

        For i As Integer = 0 To Grid.Rows.Count - 1
            If Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value) = 0 OrElse CStr(Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value) = "" Then Continue For
            Dim Par As DataRow = Partidas.NewRow
            Par("IDDOCTO") = 0
            Par("NUM_PARTIDA") = i + 1
            Par("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
            Par("UMEDIDA") = CStr(Grid.Item(Grid.Columns("UMED").Index, i).Value)
            Par("CANTIDAD") = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
            Par("IVA_PORC") = Val(Grid.Item(Grid.Columns("%IVA").Index, i).Value)
            Par("IEPS_PORC") = Val(Grid.Item(Grid.Columns("%IEPS").Index, i).Value)
            Par("PRECIO_LISTA") = Val(Grid.Item(Grid.Columns("PRECIO").Index, i).Value)
            Par("PRECIO_SIVA") = PrecioMENOSIVA(Par("PRECIO_LISTA"), Par("IEPS_PORC"), Par("IVA_PORC"))
            Par("COSTO") = 0
            Par("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns("%DESCTO").Index, i).Value)
            Par("DESCUENTO") = Val(Grid.Item(Grid.Columns("DESCUENTO").Index, i).Value)
            Par("DESCUENTO_TOTAL") = Par("DESCUENTO")
            Par("PRECIO_CON_DESC") = Val(Grid.Item(Grid.Columns("PREC_DESC").Index, i).Value)
            Par("SUBTOTAL_ANTES_DESC") = Val(Grid.Item(Grid.Columns("SUBTOTAL").Index, i).Value)
            Par("SUBTOTAL_DESP_DESC") = Val(Grid.Item(Grid.Columns("SUB_DESC").Index, i).Value)
            Par("IVA") = Val(Grid.Item(Grid.Columns("IVA").Index, i).Value)
            Par("IEPS") = Val(Grid.Item(Grid.Columns("IEPS").Index, i).Value)
            Par("TOTAL") = Val(Grid.Item(Grid.Columns("TOTAL").Index, i).Value)
            Par("OBSERVACIONES") = ""
            If Partidas.Columns.Contains("REFERENCIA") Then Par("REFERENCIA") = 0
            Par("TIPO_PROCTO") = "I"
            Partidas.Rows.Add(Par)
        Next

        Dim Doc As New clsDocto.clsDocto
        Return Doc.GrabaDoctoAtomico(Cabeza, Partidas, Tabla, Cn, t)
    End Function

    ''' <summary>
    ''' Prints a saved document as the quotes do (frmCotizaciones.btnImprimir): the format chosen in frmRuta, the
    ''' header with its customer (CABEZA) and the lines with their products (PARTIDAS) written to XML beside the
    ''' program and handed to the print library (040).
    ''' </summary>
    Public Sub ImprimeDocumento(ByVal TDocto As frmRuta.tipoDocumento, ByVal Tabla As String, ByVal Serie As String, ByVal Folio As String, ByVal Titulo As String)
        Dim frm As New frmRuta
        frm.TDocto = TDocto
        frm.ShowDialog()
        If frm.Ok = False Then Exit Sub

        Dim op As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If op.Conexion(cn) = False Then Exit Sub
        Dim Datos As New SqlDataAdapter("SELECT " & Tabla & "_CAB.*, CLIENTES.* FROM " & Tabla & "_CAB INNER JOIN CLIENTES ON " & Tabla & "_CAB.CLIENTE = CLIENTES.CLAVE WHERE " & Tabla & "_CAB.SERIE=@Serie AND " & Tabla & "_CAB.FOLIO=@Folio;" & _
            "SELECT " & Tabla & "_PART.*, INVENTARIO.* FROM " & Tabla & "_PART INNER JOIN INVENTARIO ON " & Tabla & "_PART.CODIGO = INVENTARIO.CODIGO WHERE " & Tabla & "_PART.IDDOCTO = (SELECT ID FROM " & Tabla & "_CAB WHERE SERIE=@Serie AND FOLIO=@Folio)", cn)
        Datos.SelectCommand.Parameters.AddWithValue("@Serie", Serie)
        Datos.SelectCommand.Parameters.AddWithValue("@Folio", Val(Folio))
        Dim dsReporte As New DataSet
        Datos.Fill(dsReporte)
        cn.Close()
        dsReporte.Tables(0).TableName = "CABEZA"
        dsReporte.Tables(1).TableName = "PARTIDAS"

        IO.Directory.CreateDirectory(AppPath() & "\XML")
        Dim Archivo As String = AppPath() & "\XML\" & Tabla & ".xml"
        dsReporte.WriteXml(Archivo, XmlWriteMode.WriteSchema)

        Dim Reporte As New ReportesImpresiones.clsReportesImpresiones
        Reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Formato
        Reporte.Titulo = Titulo
        Reporte.Periodo = ""
        Reporte.SeleccionFormato(frm.Formato, Archivo)
    End Sub

End Module
