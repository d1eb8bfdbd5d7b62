' Sets up a form with a date range, a concept list and a client box. On load it arranges the split
' layout, sets the range from January 1 of this year to DameFecha, and fills the concept combo
' from conceptos_cxc sorted by description. The client box's button opens a client lookup that
' fills in the chosen key.
Imports System.Data.SqlClient

Public Class frmRelacionMovimientos
    ''' <summary>
    ''' Holds concept codes in the same order as the descriptions in cboConcepto, so combo index i
    ''' maps to Concepto(i).
    ''' </summary>
    Private Concepto() As String
    Private Sub frmRelacionMovimientos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Cont As Integer
        SplitContainer2.Orientation = Orientation.Horizontal
        SplitContainer2.Panel1MinSize = 10
        SplitContainer2.Panel2MinSize = 50
        ' The distance must leave room for Panel2MinSize and SplitterWidth, or SplitContainer
        ' throws.
        SplitContainer2.SplitterDistance = 250
        SplitContainer2.SplitterIncrement = 10
        SplitContainer2.SplitterWidth = 4
        ' Day and month are both 01, so the result is January 1 of the current year whatever the
        ' date order of the culture.
        txtFechaIni.Fecha = CDate("01/01/" & Year(Date.Now))
        txtFechaFin.Fecha = DameFecha()

        Dim Con As New clsConexiones.clsConexiones
        Dim cnnCxC As New SqlConnection
        Dim Sql As String, drConcep As DataRow
        Con.Conexion(cnnCxC)
        Sql = "Select Concepto, Descripcion from conceptos_cxc order by descripcion"
        Dim tbConcep As New DataTable
        tbConcep = Con.LeerSQL(Sql, cnnCxC)
        For Each drConcep In tbConcep.Rows
            ' The array grows by one slot per row while keeping earlier codes; if the query
            ' returns no rows, Concepto stays Nothing.
            ReDim Preserve Concepto(Cont)
            Concepto(Cont) = drConcep.Item("concepto")
            cboConcepto.Items.Add(drConcep.Item("Descripcion"))
            Cont = Cont + 1
        Next
        cnnCxC.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim Sql As String = "SELECT     dbo.CLIENTES.CLAVE, dbo.CXC.CONCEPTO, dbo.CXC.FECHA, dbo.CXC.MOVIMIENTO  FROM   dbo.CLIENTES INNER JOIN    dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE"
    End Sub

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim FrmAyuda As New AyudaClientes.clsAyudaClientes
        With FrmAyuda
            .Mostrar()
            ' The key is copied only when the lookup reports Ok, so cancelling leaves the client
            ' text unchanged.
            If .Ok Then txtCliente.Texto = .Clave
        End With
        FrmAyuda = Nothing
        txtCliente.Enfoca()
        FrmAyuda = Nothing
    End Sub

    Private Sub txtCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub
End Class
