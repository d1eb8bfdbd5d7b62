''' <summary>
''' Works out a net price by adding an IEPS percentage to a cost, then an IVA percentage on that
''' result. Leaving any of the three input boxes recomputes the net box. Callers set CostoBase
''' before showing the form and read OK afterwards; accepting also copies the net into auxValorDbl.
''' </summary>
Public Class frmCalculadoraIEPS
    Public OK As Boolean
    Private IEPS As Double
    Private IVA As Double
    Private Costo As Double
    Public CostoBase As Double

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        OK = False
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        OK = True
        auxValorDbl = txtNeto.Valor
        Me.Close()
    End Sub

    Private Sub txtCosto_Load(sender As System.Object, e As System.EventArgs) Handles txtCosto.Load

    End Sub

    Private Sub Costos()
        IVA = txtIVA.Valor
        IEPS = txtIEPS.Valor
        Costo = txtCosto.Valor
        Dim neto As Double
        ' The taxes compound: cost 100 with IEPS 8 and IVA 16 gives 100 × 1.08 = 108, then 108 ×
        ' 1.16 = 125.28.
        neto = Costo * (1 + (IEPS / 100))
        neto = neto * (1 + (IVA / 100))
        txtNeto.Valor = neto
    End Sub

    Private Sub txtCosto_txtLostFocus() Handles txtCosto.txtLostFocus
        Costos()
    End Sub

    Private Sub txtIVA_txtLostFocus() Handles txtIVA.txtLostFocus
        Costos()
    End Sub


    Private Sub txtIEPS_txtLostFocus() Handles txtIEPS.txtLostFocus
        Costos()
    End Sub

    Private Sub frmCalculadoraIEPS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter (character 13) is swallowed and resent as Tab, so it moves focus to the next
        ' control.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            ' Enviar la tecla Tab.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmCalculadoraIEPS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the cost is seeded here; the net box stays unset until an input box loses focus.
        txtCosto.Valor = CostoBase
    End Sub

    Private Sub txtIEPS_Load(sender As System.Object, e As System.EventArgs) Handles txtIEPS.Load

    End Sub
End Class
