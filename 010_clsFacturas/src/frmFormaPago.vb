''' <summary>
''' Lets the user choose cash or credit payment for a sale. The caller sets CreditoPermitido,
''' ContadoPermitido, DesctoContado and Total before showing the form, then reads Contado and
''' Credito after it closes. Load shows the total reduced by the cash discount and may preselect an
''' option. Accepting sets one flag, while closing clears both.
''' </summary>
Public Class frmFormaPago
    Public CreditoPermitido As Boolean
    Public ContadoPermitido As Boolean = True
    Public Contado As Boolean
    Public Credito As Boolean
    Public DesctoContado As Double
    Public Total As Double

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        ' Accept stays open until an option is checked, so acceptance always sets exactly one of
        ' the two flags.
        If optContado.Checked = False And optAfectaCxC.Checked = False Then
            MsgBox("Debes especificar la forma de pago.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If optContado.Checked = True Then
            Me.Contado = True
        Else
            Me.Credito = True
        End If
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        ' Both flags false tells the caller the choice was cancelled.
        Contado = False
        Credito = False
        Me.Close()
    End Sub

    Private Sub frmFormaPago_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtDesctoCont.Texto = CStr(DesctoContado)
        ' DesctoContado is a percentage, so a Total of 200 with a discount of 5 shows 190.
        txtTotal.Valor = Total * (1 - (DesctoContado / 100))
        If CreditoPermitido = False Then
            optAfectaCxC.Enabled = False
            optContado.Checked = True
        End If

        If ContadoPermitido = False Then
            optContado.Enabled = False
        End If

        Dim prmTodasCxC As Boolean

        ' TODASCREDITO is read from Conf.ini in the application folder and defaults to False when
        ' absent.
        prmTodasCxC = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TODASCREDITO", CStr(False)))

        ' Credit is preselected only when it is allowed, so a disabled credit option is never
        ' checked.
        If prmTodasCxC = True And CreditoPermitido = True Then
            optAfectaCxC.Checked = True
        End If
    End Sub

    Private Sub optContado_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optContado.CheckedChanged

    End Sub

    Private Sub optAfectaCxC_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optAfectaCxC.CheckedChanged

    End Sub
End Class
