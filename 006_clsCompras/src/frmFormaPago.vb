''' <summary>
''' Payment-method dialog: the caller sets CreditoPermitido, DesctoContado (a percentage) and Total
''' before showing it, then reads Contado and Credito after it closes. On load it shows the total
''' reduced by the cash discount. When credit isn't permitted, it disables the credit option and
''' preselects cash. Accepting sets the flag for the chosen option, while closing clears both.
''' </summary>
Public Class frmFormaPago
    Public CreditoPermitido As Boolean
    Public Contado As Boolean
    Public Credito As Boolean
    Public DesctoContado As Double
    Public Total As Double

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        ' When credit is allowed, the load handler preselects no option, so the user must pick one
        ' here.
        If optContado.Checked = False And optAfectaCxC.Checked = False Then
            MsgBox("Debes especificar la forma de pago.", vbInformation)
            Exit Sub
        End If

        If optContado.Checked = True Then
            Contado = True
        Else
            Credito = True
        End If
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Contado = False
        Credito = False
        Me.Close()
    End Sub

    Private Sub frmFormaPago_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtDesctoCont.Texto = DesctoContado
        ' For example, Total 200 with DesctoContado 5 displays 200 * (1 - 0.05) = 190.
        txtTotal.Valor = Total * (1 - DesctoContado / 100)

        If CreditoPermitido = False Then
            optAfectaCxC.Enabled = False
            optContado.Checked = True
        End If
    End Sub

    Private Sub optContado_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optContado.CheckedChanged

    End Sub

    Private Sub optAfectaCxC_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optAfectaCxC.CheckedChanged

    End Sub
End Class
