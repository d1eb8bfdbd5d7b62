' Looks up sales by date range, or payments when TIPOCAJA is "COBROS", with optional filters on
' product description and client name, and shows the results in two grids. GridListado lists one
' row per sale, and GridDetalle shows the line items of a single sale. btnMostrar_Click picks one
' of four SQL shapes from which filter boxes are filled, renames the tables for COBROS, reads
' through clsConexiones into a DataTable and binds it. MostrarNota fills the counts, the optional
' balance and the detail grid for one sale ID. CalculaSaldo rewrites a client's stored credit
' balance when the Conf.ini flags allow it. Each database method opens its own connection with
' Cnn.Conexion and closes it after reading.
Partial Public Class frmConsultasGartevik
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The start date, the end date and FechaHoy all take the POS date, so the first query covers
    ''' only that one day.
    ''' </summary>
    Private Sub frmConsultas2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFechaPOS() : FechaHoy = DameFechaPOS()
        txtFechaIni.Fecha = DameFechaPOS() : txtFechaFin.Fecha = DameFechaPOS()


        txtCaja.Texto = GlobalCaja : txtUsuario.Texto = GlobalUsuario
        ' btnAceptar is hidden and placed exactly where btnImprimir sits, so the two share one
        ' slot in the button panel.
        panelBoton.Height = 32 : btnAceptar.Visible = False
        btnAceptar.Left = btnImprimir.Left : btnAceptar.Top = btnImprimir.Top
        GridListado.RowsDefaultCellStyle.BackColor = Color.White
        ' Rows alternate between white and a light tint in both grids, which makes long lists
        ' easier to scan.
        GridListado.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
        GridDetalle.RowsDefaultCellStyle.BackColor = Color.White
        GridDetalle.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
        Dim ua As Color
    End Sub


    Private Sub btnMostrar_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click

        Me.Cursor = Cursors.WaitCursor
        Dim fechaFin As String
        ' Both dates become eight-digit year-month-day strings, which SQL compares in date order
        ' inside the quoted BETWEEN. BETWEEN includes both ends.
        Dim fecha1 = Format(txtFechaIni.Fecha, "yyyyMMdd")
        fechaFin = Format(txtFechaFin.Fecha, "yyyyMMdd")
        ' almacen is never changed in this method, so appending it to the description queries adds
        ' nothing.
        Dim almacen As String = ""
        Dim cadena As String
        ' The nested Ifs cover all four empty/non-empty combinations of description and name, so
        ' exactly one branch assigns cadena.
        If Len(txtDescripción.Texto) = 0 And Len(txtNombre.Texto) = 0 Then
            ' With no filters, each sale header is joined to its client and its seller, and
            ' USUARIO here is the seller's name.
            cadena = "SELECT        TOP (100) PERCENT dbo.CABEZAS.FECHA, dbo.CABEZAS.HORA, dbo.CABEZAS.FOLIO, dbo.CLIENTES.CLAVE, " & _
                "dbo.CLIENTES.NOMBRE, dbo.CABEZAS.AREA, dbo.VENDEDORES.NOMBRE AS USUARIO, dbo.CABEZAS.TOTAL, " & _
                "dbo.CABEZAS.ID, dbo.CABEZAS.STATUS  FROM   dbo.CABEZAS INNER JOIN " & _
                "dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE INNER JOIN  " & _
                "dbo.VENDEDORES ON dbo.CABEZAS.VENDEDOR = dbo.VENDEDORES.CLAVE  " & _
                "WHERE     dbo.CABEZAS.FECHA BETWEEN '" & fecha1 & "' AND '" & fechaFin & "'"
        Else
            ' A description filter joins the line items and inventory, and DISTINCT folds a sale
            ' with several matching items into one row. This shape returns a wider column set
            ' without CLAVE, and USUARIO comes straight from CABEZAS. Any single quote in the
            ' input is doubled so it stays inside the literal.
            If Len(txtDescripción.Texto) > 0 And Len(txtNombre.Texto) = 0 Then
                cadena = "SELECT DISTINCT    dbo.CABEZAS.USUARIO,   dbo.CABEZAS.FOLIO,  " & _
                    "dbo.CABEZAS.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.STATUS, dbo.CABEZAS.TIPO, dbo.CABEZAS.ID, dbo.CABEZAS.FECHA, dbo.CABEZAS.HORA,  " & _
                    "CABEZAS.SUBTOTAL_ANTES_DESC, CABEZAS.DESCUENTO_MONTO, CABEZAS.IVA, CABEZAS.IEPS, dbo.CABEZAS.TOTAL, dbo.CABEZAS.FORMA_PAGO,  " & _
                    "dbo.CABEZAS.OBSERVACIONES FROM dbo.CABEZAS INNER JOIN  " & _
                    "dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE INNER JOIN " & _
                    "dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO   " & _
                    "WHERE   dbo.INVENTARIO.DESCRIPCION LIKE '%" & Replace(txtDescripción.Texto, "'", "''") & "%'  AND dbo.CABEZAS.FECHA BETWEEN '" & fecha1 & "' AND '" & fechaFin & "'" & almacen

            Else
                ' A name-only filter keeps the unfiltered column set and adds a substring match on
                ' the client name.
                If Len(txtDescripción.Texto) = 0 And Len(txtNombre.Texto) > 0 Then
                    cadena = "SELECT        TOP (100) PERCENT dbo.CABEZAS.FECHA, dbo.CABEZAS.HORA, dbo.CABEZAS.FOLIO, dbo.CLIENTES.CLAVE, " & _
                        "dbo.CLIENTES.NOMBRE, dbo.CABEZAS.AREA, dbo.VENDEDORES.NOMBRE AS USUARIO, dbo.CABEZAS.TOTAL, " & _
                        "dbo.CABEZAS.ID, dbo.CABEZAS.STATUS  FROM   dbo.CABEZAS INNER JOIN " & _
                        "dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE INNER JOIN  " & _
                        "dbo.VENDEDORES ON dbo.CABEZAS.VENDEDOR = dbo.VENDEDORES.CLAVE  " & _
                        "WHERE     dbo.CABEZAS.FECHA BETWEEN '" & fecha1 & "' AND '" & fechaFin & "'  AND CLIENTES.NOMBRE LIKE '%" & Replace(txtNombre.Texto, "'", "''") & "%'"
                Else
                    ' With both filters the description-query shape is used, plus the client-name
                    ' match.
                    If Len(txtDescripción.Texto) > 0 And Len(txtNombre.Texto) > 0 Then
                        cadena = "SELECT DISTINCT    dbo.CABEZAS.USUARIO,   dbo.CABEZAS.FOLIO,  " & _
                            "dbo.CABEZAS.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.STATUS, dbo.CABEZAS.TIPO, dbo.CABEZAS.ID, dbo.CABEZAS.FECHA, dbo.CABEZAS.HORA,  " & _
                            "CABEZAS.SUBTOTAL_ANTES_DESC, CABEZAS.DESCUENTO_MONTO, CABEZAS.IVA, CABEZAS.IEPS, dbo.CABEZAS.TOTAL, dbo.CABEZAS.FORMA_PAGO,  " & _
                            "dbo.CABEZAS.OBSERVACIONES FROM dbo.CABEZAS INNER JOIN  " & _
                            "dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN " & _
                            "dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE INNER JOIN " & _
                            "dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO  " & _
                            "WHERE   dbo.INVENTARIO.DESCRIPCION LIKE '%" & Replace(txtDescripción.Texto, "'", "''") & "%'  AND dbo.CLIENTES.NOMBRE LIKE '%" & Replace(txtNombre.Texto, "'", "''") & "%' AND dbo.CABEZAS.FECHA BETWEEN '" & fecha1 & "' AND '" & fechaFin & "'" & almacen

                    End If
                End If
            End If
        End If

        ' Sorting by ID descending puts the newest sales first.
        cadena = cadena & " ORDER BY CABEZAS.ID DESC"
        ' Replace changes every occurrence in the finished SQL string, for example
        ' dbo.CABEZAS.FOLIO becomes dbo.CABEZAS_PAGOS.FOLIO. CABEZAS is swapped before PARTIDAS,
        ' and the second pass leaves CABEZAS_PAGOS alone.
        If TIPOCAJA = "COBROS" Then
            cadena = Replace(cadena, "CABEZAS", "CABEZAS_PAGOS")
            cadena = Replace(cadena, "PARTIDAS", "PARTIDAS_PAGOS")
        End If


        Dim Cnn As New clsConexiones.clsConexiones
        Dim Cnnx As New SqlClient.SqlConnection

        Cnn.Conexion(Cnnx)
        ' The new DataTable is replaced at once by LeerSQL's result, and the connection is closed
        ' before binding.
        Dim dt As New DataTable : dt = Cnn.LeerSQL(cadena, Cnnx)
        Cnnx.Close()

        GridListado.DataSource = dt : GridListado.Refresh()
        GridListado.Columns("ID").Visible = False
        ' Only the two shapes without a description filter return CLAVE, hence the Contains check.
        ' ID, TOTAL, FECHA and HORA exist in all four shapes.
        If GridListado.Columns.Contains("CLAVE") Then GridListado.Columns("CLAVE").Visible = False

        GridListado.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00" : GridListado.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        GridListado.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        ' "hh" shows a 12-hour clock.
        GridListado.Columns("HORA").DefaultCellStyle.Format = "hh:mm:ss"

        AjustaGrid()
        Me.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Fills the detail area for one sale or payment ID, using the table pair chosen by TIPOCAJA.
    ''' </summary>
    Private Sub MostrarNota(ByVal ID As Long)
        Dim Cnn As New clsConexiones.clsConexiones
        Dim Cnnx As New SqlClient.SqlConnection

        Cnn.Conexion(Cnnx)


        Try
        Dim txt As String, Tabla As String, TablaE As String

        If TIPOCAJA = "COBROS" Then
            Tabla = "PARTIDAS_PAGOS"
            TablaE = "CABEZAS_PAGOS"
        Else
            Tabla = "PARTIDAS"
            TablaE = "CABEZAS"
        End If

        ' COUNT gives the number of line items and SUM the total quantity. For a sale with no
        ' lines SUM is NULL, which becomes 0 below.
        txt = "Select count(id), sum(CANTIDAD) FROM " & Tabla & " WHERE IDVENTA=" & ID

        Dim dt As New DataTable : dt = Cnn.LeerSQL(txt, Cnnx)

        txtPartidas.Texto = dt(0)(0) : txtArticulos.Texto = If(IsDBNull(dt(0)(1)), 0, dt(0)(1))

        Dim ComodinPOS As Boolean
        ' COMODINPOS is read from Conf.ini and defaults to False.
        ComodinPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMODINPOS", False)

        ' The outstanding amount TOTAL minus PAGO is queried only when the balance label is
        ' showing.
        If lblSaldo.Visible = True Then
            dt = Cnn.LeerSQL("SELECT TOTAL-PAGO FROM " & TablaE & " WHERE ID=" & ID, Cnnx)
            txtSaldo.Valor = dt(0)(0)
        End If

        Dim Cadena As String
        ' The two queries differ only in where DESCRIPCION comes from: the inventory description,
        ' or the line's OBSERVACIONES in the Comodin case. CANTIDAD is net of returns, so 5 sold
        ' with 2 returned shows 3.
        If ComodinPOS = False Then '-- Si no se usa Comodin 
            Cadena = "SELECT        TOP (100) PERCENT  dbo." & Tabla & ".CANTIDAD - dbo." & Tabla & ".DEVOLUCIONES AS CANTIDAD, dbo." & Tabla & ".DEVOLUCIONES, dbo." & Tabla & ".ID, dbo." & Tabla & ".COSTO, " & _
 " dbo." & Tabla & ".PRECIO_POLITICA, dbo." & Tabla & ".CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo." & Tabla & ".PRECIO_LISTA AS PRECIO, " & _
 " dbo." & Tabla & ".IEPS_PORC AS [%IEPS], " & _
 " dbo." & Tabla & ".IVA_PORC AS [%IVA], dbo." & Tabla & ".DESCUENTO_PORC AS [%DESCTO], dbo." & Tabla & ".IVA, dbo." & Tabla & ".IEPS, dbo." & Tabla & ".SUBTOTAL_ANTES_DESC AS SUBTOTAL, " & _
 " dbo." & Tabla & ".DESCUENTO, dbo." & Tabla & ".TOTAL, dbo." & Tabla & ".UMEDIDA AS UMED " & _
 " FROM            dbo.INVENTARIO INNER JOIN  " & _
 " dbo." & Tabla & " ON dbo.INVENTARIO.CODIGO = dbo." & Tabla & ".CODIGO " & _
 " WHERE dbo." & Tabla & ".IDVENTA = " & ID & "ORDER BY dbo." & Tabla & ".ID"
        Else '-- Para Comodin
            Cadena = "SELECT        TOP (100) PERCENT  dbo." & Tabla & ".CANTIDAD - dbo." & Tabla & ".DEVOLUCIONES AS CANTIDAD, " & _
 " dbo." & Tabla & ".DEVOLUCIONES, dbo." & Tabla & ".ID, dbo." & Tabla & ".COSTO, " & _
 " dbo." & Tabla & ".PRECIO_POLITICA, dbo." & Tabla & ".CODIGO, dbo." & Tabla & ".OBSERVACIONES AS DESCRIPCION, dbo." & Tabla & ".PRECIO_LISTA AS PRECIO, " & _
 " dbo." & Tabla & ".IEPS_PORC AS [%IEPS], " & _
 " dbo." & Tabla & ".IVA_PORC AS [%IVA], dbo." & Tabla & ".DESCUENTO_PORC AS [%DESCTO], dbo." & Tabla & ".IVA, dbo." & Tabla & ".IEPS, dbo." & Tabla & ".SUBTOTAL_ANTES_DESC AS SUBTOTAL, " & _
 " dbo." & Tabla & ".DESCUENTO, dbo." & Tabla & ".TOTAL, dbo." & Tabla & ".UMEDIDA AS UMED " & _
 " FROM            dbo.INVENTARIO INNER JOIN  " & _
 " dbo." & Tabla & " ON dbo.INVENTARIO.CODIGO = dbo." & Tabla & ".CODIGO " & _
 " WHERE dbo." & Tabla & ".IDVENTA = " & ID & "ORDER BY dbo." & Tabla & ".ID"
        End If

        dt = Cnn.LeerSQL(Cadena, Cnnx)
        ' DEVOLUCION is added as a Double column with default 0 and moved to position 1, just
        ' after CANTIDAD.
        Dim col2 As DataColumn = dt.Columns.Add("DEVOLUCION", GetType(System.Double)) : col2.DefaultValue = 0 : col2.SetOrdinal(1)

        Cnnx.Close()

        GridDetalle.DataSource = dt
        GridDetalle.Refresh()
        ' Index 1 matches the DEVOLUCION column placed there by SetOrdinal(1).
        GridDetalle.Columns(1).Visible = False
        ' After these lines the visible columns are CANTIDAD, CODIGO, DESCRIPCION, PRECIO and
        ' TOTAL.
        GridDetalle.Columns("DEVOLUCIONES").Visible = False : GridDetalle.Columns("COSTO").Visible = False : GridDetalle.Columns("ID").Visible = False : GridDetalle.Columns("PRECIO_POLITICA").Visible = False
        GridDetalle.Columns("%IEPS").Visible = False : GridDetalle.Columns("%IVA").Visible = False : GridDetalle.Columns("%DESCTO").Visible = False
        GridDetalle.Columns("IVA").Visible = False : GridDetalle.Columns("IEPS").Visible = False : GridDetalle.Columns("SUBTOTAL").Visible = False : GridDetalle.Columns("DESCUENTO").Visible = False
        GridDetalle.Columns("UMED").Visible = False
        GridDetalle.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00" : GridDetalle.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        GridDetalle.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00" : GridDetalle.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Finally
            ' The Finally closes the connection on every exit, including when a query throws.
            ' Closing an already closed SqlConnection is allowed.
            Cnnx.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Enter works like Tab: the key is marked handled and a TAB keystroke moves focus to the next
    ''' control.
    ''' </summary>
    Private Sub frmConsultas2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(13) Then
            e.Handled = True : SendKeys.Send("{TAB}")
        End If

    End Sub


    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Recomputes a client's balance only when CREDITOPOS is on and CXCPOS is off, and it always
    ''' reads CABEZAS, whatever TIPOCAJA is.
    ''' </summary>
    Private Sub CalculaSaldo(ByVal Cliente As String)
        Dim Creditos As Boolean
        Dim CxcPOS As Boolean
        CxcPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)
        Creditos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False)

        If Creditos = True And CxcPOS = False Then

            Dim Cnn As New clsConexiones.clsConexiones
            Dim Cnnx As New SqlClient.SqlConnection
            Cnn.Conexion(Cnnx)
            ' The balance sums TOTAL minus PAGO over active credit sales that are not fully paid.
            ' For example, sales of 100 with 40 paid and 50 with 0 paid give 110.
            Dim dt As DataTable = Cnn.LeerSQL("SELECT SUM(dbo.CABEZAS.TOTAL) - SUM(dbo.CABEZAS.PAGO) AS SALDO FROM CABEZAS where CLIENTE='" & Replace(Cliente, "'", "''") & "' AND FORMA_PAGO='CRED' AND STATUS='A' AND PAGO<TOTAL", Cnnx)
            ' When no sale matches, SUM returns NULL and the stored balance is set to 0.
            If dt(0)(0) Is DBNull.Value Then
                Cnn.EjecutaSQL("UPDATE CLIENTES SET SALDO=0 WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", Cnnx)
            Else
                ' The sum is joined into the UPDATE through the default conversion of the value to
                ' text.
                Cnn.EjecutaSQL("UPDATE CLIENTES SET SALDO=" & dt(0)(0) & " WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", Cnnx)
            End If
            Cnnx.Close()
        End If

    End Sub


End Class
