' Turns EDI order files into invoices, one invoice per file. btnCargar lists the *.edi files under
' the configured folder. btnAceptar passes each file to LeerEDI, which loads the text into Texto,
' pulls fields out by searching for segment tags, shows them, adds a grid row and calls
' CreaFactura with that row. CreaFactura reads the row back and, in one SQL transaction, takes the
' next folio, can check and post an inventory exit, saves the header and detail, and records a CxC
' charge. frmVisor_Load must run first, because it sets the series and starting folio that every
' invoice uses.
Imports Excel = Microsoft.Office.Interop.Excel

Public Class frmVisor
    ''' <summary>
    ''' Whole text of the EDI file being processed. LeerEDI sets it before any Dame* call, and
    ''' DameDireccion, DameProveedor and DameValor all search it, so it holds only the most recently
    ''' read file.
    ''' </summary>
    Private Texto As String
    ''' <summary>
    ''' Ship-to party parsed by DameDireccion from the first NAD+ST+ segment.
    ''' </summary>
    Private Structure SDireccion
        Dim Clave As String
        Dim Nombre As String
        Dim Direccion As String
        Dim Localidad As String
        Dim Estado As String
        Dim CP As String
    End Structure
    ''' <summary>
    ''' Supplier parsed by DameProveedor from the first NAD+SU+ segment.
    ''' </summary>
    Private Structure sProveedor
        Dim Clave As String
        Dim Nombre As String
    End Structure
    ''' <summary>
    ''' Each file is invoiced in its own transaction. A file rolled back for lack of stock is
    ''' skipped with a message, and the success message still shows at the end.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Pbar.Value = 0
        ' Nothing to do with an empty list, since ProgressBar does not accept a Maximum of -1.
        If ListBox1.Items.Count = 0 Then Exit Sub
        ' Maximum is Count - 1 because Value is set to the zero-based index. With 3 files, Maximum
        ' is 2 and the values go 0, 1, 2, so the bar is full on the last file.
        Pbar.Maximum = ListBox1.Items.Count - 1
        For i = 0 To ListBox1.Items.Count - 1
            Dim ArchivoEDI As String = CStr(ListBox1.Items(i))
            ' Parses and invoices one file. An exception rethrown by CreaFactura leaves this
            ' handler, which ends the loop; files already committed stay committed.
            LeerEDI(ArchivoEDI)
            Pbar.Value = i
            Pbar.Refresh()
        Next
        Mensaje.Mensaje("Documentos creados con éxito", "", True, False, True)
        ' In the shown code, only frmVisor_Load turns the button back on, so the same list is not
        ' invoiced twice from this form.
        btnAceptar.Enabled = False
    End Sub

    Private Sub frmVisor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Grid.Columns.Add("PEDIDO", "PEDIDO")
        Grid.Columns.Add("NOCONTROL", "NOCONTROL")
        Grid.Columns.Add("FECHAPEDIDO", "FECHAPEDIDO")
        Grid.Columns.Add("FECHAEMBARQUE", "FECHAEMBARQUE")
        Grid.Columns.Add("FECHACANCELACION", "FECHACANCELACION")
        Grid.Columns.Add("FACTURARA", "FACTURARA")
        Grid.Columns.Add("EMBARCARA", "EMBARCARA")
        Grid.Columns.Add("CLAVE", "CLAVE")
        Grid.Columns.Add("DIRECCION", "DIRECCION")
        Grid.Columns.Add("LOCALIDAD", "LOCALIDAD")
        Grid.Columns.Add("ESTADO", "ESTADO")
        Grid.Columns.Add("CP", "CP")
        ' Keep this order. The name CLAVE is added twice, so name lookup cannot tell the two
        ' apart. LeerEDI therefore reaches the supplier key as the column right after PROVEEDOR.
        Grid.Columns.Add("PROVEEDOR", "PROVEEDOR")
        Grid.Columns.Add("CLAVE", "CLAVE")
        Grid.Columns.Add("CODIGO", "CODIGO")
        Grid.Columns.Add("CODIGOCLIENTE", "CODIGOCLIENTE")
        Grid.Columns.Add("DESCRIPCION", "DESCRIPCION")
        Grid.Columns.Add("CANTIDAD", "CANTIDAD")
        Grid.Columns.Add("PRECIO", "PRECIO")
        Grid.Columns.Add("IMPORTE", "IMPORTE")
        txtFecha.Fecha = DameFecha()
        ' The EDI folder comes from Conf.ini, section DATOS, key RUTAEDI, and is empty when the
        ' key is missing.
        txtRutaXML.Texto = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "RUTAEDI", "")
        txtUsuario.Texto = GlobalUsuario
        Dim cnx As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        ' If there is no connection, the form returns before reading the series or folio.
        If cnx.Conexion(cnn) = False Then
            Exit Sub
        End If
        Dim Tabla As DataTable
        Dim Q As String
        ' Reads the document definition with CLAVE 'FP'. Only the first row's SERIE is used here.
        Q = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP, " & _
            " CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CANCELABLE  FROM DEF_DOCTOS WHERE CLAVE='FP'"
        Tabla = cnx.LeerSQL(Q, cnn)
        If Tabla.Rows.Count = 0 Then
            cnn.Close()
            Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        Else
            btnAceptar.Enabled = True
        End If
        ' The series is fixed for the whole session and goes into each invoice header and charge
        ' reference.
        txtSerie.Texto = Tabla(0).Item("SERIE")
        ' Apostrophes are doubled so the series fits inside the SQL literal. For example, A'B
        ' becomes 'A''B'.
        Tabla = cnx.LeerSQL("SELECT ACTUAL FROM SERIES WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "'", cnn)
        cnn.Close()
        If Tabla.Rows.Count = 0 Then
            cnn.Close()
            Mensaje.Mensaje("No se ha especificado la serie para el documento.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            ' ACTUAL is the series' current folio. CreaFactura passes it to the folio increment as
            ' the starting value.
            txtFolio.Texto = Tabla(0).Item(0)
        End If
        cnn.Close()
    End Sub

    Private Sub cmdXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXML.Click
        Dim Ruta As New FolderBrowserDialog
        Ruta.ShowDialog()
        ' SelectedPath stays empty when no folder was chosen, and the saved path is left as it
        ' was.
        If Ruta.SelectedPath <> "" Then
            Dim P As String = Ruta.SelectedPath
            txtRutaXML.Texto = P
            ' The path is saved so the next frmVisor_Load restores it.
            EscribirDatosIni(AppPath() + "\Conf.ini", "DATOS", "RUTAEDI", txtRutaXML.Texto)
        End If
    End Sub

    ''' <summary>
    ''' Takes the first NAD+SU+ segment up to its apostrophe terminator. The key is the text before
    ''' the first '+'. The name starts two characters after the key. For example, 1234++ACME gives
    ''' key 1234; Mid at 4+3=7 gives ACME. If no '+' is found, the length passed to Mid is -1 and
    ''' Mid throws.
    ''' </summary>
    Private Function DameProveedor() As sProveedor
        Dim Valor As String
        Dim sResul As sProveedor
        Dim sCampo As String = ""
        Dim Indice As Integer = 0
        Dim Fin As String
        Fin = "'"
        sCampo = "NAD+SU+"
        Indice = Len(sCampo)
        ' InStr returns 0 when the tag is absent, so the search then starts near the beginning of
        ' the text instead of failing.
        Valor = Mid(Texto, InStr(Texto, sCampo) + Indice)
        Valor = Mid(Valor, 1, InStr(Valor, Fin) - 1)
        sResul.Clave = Mid(Valor, 1, InStr(Valor, "+") - 1)
        Valor = Mid(Valor, Len(sResul.Clave) + 3)
        sResul.Nombre = Valor
        Return sResul
    End Function
    ''' <summary>
    ''' Parses the first NAD+ST+ segment by position and separators. For example, S001++SHOP+STREET
    ''' 1:TOWN++STATE+12345 gives: key S001 (first 4 characters), name SHOP (after skipping to
    ''' position 7), address STREET 1 (up to ':'), locality TOWN (up to '++'), state STATE (up to
    ''' '+'), and CP 12345 (the rest).
    ''' </summary>
    Private Function DameDireccion() As SDireccion
        Dim Valor As String
        Dim sResul As SDireccion
        Dim sCampo As String = ""
        Dim Indice As Integer = 0
        Dim Fin As String
        Fin = "'"

        sCampo = "NAD+ST+"
        Indice = Len(sCampo)
        Valor = Mid(Texto, InStr(Texto, sCampo) + Indice)
        Valor = Mid(Valor, 1, InStr(Valor, Fin) - 1)

        ' The key is always exactly 4 characters, and Mid(Valor, 7) skips the two separator
        ' characters after it.
        sResul.Clave = Mid(Valor, 1, 4)
        Valor = Mid(Valor, 7)
        sResul.Nombre = Mid(Valor, 1, InStr(Valor, "+") - 1)
        Valor = Mid(Valor, Len(sResul.Nombre) + 2)

        sResul.Direccion = Mid(Valor, 1, InStr(Valor, ":") - 1)
        Valor = Mid(Valor, Len(sResul.Direccion) + 2)
        sResul.Localidad = Mid(Valor, 1, InStr(Valor, "++") - 1)
        Valor = Mid(Valor, Len(sResul.Localidad) + 3)
        sResul.Estado = Mid(Valor, 1, InStr(Valor, "+") - 1)
        Valor = Mid(Valor, Len(sResul.Estado) + 2)
        sResul.CP = Valor

        Return sResul
    End Function
    ''' <summary>
    ''' Finds the first occurrence of the tag for Campo and returns the text after it, up to the
    ''' first Fin. For example, BGM+220+PO123+9' with Fin '+' gives PO123. Because only the first
    ''' occurrence is read, a file with several item lines gives only the first. An unknown Campo
    ''' leaves sCampo empty, InStr returns 1, and the result is the text from the start up to the
    ''' first Fin.
    ''' </summary>
    Private Function DameValor(ByVal Campo As String, ByVal Fin As String) As String

        Dim Valor As String
        Dim sCampo As String = ""
        Dim Indice As Integer = 0
        Select Case Campo
            Case "EMBARCAR"
                sCampo = "NAD+ST+T013++"
            Case "FACTURAR"
                sCampo = "NAD+BY+OC01++"
            Case "PEDIDO"
                sCampo = "BGM+220+"
            Case "CODIGO"
                sCampo = "LIN+1++"
            Case "DESCRIPCION"
                sCampo = "IMD+F++:::"
            Case "PRECIO"
                sCampo = "PRI+AAA:"
            Case "CANTIDAD"
                sCampo = "CNT+1:"
            Case "IMPORTE"
                sCampo = "MOA+66:"
            Case "CONTROL"
                sCampo = "UNT+25+"
            Case "FECHAPEDIDO"
                sCampo = "DTM+4:"
            Case "FECHAEMBARQUE"
                sCampo = "DTM+2:"
            Case "FECHACANCELACION"
                sCampo = "DTM+61:"
            Case "CODIGOCLIENTE"
                sCampo = "PIA+1+"
        End Select

        Indice = Len(sCampo)
        Valor = Mid(Texto, InStr(Texto, sCampo) + Indice)
        Valor = Mid(Valor, 1, InStr(Valor, Fin) - 1)
        Return Valor
    End Function
    ''' <summary>
    ''' Texto must be loaded before any Dame* call, since they all search it. Values go into the
    ''' text boxes and a new grid row, and that row index is what CreaFactura reads from.
    ''' </summary>
    Private Sub LeerEDI(ByVal FileName As String)
        Dim Lector As New IO.StreamReader(FileName)
        Texto = Lector.ReadToEnd()
        Lector.Close()
        Dim Direccion As SDireccion

        Direccion = DameDireccion()
        txtClaveSuc.Texto = Direccion.Clave
        txtEmbarcarA.Texto = Direccion.Nombre
        txtDireccion.Texto = Direccion.Direccion
        txtLocalidad.Texto = Direccion.Localidad
        txtEstado.Texto = Direccion.Estado
        txtCP.Texto = Direccion.CP

        Dim Proveedor As sProveedor
        Proveedor = DameProveedor()
        txtProveedor.Texto = Proveedor.Nombre
        txtClaveProveedor.Texto = Proveedor.Clave
        ' Each field uses its own terminator. An apostrophe ends a whole segment; '+' and ':' stop
        ' at the next element or component.
        txtFacturarA.Texto = DameValor("FACTURAR", "'")
        txtPedido.Texto = DameValor("PEDIDO", "+")
        txtCódigo.Texto = DameValor("CODIGO", ":")
        txtDescripcion.Texto = DameValor("DESCRIPCION", "'")
        txtPrecio.Texto = DameValor("PRECIO", "'")
        txtCantidad.Texto = DameValor("CANTIDAD", "'")
        txtImporte.Texto = DameValor("IMPORTE", "'")
        txtNoControl.Texto = DameValor("CONTROL", "'")
        txtFechaPedido.Texto = DameValor("FECHAPEDIDO", ":")
        txtFechaEmbarque.Texto = DameValor("FECHAEMBARQUE", ":")
        txtFechaCancelacion.Texto = DameValor("FECHACANCELACION", ":")
        txtCodigoCliente.Texto = DameValor("CODIGOCLIENTE", ":")

        Grid.Rows.Add()
        Dim Renglon As Integer
        ' The row just added is taken as the last row, and its index identifies this file's data
        ' for CreaFactura.
        Renglon = Grid.Rows.Count() - 1

        Grid(Grid.Columns("PEDIDO").Index, Renglon).Value = DameValor("PEDIDO", "+")
        Grid(Grid.Columns("NOCONTROL").Index, Renglon).Value = DameValor("CONTROL", "'")
        Grid(Grid.Columns("FECHAPEDIDO").Index, Renglon).Value = DameValor("FECHAPEDIDO", ":")
        Grid(Grid.Columns("FECHAEMBARQUE").Index, Renglon).Value = DameValor("FECHAEMBARQUE", ":")
        Grid(Grid.Columns("FECHACANCELACION").Index, Renglon).Value = DameValor("FECHACANCELACION", ":")
        Grid(Grid.Columns("FACTURARA").Index, Renglon).Value = DameValor("FACTURAR", "'")
        Grid(Grid.Columns("EMBARCARA").Index, Renglon).Value = Direccion.Nombre
        Grid(Grid.Columns("DIRECCION").Index, Renglon).Value = Direccion.Direccion
        Grid(Grid.Columns("LOCALIDAD").Index, Renglon).Value = Direccion.Localidad
        Grid(Grid.Columns("ESTADO").Index, Renglon).Value = Direccion.Estado
        Grid(Grid.Columns("CP").Index, Renglon).Value = Direccion.CP
        Grid(Grid.Columns("PROVEEDOR").Index, Renglon).Value = Proveedor.Nombre
        ' Index + 1 targets the second CLAVE column, which comes right after PROVEEDOR in
        ' frmVisor_Load.
        Grid(Grid.Columns("PROVEEDOR").Index + 1, Renglon).Value = Proveedor.Clave
        Grid(Grid.Columns("CODIGO").Index, Renglon).Value = DameValor("CODIGO", ":")
        Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = DameValor("DESCRIPCION", "'")
        ' This cell gets the ship-to key, not the PIA value shown in txtCodigoCliente. CreaFactura
        ' uses it as the client for inventory and the invoice CLIENTE.
        Grid(Grid.Columns("CODIGOCLIENTE").Index, Renglon).Value = txtClaveSuc.Texto
        Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value = DameValor("CANTIDAD", "'")
        Grid(Grid.Columns("PRECIO").Index, Renglon).Value = DameValor("PRECIO", "'")
        Grid(Grid.Columns("IMPORTE").Index, Renglon).Value = DameValor("IMPORTE", "'")
        CreaFactura(Renglon)
    End Sub
    ''' <summary>
    ''' Builds one invoice from grid row Renglon inside a single transaction. Every exit path
    ''' restores the cursor and closes the connection. A failed connection or short stock shows a
    ''' message and returns normally, so the caller moves on. Any other exception rolls back and is
    ''' rethrown.
    ''' </summary>
    Private Sub CreaFactura(ByVal Renglon As Integer)
        Cursor = Cursors.WaitCursor
        Dim Cantidad As Double
        Dim Descrip As String
        Dim Codigo As String
        Dim UltimoValor As String = ""
        Dim Importe As Double
        Dim CodigoCliente As String
        Dim FolioInt As Long
        FolioInt = Val(txtFolio.Texto)

        Dim cnx As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        If cnx.Conexion(cnn) = False Then
            Cursor = Cursors.Default
            Mensaje.Mensaje("No se pudo conectar a la base de datos.", "No se creó la factura.", True, False, True)
            Exit Sub
        End If
        Dim Trans As SqlClient.SqlTransaction
        ' Every write below, including the folio increment, joins this transaction, so Rollback
        ' undoes all of it.
        Trans = cnn.BeginTransaction("COMPRA")
        Try

        Dim CONCEPTO As String = "FACT"
        Dim Clave As String = ""

        Dim FORMA_PAGO As String = "CONTADO"
        Dim AFECTA_CXC As Boolean = False

        Dim NewFolio As Long
        ' Gets the next folio of the series inside the transaction, starting from the current text
        ' box value.
        NewFolio = cnx.IncrementaFolioAtomicoFacturas("FACTURAS", txtSerie.Texto, CInt(txtFolio.Texto), cnn, Trans)
        ' txtFolio now feeds the header FOLIO and REFERENCIA, the inventory posting and CreaCargo.
        ' It also becomes the starting value for the next file.
        txtFolio.Texto = NewFolio
        Dim Inv As New clsMinv.clsMinv
        Dim Precio As Double

        ' Values are read back from the grid. CDbl on non-numeric text throws, which leads to the
        ' rollback in Catch.
        Precio = CDbl(Grid("PRECIO", Renglon).Value)
        CodigoCliente = CStr(Grid("CODIGOCLIENTE", Renglon).Value)
        Codigo = CStr(Grid("CODIGO", Renglon).Value)
        Cantidad = CDbl(Grid("CANTIDAD", Renglon).Value)

        ' Both inventory steps, the stock check and the exit posted after saving, run only when
        ' gloAfectarInventario is True.
        If gloAfectarInventario = True Then
            Inv.Inicializa(False, True)
            Inv.CostoPromedio = False
            Inv.UltimoCosto = False
            ' Queues one inventory line for this item code and quantity. It is checked below and
            ' posted by SalidaAtomica after the document is saved.
            Inv.AddPartida("F", Codigo, Cantidad, 0, Precio, txtFecha.Fecha, CodigoCliente, "", txtUsuario.Texto, "", CONCEPTO, txtFolio.Texto, False, True, "MATRIZ", "", False, "I", 0)
            If gloPermitirNegativos = False Then
                ' When stock is short, this file's whole transaction is undone with a message,
                ' and the loop moves on to the next file.
                If Inv.ValidaInventarioAtomica(cnn, Trans) = False Then
                    Trans.Rollback()
                    cnn.Close()
                    Cursor = Cursors.Default
                    Mensaje.Mensaje("Inventario insuficiente. No se creó la factura del pedido " & txtPedido.Texto, "", True, False, True)
                    Exit Sub
                End If
            End If
        End If

        ' The invoice has one line, so this is also the total. For example, 12.5 × 4 = 50.
        Importe = Precio * Cantidad

        Dim CRUD As New clsCrearTablas.clsCrearTablas

        Dim TablaV As DataTable
        ' Returns an empty table with the invoice header layout to fill as a new row.
        TablaV = CRUD.FacturasCabeza(False)
        Dim MyNewRow As DataRow

        MyNewRow = TablaV.NewRow()
        MyNewRow("TIPO") = "D"
        MyNewRow("FECHA") = txtFecha.Fecha
        Dim Fecha As String
        ' Rearranges the first 8 characters of the order date, read as yyyymmdd, into dd/mm/yyyy.
        Fecha = Mid(txtFechaPedido.Texto, 7, 2) + "/" + Mid(txtFechaPedido.Texto, 5, 2) + "/" + Mid(txtFechaPedido.Texto, 1, 4)
        MyNewRow("FECHAV") = Fecha
        MyNewRow("DOCUMENTO") = CONCEPTO
        MyNewRow("SERIE") = txtSerie.Texto
        MyNewRow("FOLIO") = txtFolio.Texto

        MyNewRow("USUARIO") = txtUsuario.Texto
        MyNewRow("STATUS") = "A"
        ' Same series-folio text that CreaCargo uses as its Referencia, so the invoice and the
        ' charge carry the same reference.
        MyNewRow("REFERENCIA") = txtSerie.Texto + "-" + txtFolio.Texto
        ' Set to True before the branches, so both forms of payment store True. The branch below
        ' then leaves the full amount as an open balance.
        AFECTA_CXC = True
        If FORMA_PAGO = "CONTADO" Then
            MyNewRow("AFECTA_CXC") = AFECTA_CXC
        ElseIf FORMA_PAGO = "CREDITO" Then
            MyNewRow("AFECTA_CXC") = AFECTA_CXC
        End If
        If AFECTA_CXC Then
            MyNewRow("CARGOS") = Importe
            MyNewRow("ABONOS") = 0
            MyNewRow("SALDO") = Importe
            MyNewRow("SALDADO") = False
        Else
            MyNewRow("CARGOS") = Importe
            MyNewRow("ABONOS") = 0
            MyNewRow("SALDO") = Importe
            MyNewRow("SALDADO") = True
        End If
        MyNewRow("CLIENTE") = CodigoCliente

        MyNewRow("SUBTOTAL_ANTES_DESC") = Importe
        MyNewRow("DESCUENTO_PORC") = 0
        MyNewRow("DESCUENTO_MONTO") = 0
        MyNewRow("SUBTOTAL_DESP_DESC") = Importe
        ' No discount or tax is applied, so every subtotal and the total equal Importe.
        MyNewRow("IVA") = 0
        MyNewRow("IEPS") = 0
        MyNewRow("TOTAL") = Importe
        MyNewRow("VENDEDOR") = ""
        ' OBSERVACIONES carries the order number read from BGM.
        MyNewRow("OBSERVACIONES") = txtPedido.Texto
        MyNewRow("FORMA_PAGO") = FORMA_PAGO
        ' A cash invoice is marked settled only when it posts no CxC charge.
        If FORMA_PAGO = "CONTADO" And Not AFECTA_CXC Then
            MyNewRow("SALDADO") = True
        End If
        MyNewRow("LISTA_PRECIOS") = 1

        TablaV.Rows.Add(MyNewRow)


        Dim TablaD As New DataTable

        TablaD = CRUD.FacturasPart(False)

        ' Quantity, description and code are read from the same grid row again for the detail
        ' line.
        Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
        Descrip = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
        Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value

        Dim RowVenta As DataRow
        RowVenta = TablaD.NewRow()
        RowVenta("IDDOCTO") = 0
        ' A single detail line, numbered 1, sold in PZA units at the file's price.
        RowVenta("NUM_PARTIDA") = 1
        RowVenta("CODIGO") = Codigo
        RowVenta("TIPO_PROCTO") = "I"
        RowVenta("UMEDIDA") = "PZA"
        RowVenta("CANTIDAD") = Cantidad

        RowVenta("PRECIO_LISTA") = Precio
        RowVenta("IVA_PORC") = 0
        RowVenta("IEPS_PORC") = 0

        RowVenta("PRECIO_LISTA") = Precio
        RowVenta("PRECIO_SIVA") = Precio
        RowVenta("DESCUENTO_PORC") = 0
        RowVenta("IVA") = 0
        RowVenta("IEPS") = 0
        RowVenta("DESCUENTO") = 0

        RowVenta("PRECIO_CON_DESC") = Precio
        RowVenta("SUBTOTAL_ANTES_DESC") = Importe
        RowVenta("SUBTOTAL_DESP_DESC") = Importe
        RowVenta("TOTAL") = Importe
        RowVenta("DEVOLUCIONES") = 0
        RowVenta("REFERENCIA") = 0
        RowVenta("PRECIO_POLITICA") = Precio
        TablaD.Rows.Add(RowVenta)
        Dim DoctoV As New clsDocto.clsDocto

        Dim IDDocto As Integer
        ' Header and detail are saved in the caller's transaction.
        IDDocto = DoctoV.GrabaDoctoAtomico(TablaV, TablaD, "FACTURAS", cnn, Trans)
        If gloAfectarInventario = True Then
            ' The inventory exit is posted only after the document exists, under the same folio.
            Inv.SalidaAtomica(txtFecha.Fecha, txtFolio.Texto, cnn, Trans, False, False, True)
        End If
        Dim AfectaCxcDocto As Boolean = False
        Dim CommandCRCA As New SqlClient.SqlCommand

        ' Records the CxC charge for Importe under a fixed client code, not CodigoCliente. The
        ' charge is part of the same transaction.
        UltimoValor = CreaCargo(cnn, Trans, "DUERO", Importe)
        ' Commit happens only after every step has succeeded; an exception at any earlier point
        ' goes to Catch.
        Trans.Commit()
        cnn.Close()

        Cursor = Cursors.Default
        Catch
            Try
                Trans.Rollback()
            Catch
            End Try
            cnn.Close()
            Cursor = Cursors.Default
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Creates the CxC movement through a late-bound object from Tardio, inside the caller's
    ''' connection and transaction. It returns whatever CreaMovimientoCxCAtomico returns. Reference
    ''' and document text are built from txtSerie and txtFolio, so CreaFactura must update the folio
    ''' before calling it.
    ''' </summary>
    Private Function CreaCargo(ByVal cnl As SqlClient.SqlConnection, ByVal Trans As SqlClient.SqlTransaction, ByVal Cliente As String, ByVal Total As Double, Optional ByVal Observacion As String = "") As String
        Dim Concepto As String = ""
        CreaCargo = ""
        Concepto = "FACT"
        Dim AFECTA_CXC As Boolean
        AFECTA_CXC = True
        Dim FORMA_PAGO As String
        FORMA_PAGO = "FACT"
        ' With the values fixed above, this exits with the message only when FORMA_PAGO is empty.
        If (AFECTA_CXC = True And FORMA_PAGO = "") Then
            Mensaje.Mensaje("No se ha especificado el concepto del Cargo.", "Imposible crear el movimiento en CxC.", True, False, True)
            Exit Function
        End If

        ' Declared As Object, so the CreaMovimientoCxCAtomico call is resolved only at run time.
        Dim CRCA As Object = Tardio("clsCxC.clsCxC")
        Dim Referencia As String
        Dim Documento As String
        Referencia = txtSerie.Texto + "-" + txtFolio.Texto
        Documento = Concepto + "-" + txtFolio.Texto
        CreaCargo = CRCA.CreaMovimientoCxCAtomico(cnl, Trans, FORMA_PAGO, txtUsuario.Texto, Cliente, "", txtFecha.Fecha, txtFecha.Fecha, True, Total, Referencia, Documento, Observacion, 0, False, False, "A", 0, False, "", "", False, "F")
        CRCA = Nothing

        ' DEBUG in Conf.ini, section DATOS, defaults to False. When it is True, the charge result
        ' is passed to EscribeDebug.
        Dim DEBUG As Boolean = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "DEBUG", False))
        If DEBUG = True Then
            EscribeDebug(CreaCargo)
        End If

    End Function

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        ExportaExcel()
    End Sub
    ''' <summary>
    ''' Copies the grid into a DataTable whose column names are the header texts. It then writes
    ''' that table cell by cell into a new workbook and leaves Excel open for the user.
    ''' </summary>
    Private Sub ExportaExcel()
        ' Any error, including Excel being unavailable, closes Excel and is shown to the user.
        Dim oExcel As Excel.Application = Nothing
        Try
            Dim numRows As Integer = Grid.Rows.Count - 1
            Dim table As New DataSet
            table.Tables.Add()

            For i As Integer = 0 To Grid.ColumnCount - 1
                table.Tables(0).Columns.Add(Grid.Columns(i).HeaderText)
            Next

            ' Reads the values of all grid rows, one DataRow per grid row.
            For r As Integer = 0 To Grid.RowCount - 1
                Dim row As DataRow = table.Tables(0).NewRow()

                For c As Integer = 0 To Grid.Columns.Count - 1
                    row(c) = Grid.Rows(r).Cells(c).Value()
                Next

                table.Tables(0).Rows.Add(row)
            Next
            Dim oBook As Excel.Workbook
            Dim oSheet As Excel.Worksheet


            'Start Excel and get Application object
            oExcel = New Excel.Application

            'Add a new workbook
            oBook = oExcel.Workbooks.Add
            'Use the active worksheet of the new workbook
            oSheet = oBook.ActiveSheet
            oSheet.Name = "Listado"
            Dim dc As DataColumn
            Dim dr As DataRow
            Dim colIndex As Integer = 0
            Dim rowIndex As Integer = 0

            For Each dc In table.Tables(0).Columns
                colIndex = colIndex + 1
                ' Excel cells start at 1. Row 1 holds the headers, so each data row is written one
                ' row lower.
                oExcel.Cells(1, colIndex) = dc.ColumnName
            Next
            For Each dr In table.Tables(0).Rows
                rowIndex = rowIndex + 1
                colIndex = 0
                For Each dc In table.Tables(0).Columns
                    colIndex = colIndex + 1
                    oExcel.Cells(rowIndex + 1, colIndex) = dr(dc.ColumnName)
                Next
            Next
            oSheet.Columns.AutoFit()
            Dim Centinela As Boolean = False
            Try

            Catch ex As Exception
                Centinela = False
            End Try
            'Makes Excel visible to the user.
            oExcel.Visible = True
        Catch ex As Exception
            ' Only an Excel instance that was actually created is closed.
            If oExcel IsNot Nothing Then oExcel.Quit()
            Mensaje.Mensaje("No se pudo exportar a Excel.", ex.Message, True, False, True)
        End Try
    End Sub

    Private Sub btnCargar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCargar.Click
        ' Also searches subfolders. The list is cleared first, so loading twice lists each
        ' file only once.
        ListBox1.Items.Clear()
        ' GetFiles throws when the folder path is empty or missing, and this handler does not
        ' catch that.
        For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
    txtRutaXML.Texto, Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories, "*.edi")
            ListBox1.Items.Add(foundFile)
        Next
    End Sub
End Class
