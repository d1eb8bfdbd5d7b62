' Load lists the open purchase orders of Proveedor, newest first, and accepting copies the
' selected row's keys into the public fields before closing. Proveedor must be set before Load. Ok
' tells the caller whether the other fields were filled.
Imports System.Data.SqlClient

''' <summary>
''' Picks a supplier's purchase order that still has lines to receive; the caller reads Ok,
''' Documento, Serie, Folio and strEnlace.
''' </summary>
Public Class frmReferenciasCompras
    Public Proveedor As String
    Public Ok As Boolean
    Public Documento, Serie, Folio, strEnlace As String

    Private Sub frmReferenciasCompras_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Con As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not Con.Conexion(cn) Then Exit Sub
        ' Only orders whose STATUS is not 'C' and that have at least one line with ENLAZADOS still
        ' below CANTIDAD are offered.
        Dim cmd As New SqlCommand("SELECT DOCUMENTO, SERIE, FOLIO, FECHA, TOTAL FROM ORDENES_CAB WHERE PROVEEDOR = @PROVEEDOR AND STATUS <> 'C' " & _
                                  "AND EXISTS (SELECT 1 FROM ORDENES_PART WHERE ORDENES_PART.IDDOCTO = ORDENES_CAB.ID AND ORDENES_PART.ENLAZADOS < ORDENES_PART.CANTIDAD) ORDER BY FECHA DESC", cn)
        cmd.Parameters.AddWithValue("@PROVEEDOR", Proveedor)
        Dim dt As New DataTable
        dt.Load(cmd.ExecuteReader())
        cn.Close()
        grid.DataSource = dt
    End Sub

    ''' <summary>
    ''' A double click on the grid runs the same code as the button.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click, grid.DoubleClick
        If grid.CurrentRow Is Nothing Then Exit Sub
        Documento = grid.Item("DOCUMENTO", grid.CurrentRow.Index).Value
        Serie = grid.Item("SERIE", grid.CurrentRow.Index).Value
        Folio = grid.Item("FOLIO", grid.CurrentRow.Index).Value
        ' The keys are joined with dashes: Documento OC, Serie A and Folio 15 give OC-A-15.
        strEnlace = Documento & "-" & Serie & "-" & Folio
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' A False Ok tells the caller to ignore Documento, Serie, Folio and strEnlace.
        Ok = False
        Me.Close()
    End Sub
End Class
