''' <summary>
''' Lists the payment methods from FORMAS_PAGO in a grid, loading them when the form opens and again
''' after the frmIE dialog reports Ok from an add or an edit. The Conf.ini flag COBRARCOMISION
''' decides whether a commission column is queried and formatted.
''' </summary>
Public Class frmFPago
    Dim Renglon As Integer
    Dim Columna As Integer
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmFPago_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Refresca()
    End Sub

    Private Sub Refresca()
        Dim Conn As New clsConexiones.clsConexiones
        Dim cn1 As New SqlClient.SqlConnection
        ' If the connection cannot be opened, nothing is queried and the grid keeps whatever it
        ' showed before.
        If Not Conn.Conexion(cn1) Then

        Else
            Dim Comision As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "COBRARCOMISION", False)
            Dim dt1 As New DataTable
            Dim strSQL As String
            If Comision Then
                ' COMISION is divided by 100 so the "P" format, which multiplies by 100, shows it
                ' as a percentage: a stored 5 becomes 0.05 and displays as about 5%.
                strSQL = "SELECT     TOP (100) PERCENT CLAVE, DESCRIPCION, TIPO, EQUIVALENCIA, COMISION/100 AS [%COMI], PRIORIDAD FROM FORMAS_PAGO"
            Else
                strSQL = "SELECT     TOP (100) PERCENT CLAVE, DESCRIPCION, TIPO, EQUIVALENCIA, PRIORIDAD FROM FORMAS_PAGO"
            End If
            dt1 = Conn.LeerSQL(strSQL, cn1)
            cn1.Close()

            Grid.DataSource = dt1
            Grid.Refresh()
            Grid.Columns("TIPO").Width = 50
            Grid.Columns("PRIORIDAD").Width = 50
            ' The "%COMI" column exists only when the flag is on, so styling it without this check
            ' would fail on a missing column.
            If Comision Then
                Grid.Columns("%COMI").Width = 50
                Grid.Columns("%COMI").DefaultCellStyle.Format = "P"
                Grid.Columns("%COMI").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        End If

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag
            Case "NUEVO"
                Dim Nuevo As New frmIE
                Nuevo.Editar = False
                Nuevo.ShowDialog()
                ' The list is reloaded only when the dialog reports Ok.
                If Nuevo.Ok Then
                    Call Refresca()
                End If
                Nuevo.Dispose()
            Case "EDITAR"
                If Grid.CurrentRow Is Nothing Then Exit Select
                Dim FPago As String
                ' The CLAVE value of the selected row is the key frmIE receives for editing.
                FPago = Grid.Item(Grid.Columns("CLAVE").Index, Grid.CurrentRow.Index).Value
                Dim Editar As New frmIE
                Editar.Editar = True
                Editar.Clave = FPago
                Editar.ShowDialog()
                If Editar.Ok Then
                    Call Refresca()
                End If
                Editar.Dispose()
        End Select
    End Sub
End Class
