' Narrows sales down to a set of header IDs by date range, customer, product code or product
' description, and passes them out through ArregloID and CuantosArr. Leaving the customer or code
' box runs a lookup that fills the matching name or description box. btnAceptar_Click then reads
' those filled boxes to decide which filters apply. A description filter takes precedence over
' every other branch. When TIPOCAJA is COBROS, the same query is rewritten to use the payment
' tables.
Imports System.Data.SqlClient
Public Class frmFiltro
    ''' <summary>
    ''' Stays False unless Aceptar found at least one ID, so code reading it after the form closes
    ''' can tell a result from a cancel.
    ''' </summary>
    Public Ok As Boolean = False
    Private Sub frmFiltro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter is swallowed and turned into Tab, so the user can step through fields with Enter.
        If e.KeyChar = Chr(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub frmFiltro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both ends default to the POS date, so an untouched form searches that single day.
        txtFechaI.Fecha = DameFechaPOS()
        txtFechaF.Fecha = DameFechaPOS()
    End Sub
    Private Sub UserControl11_btnClick() Handles txtCliente.btnClick
        Dim objAyuda As New clsClientes.clsClientes
        With objAyuda
            .Mostrar()
            If .OK Then
                ' Only a confirmed pick copies the key; the name itself is filled by DatosCliente
                ' on the box's lost-focus event.
                txtCliente.Texto = .Clave
            End If
        End With
        objAyuda = Nothing
        txtCliente.Enfoca()
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Dates go out as eight-digit year-month-day text, and BETWEEN includes both ends.
        Dim Fecha As String = Format(txtFechaI.Fecha, "yyyyMMdd")
        Dim FechaF As String = Format(txtFechaF.Fecha, "yyyyMMdd")

        Dim Sql As String

        If Len(txtDescripción.Texto) > 0 Then
            ' Single quotes in user text are doubled, so a'b is sent as a''b; the surrounding %
            ' signs make LIKE a contains match.
            Sql = "SELECT     dbo.CABEZAS.ID " & _
                    "FROM         dbo.INVENTARIO INNER JOIN " & _
                    "dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN  " & _
                      "dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " & _
                    "WHERE dbo.INVENTARIO.DESCRIPCION LIKE '%" & Replace(txtDescripción.Texto, "'", "''") & "%' "

            ' The code filter is added only when DatosCodigo found a description for it, so a code
            ' with no inventary match adds no condition.
            If Len(txtDescripcionCodigo.Texto) > 0 Then
                Sql = Sql & " AND PARTIDAS.CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "' "
            End If

            ' GROUP BY collapses a sale with several matching lines into one ID.
            Sql = Sql & " GROUP BY CABEZAS.ID"

        Else
            If Len(txtDescripcionCodigo.Texto) > 0 Then
                Sql = "SELECT     dbo.CABEZAS.ID FROM  dbo.CABEZAS INNER JOIN  " & _
                "dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA  WHERE FECHA BETWEEN '" & Fecha & "' AND '" & FechaF & "' AND PARTIDAS.CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'" & _
                " GROUP BY CABEZAS.ID"
            Else
                Sql = "SELECT  ID FROM  dbo.CABEZAS WHERE FECHA BETWEEN '" & Fecha & "' AND '" & FechaF & "'"

                ' The customer filter applies only when DatosCliente resolved a name for the key.
                If Len(txtNombre.Texto) > 0 Then
                    Sql = Sql & " AND CABEZAS.CLIENTE='" & Replace(txtCliente.Texto, "'", "''") & "'"
                End If

                Sql = Sql & " GROUP BY CABEZAS.ID"

            End If

        End If
        ' CABEZAS is replaced first; the resulting CABEZAS_PAGOS holds no PARTIDAS text, so the
        ' second replace cannot double-suffix anything.
        If TIPOCAJA = "COBROS" Then
            Sql = Replace(Sql, "CABEZAS", "CABEZAS_PAGOS")
            Sql = Replace(Sql, "PARTIDAS", "PARTIDAS_PAGOS")
        End If

        Dim oCon As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        oCon.Conexion(cnn)
        Dim dr As DataRow
        Dim dt As New DataTable
        dt = oCon.LeerSQL(Sql, cnn)
        cnn.Close()
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se encontró coincidencia", "", True, False, True)
            Ok = False
        Else

            Ok = True
            ' The array gets indices 0 to Count, and filling starts at 1. For three rows, slots 1
            ' to 3 are set, i ends at 4 and CuantosArr becomes 3.
            ReDim ArregloID(dt.Rows.Count)
            Dim i As Long = 1
            For Each dr In dt.Rows
                ArregloID(i) = dr("ID")
                i = i + 1
            Next
            CuantosArr = i - 1
            Me.Close()
        End If

    End Sub


    ''' <summary>
    ''' An empty key, an unknown key or any error all leave the name box empty, which later disables
    ''' the customer filter.
    ''' </summary>
    Private Sub DatosCliente()
        Try
            If Len(txtCliente.Texto) = 0 Then
                txtNombre.Texto = ""
                Exit Sub
            End If

            Dim dt As DataTable, Sql As String
            Dim cnn As New SqlConnection
            Dim oCon As New clsConexiones.clsConexiones
            oCon.Conexion(cnn)
            Sql = "SELECT NOMBRE, CREDITO, DIAS_CREDITO, DESCTO_CONTADO, SALDO, LIM_CREDITO, PRECIO " &
             "FROM CLIENTES WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'"
            dt = oCon.LeerSQL(Sql, cnn)
            cnn.Close()

            If dt.Rows.Count = 0 Then
                txtNombre.Texto = ""
                Exit Sub
            Else
                With dt.Rows(0)
                    txtNombre.Texto = .Item("NOMBRE")
                End With
            End If
        Catch ex As Exception
            txtNombre.Texto = ""

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors DatosCliente for products: the description box is filled only for an existing code,
    ''' and is empty otherwise.
    ''' </summary>
    Private Sub DatosCodigo()
        Try
            If Len(txtCodigo.Texto) = 0 Then
                txtDescripcionCodigo.Texto = ""
                Exit Sub
            End If

            Dim dt As DataTable, Sql As String
            Dim cnn As New SqlConnection
            Dim oCon As New clsConexiones.clsConexiones
            oCon.Conexion(cnn)
            Sql = "SELECT DESCRIPCION " &
             "FROM INVENTARIO WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'"
            dt = oCon.LeerSQL(Sql, cnn)
            cnn.Close()

            If dt.Rows.Count = 0 Then
                txtDescripcionCodigo.Texto = ""
                Exit Sub
            Else
                With dt.Rows(0)
                    txtDescripcionCodigo.Texto = .Item("DESCRIPCION")
                End With
            End If
        Catch ex As Exception
            txtDescripcionCodigo.Texto = ""

        End Try
    End Sub

    Private Sub txtCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub

    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim Ayuda As New AyudaInventario.clsAyudaInventario
        Ayuda.TD = AyudaInventario.clsAyudaInventario.TipoDocto.PuntoVenta
        txtCodigo.ActualizaDato()
        ' The current box text is passed in as the starting search for the inventory help.
        Ayuda.Mostrar2018(txtCodigo.Texto, True)
        If Ayuda.Ok Then
            txtCodigo.Texto = Ayuda.Codigo
            txtCodigo.Enfoca()
        End If
        Ayuda = Nothing
    End Sub

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub

    ''' <summary>
    ''' These lost-focus hooks keep the name and description boxes in step with the keys before
    ''' Aceptar reads them.
    ''' </summary>
    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        DatosCodigo()
    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub
End Class
