Imports System.Data.SqlClient

''' <summary>
''' A cash movement of this till: an income (TIPO 'I') or a withdrawal (TIPO 'E') with its concept, amount and
''' remarks, written to INGRESOS_EGRESOS by clsIngresos.GrabaIngreso for today's date, a withdrawal as a negative
''' amount (the cuts add the movements up). Aceptar prints its slip (019 ImprimeMovCaja) and sets Ok.
''' </summary>
Public Class frmIngresosEgresos

    Public Ok As Boolean

    Private Sub frmIngresosEgresos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        cboTipo.Items.AddRange(New Object() {"INGRESO", "RETIRO"})
        cboTipo.SelectedIndex = 1
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Val(txtMonto.Text) <= 0 Or Trim(txtConcepto.Text) = "" Then
            MsgBox("Captura el concepto y un monto mayor a cero")
            Exit Sub
        End If
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        Dim Trans As SqlTransaction = Cnn.BeginTransaction()
        Dim Tipo As clsIngresos.clsIngresos.rIngEg = If(cboTipo.SelectedIndex = 1, clsIngresos.clsIngresos.rIngEg.Egreso, clsIngresos.clsIngresos.rIngEg.Ingreso)
        Call New clsIngresos.clsIngresos().GrabaIngreso(0, UCase(Trim(txtConcepto.Text)), If(Tipo = clsIngresos.clsIngresos.rIngEg.Egreso, -1, 1) * Val(txtMonto.Text), txtObservaciones.Text, Date.Today, Tipo, False, Cnn, Trans)
        Dim IDMov As Long = CLng(Conexiones.LeerSQLAtomico("SELECT MAX(ID) FROM INGRESOS_EGRESOS", Cnn, Trans).Rows(0)(0))
        Trans.Commit()
        Cnn.Close()
        ' The movement's slip on the ticket printer.
        Call New clsTermica80.clsTermica().ImprimeMovCaja(IDMov)
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
