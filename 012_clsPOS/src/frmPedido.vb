' Lets the user pick a pending order (status 'A') from a grid, marks it 'P' in the database and
' hands its ID and notes back through public fields. On load the JALVIRO flag in Conf.ini decides
' whether REFERENCIA is first copied into OBSERVACIONES for rows with NUEVA=1, then the grid is
' filled. Double-click, Enter and the accept button all call Regresa. The caller reads Ok, ID and
' Observaciones after the form closes; closing any other way leaves Ok False.
Imports System.Data.SqlClient
Public Class frmPedido

    Public Ok As Boolean
    Public ID As Long
    Public Observaciones As String

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmPedido_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim JALVIRO As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "JALVIRO", False)
        Dim ocnPOS3 As New clsConexiones.clsConexiones
        Dim cnPOS As New SqlConnection
        ocnPOS3.Conexion(cnPOS)

        If JALVIRO Then
            ocnPOS3.EjecutaSQL("UPDATE PEDIDOS SET OBSERVACIONES=REFERENCIA WHERE NUEVA=1", cnPOS)
        End If

        Dim Datos As New DataTable
        ' Only 'A' rows are listed, so an order already taken as 'P' is left out the next time the
        ' form opens.
        Datos = ocnPOS3.LeerSQL("SELECT ID, OBSERVACIONES, TOTAL FROM PEDIDOS WHERE STATUS='A'", cnPOS)
        cnPOS.Close()

        GridMontos.DataSource = Datos
        GridMontos.Refresh()
    End Sub

    Private Sub Regresa()
        Dim cnPOS As New SqlConnection
        Try
            ' An index below zero means no row is selected, so the form stays open with Ok
            ' unchanged.
            If GridMontos.CurrentRow.Index < 0 Then
                Exit Sub
            End If
            ' Cells are found by column name, so the grid's column order does not matter.
            ID = GridMontos.Item(GridMontos.Columns("ID").Index, GridMontos.CurrentRow.Index).Value
            Observaciones = GridMontos.Item(GridMontos.Columns("OBSERVACIONES").Index, GridMontos.CurrentRow.Index).Value

            Dim ocnPOS As New clsConexiones.clsConexiones
            ocnPOS.Conexion(cnPOS)

            Dim Datos As New DataTable
            Datos = ocnPOS.LeerSQL("SELECT STATUS FROM PEDIDOS WHERE ID=" & ID, cnPOS)
            ' The status is read again from the database rather than the grid, because the grid
            ' was filled when the form opened. If no row comes back, Datos.Rows(0)(0) throws, and the
            ' Catch leaves the form open with Ok still False.
            If Datos.Rows(0)(0) = "P" Then
                cnPOS.Close()
                Mensaje.Mensaje("Este pedido ya fue cargado", "", True, False, True)
                Exit Sub
            End If

            ' Setting 'P' before Ok and Close stops a second load of the same order.
            ocnPOS.EjecutaSQL("UPDATE PEDIDOS SET STATUS='P' WHERE ID=" & ID, cnPOS)
            cnPOS.Close()

            Ok = True
            Me.Close()

        Catch ex As Exception
            cnPOS.Close()
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    Private Sub GridMontos_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridMontos.CellDoubleClick
        Regresa()
    End Sub

    Private Sub GridMontos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles GridMontos.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking Enter handled keeps the grid from moving to the next row before Regresa
            ' reads the current one.
            e.Handled = True
            Regresa()
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Regresa()
    End Sub
End Class
