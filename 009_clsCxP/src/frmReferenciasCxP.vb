' Load calls Refrescada, which reads the supplier's pending rows into the grid. Aceptar and a
' double-click both go through Regresar. Regresar copies the current row's REFERENCIA and sets Ok
' before closing. The caller reads Ok and Referencia after the form closes. Closing with Cerrar
' leaves Ok False and Referencia unchanged.
Imports System.Data.SqlClient

''' <summary>
''' Pick of a pending payables document (active head charge with balance) of the supplier in
''' PROVEEDOR. Aceptar or a double-click returns its REFERENCIA with Ok set.
''' </summary>
Public Class frmReferenciasCxP
    Public PROVEEDOR As String
    Public Ok As Boolean
    Public Referencia As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub Refrescada()
        Dim Con As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not Con.Conexion(cn) Then Exit Sub
        ' Only rows that are not settled, are charges, are head rows and are active are listed, in
        ' ID order.
        Dim Da As New SqlDataAdapter("SELECT REFERENCIA, FECHA, FECHA_VENC, CARGO, ABONO, SALDO FROM CXP WHERE SALDADO = 0 AND PROVEEDOR=@Proveedor AND TCARGO=1 AND CABEZA=1 AND STATUS='A' ORDER BY ID", cn)
        ' Concatenating with "" turns a Nothing supplier into a string, so the parameter always
        ' has a value.
        Da.SelectCommand.Parameters.AddWithValue("@Proveedor", "" & PROVEEDOR)
        Dim Datos As New DataTable
        Da.Fill(Datos)
        cn.Close()
        ' The formats are set after binding, because binding creates these columns by name.
        Grid.DataSource = Datos
        With Grid
            .Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
            .Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"
        End With
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Regresar()
    End Sub

    Private Sub Regresar()
        ' With no current row nothing is returned and the form stays open.
        If Grid.CurrentRow Is Nothing OrElse Grid.CurrentRow.Index = -1 Then Exit Sub
        ' The value is read by column name, so it does not depend on the column order of the
        ' query.
        Referencia = CStr(Grid(Grid.Columns("REFERENCIA").Index, Grid.CurrentRow.Index).Value)
        Ok = True
        Me.Close()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Regresar()
    End Sub

    Private Sub frmReferenciasCxP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Refrescada()
    End Sub
End Class
