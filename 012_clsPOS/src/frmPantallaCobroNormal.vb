''' <summary>
''' Cash payment of a frmPOS2024 note: the amount handed over (Pagado) must cover Total; Cambio is the
''' difference. dtIng holds the cash income row (INGRESOS_EGRESOS columns) that the note's save records.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmPantallaCobroNormal

    Public Ok As Boolean
    Public Total As Double
    Public Pagado As Double
    Public Cambio As Double
    Public Imprimir As Boolean = True
    Public dtIng As DataTable

    Private Sub frmPantallaCobroNormal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtPagado.Text = Total.ToString()
        chkImprimir.Checked = Imprimir
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Pagado = Val(txtPagado.Text)
        If Pagado < Total Then
            MsgBox("El pago no cubre el total de " & Format(Total, "#,##0.00"), MsgBoxStyle.Exclamation)
            txtPagado.Focus()
            Exit Sub
        End If
        Cambio = Pagado - Total
        Imprimir = chkImprimir.Checked

        dtIng = New DataTable("INGRESOS")
        For Each Columna As String In New String() {"TIPO", "CONCEPTO", "REFERENCIA", "OBSERVACIONES", "STATUS"}
            dtIng.Columns.Add(Columna, GetType(String))
        Next
        dtIng.Columns.Add("CANTIDAD", GetType(Double))
        dtIng.Columns.Add("IMPORTE", GetType(Double))
        Dim Fila As DataRow = dtIng.NewRow
        Fila("TIPO") = "I"
        Fila("CONCEPTO") = "EFECT"
        Fila("CANTIDAD") = Pagado
        Fila("IMPORTE") = Total
        Fila("STATUS") = "A"
        Fila("REFERENCIA") = ""
        Fila("OBSERVACIONES") = ""
        dtIng.Rows.Add(Fila)

        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
