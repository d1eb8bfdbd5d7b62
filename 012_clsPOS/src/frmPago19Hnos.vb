' Runs a touch-screen payment dialog for one sale. It shows the sale total and collects cash from
' an on-screen keypad, plus card and voucher amounts, and recomputes amount paid, change and
' shortfall after every edit. The caller sets Total, shows the form, then reads the public fields
' after it closes; Contado, Credito or Envio tells which confirm path closed it, and each of the
' three also sets Ok and Imprimir. Load fills the customer list and the parallel Clave array, so
' credit lookups depend on list index matching array index. Key handlers share Boton, Anterior and
' Ultimo with Colorea and the two timers to highlight a key briefly and drop repeated presses.
Imports System.Data.SqlClient

Public Class frmPago19Hnos
    Public Efectivo As Double = 0
    ''' <summary>
    ''' Must be set by the caller before the form loads; Load rounds it and Calculos measures every
    ''' payment against it.
    ''' </summary>
    Public Total As Double
    Public Pago As Double
    Public Cambio As Double
    Public TC As Double = 0
    Public Vales As Double = 0
    Public Password As Boolean = False
    Public Direccion As String
    Public ValorNuero As Double
    Public ValorPassword As String
    Public Ok As Boolean = False
    Public Imprimir As Boolean = False
    ''' <summary>
    ''' Set True only on the credit and delivery paths, never on the plain cash path.
    ''' </summary>
    Public Grande As Boolean
    Public Referencia As String
    Public Cliente As String
    ''' <summary>
    ''' The key currently highlighted; each tick handler shrinks and recolours whatever Boton holds,
    ''' so it is assigned before Colorea or ColoreaBack runs.
    ''' </summary>
    Private Boton As Button
    ''' <summary>
    ''' The key enlarged by the previous Colorea call, shrunk back if tmrColor has not ticked yet,
    ''' so two fast presses do not leave two keys enlarged.
    ''' </summary>
    Private Anterior As Button
    ''' <summary>
    ''' False until the first cash-keypad press, so that press replaces whatever the cash box showed
    ''' instead of appending to it; nothing in this form sets it back to False.
    ''' </summary>
    Private Pres As Boolean = False
    ''' <summary>
    ''' Last character keyed on either keypad; a press of the same character is ignored until a tick
    ''' clears it. Because both keypads share it, pressing 7 on the cash pad and then 7 on the
    ''' address pad within one tick drops the second press.
    ''' </summary>
    Private Ultimo As String
    ''' <summary>
    ''' Customer keys in the same order as lstClientes items, so Clave(i) belongs to list item i.
    ''' </summary>
    Private Clave() As String
    Public Contado As Boolean
    Public Credito As Boolean
    Public Envio As Boolean

    ''' <summary>
    ''' Grows Boton by 2 px on every side (Left and Top -2, Width and Height +4) and paints it
    ''' green; tmrColor_Tick undoes exactly these amounts. If the timer is still running, the
    ''' earlier key was never restored by a tick, so it is shrunk here first.
    ''' </summary>
    Private Sub Colorea()
        If tmrColor.Enabled AndAlso Anterior IsNot Nothing Then
            Anterior.Left = Anterior.Left + 2
            Anterior.Top = Anterior.Top + 2
            Anterior.Width = Anterior.Width - 4
            Anterior.Height = Anterior.Height - 4
            Anterior.BackColor = DefaultBackColor
        End If
        Anterior = Boton
        Boton.Left = Boton.Left - 2
        Boton.Top = Boton.Top - 2
        Boton.Width = Boton.Width + 4
        Boton.Height = Boton.Height + 4
        Boton.BackColor = Color.LightGreen
        tmrColor.Enabled = True

    End Sub
    ''' <summary>
    ''' Same enlargement as Colorea but without restoring Anterior, then puts the caret at the end
    ''' of the address box so typing continues there.
    ''' </summary>
    Private Sub ColoreaPedido()
        Boton.Left = Boton.Left - 2
        Boton.Top = Boton.Top - 2
        Boton.Width = Boton.Width + 4
        Boton.Height = Boton.Height + 4
        Boton.BackColor = Color.LightGreen
        tmrColor.Enabled = True
        txtEnvio.Focus()
        txtEnvio.SelectionStart = Len(txtEnvio.Text)
    End Sub
    ''' <summary>
    ''' Cash-keypad digit pattern shared by the ten digit handlers: the repeat guard, clearing on
    ''' the very first keypad press, appending, then highlighting. The append raises TextChanged,
    ''' which reruns Calculos. For example, with "0.00" shown, the first press of 1 gives "1", and a
    ''' second 1 counts only after the tick clears Ultimo.
    ''' </summary>
    Private Sub btn1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn1.Click
        If Ultimo = "1" Then Exit Sub
        Ultimo = "1"
        If Pres = False Then
            txtEfectivo.Text = ""
            Pres = True
        End If
        txtEfectivo.Text &= "1"
        Boton = btn1
        Colorea()
    End Sub

    Private Sub btn2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn2.Click
        If Ultimo = "2" Then Exit Sub
        Ultimo = "2"
        If Pres = False Then
            txtEfectivo.Text = ""
            Pres = True
        End If
        txtEfectivo.Text &= "2"
        Boton = btn2
        Colorea()
    End Sub

    Private Sub btn3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn3.Click
        If Ultimo = "3" Then Exit Sub
        Ultimo = "3"
        If Pres = False Then
            txtEfectivo.Text = ""
            Pres = True
        End If
        txtEfectivo.Text &= "3"
        Boton = btn3
        Colorea()
    End Sub

    Private Sub btn4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn4.Click
        If Ultimo = "4" Then Exit Sub
        Ultimo = "4"
        If Pres = False Then
            txtEfectivo.Text = ""
            Pres = True
        End If
        txtEfectivo.Text &= "4"
        Boton = btn4
        Colorea()
    End Sub

    Private Sub btn5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn5.Click
        If Ultimo = "5" Then Exit Sub
        Ultimo = "5"
        If Pres = False Then
            txtEfectivo.Text = ""
            Pres = True
        End If
        txtEfectivo.Text &= "5"
        Boton = btn5
        Colorea()
    End Sub

    Private Sub btn6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn6.Click
        If Ultimo = "6" Then Exit Sub
        Ultimo = "6"
        If Pres = False Then
            txtEfectivo.Text = ""
            Pres = True
        End If
        txtEfectivo.Text &= "6"
        Boton = btn6
        Colorea()

    End Sub

    Private Sub btn7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn7.Click
        If Ultimo = "7" Then Exit Sub
        Ultimo = "7"
        If Pres = False Then
            txtEfectivo.Text = ""
            Pres = True
        End If
        txtEfectivo.Text &= "7"
        Boton = btn7
        Colorea()
    End Sub

    Private Sub btn8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn8.Click
        If Ultimo = "8" Then Exit Sub
        Ultimo = "8"
        If Pres = False Then
            txtEfectivo.Text = ""
            Pres = True
        End If
        txtEfectivo.Text &= "8"
        Boton = btn8
        Colorea()
    End Sub

    Private Sub btn9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn9.Click
        If Ultimo = "9" Then Exit Sub
        Ultimo = "9"
        If Pres = False Then
            txtEfectivo.Text = ""
            Pres = True
        End If
        txtEfectivo.Text &= "9"
        Boton = btn9
        Colorea()
    End Sub

    Private Sub btn0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn0.Click
        If Ultimo = "0" Then Exit Sub
        Ultimo = "0"
        If Pres = False Then
            txtEfectivo.Text = ""
            Pres = True
        End If
        txtEfectivo.Text &= "0"
        Boton = btn0
        Colorea()
    End Sub

    ''' <summary>
    ''' Refuses a second decimal point. Like a digit, the first key press clears the box and sets
    ''' Pres.
    ''' </summary>
    Private Sub btnD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnD.Click
        If Ultimo = "." Then Exit Sub
        Ultimo = "."
        If Pres = False Then
            txtEfectivo.Text = ""
            Pres = True
        End If
        ' Ultimo was already set and the box possibly cleared above, so a rejected second point
        ' still blocks another point press until the tick.
        If InStr(txtEfectivo.Text, ".") <> 0 Then Exit Sub
        txtEfectivo.Text &= "."
        Boton = btnD
        Colorea()

    End Sub

    ''' <summary>
    ''' Drops the last character of the cash box, e.g. "12.5" becomes "12."; an empty box stays
    ''' empty. Pres and the highlight are left untouched.
    ''' </summary>
    Private Sub btndel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btndel.Click
        Dim Cadena As String = txtEfectivo.Text

        If (Len(Cadena) > 0) Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        txtEfectivo.Text = Cadena
    End Sub

    Private Sub frmMontoPago_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Rounds to one decimal with the default banker's rounding, so 123.46 becomes 123.5 and
        ' 0.25 becomes 0.2; the box then shows "123.50".
        Total = Math.Round(Total, 1)

        txtMontoVenta.Text = Format(Total, "#,##0.00")
        Dim LeerBD As New clsConexiones.clsConexiones
        Dim ConexionBD As New SqlConnection
        LeerBD.Conexion(ConexionBD)
        Dim TablaTemp As New DataTable
        ' The two excluded keys are left out of the credit list; rows come back ordered by CLAVE,
        ' and that order fixes both the list and Clave.
        TablaTemp = LeerBD.LeerSQL("SELECT NOMBRE, CLAVE FROM CLIENTES WHERE CLAVE NOT IN ('MOSTR','PEDIDO') ORDER BY CLAVE", ConexionBD)
        ConexionBD.Close()
        Dim indice As Integer = 0
        For Each RenglonTemp As DataRow In TablaTemp.Rows
            lstClientes.Items.Add(RenglonTemp.Item(0))
            ' Grows Clave by one slot per row so index i matches the list item just added; with no
            ' rows Clave stays Nothing, but the list is then empty and no credit selection is
            ' possible.
            ReDim Preserve Clave(indice)
            Clave(indice) = CStr(RenglonTemp.Item(1))
            indice = indice + 1
        Next
    End Sub

    ''' <summary>
    ''' Reverses Colorea on Boton, stops the timer and clears Ultimo so the same key can register
    ''' again.
    ''' </summary>
    Private Sub tmrColor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrColor.Tick
        Boton.Left = Boton.Left + 2
        Boton.Top = Boton.Top + 2
        Boton.Width = Boton.Width - 4
        Boton.Height = Boton.Height - 4
        tmrColor.Enabled = False
        Boton.BackColor = DefaultBackColor
        Ultimo = ""
    End Sub

    ''' <summary>
    ''' Recomputes the payment from the three boxes; Val reads only the leading number and gives 0
    ''' for empty text. With Total 150, cash 100, card 20 and vouchers 50, Pago is 170, Cambio 20
    ''' and lblFalta shows -20.00.
    ''' </summary>
    Private Sub Calculos()
        Efectivo = Val(Format(txtEfectivo.Text, ""))
        TC = Val(Format(txtTC.Text, ""))
        Vales = Val(Format(txtVales.Text, ""))
        Pago = Efectivo + TC + Vales

        txtTotal.Text = Format(Pago, "#,##0.00")

        Cambio = Pago - Total
        ' Short payment: with Total 150 and only 100 cash, change is clamped to 0, lblFalta shows
        ' 50.00, and the cash confirm button stays disabled until the payment covers the total.
        If Cambio < 0 Then
            Cambio = 0
            lblFalta.Text = Format(Total - Pago, "#,##0.00")
            btnOkisPrint.Enabled = False
        Else
            lblFalta.Text = Format(Total - Pago, "#,##0.00")
            btnOkisPrint.Enabled = True
        End If
        txtCambio.Text = Format(Cambio, "#,##0.00")
    End Sub

    ''' <summary>
    ''' Ok False tells the caller to drop the payment; Efectivo, Pago and Cambio still hold whatever
    ''' Calculos last computed.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Ok = False
        Me.Close()
    End Sub

    Private Sub txtEfectivo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEfectivo.TextChanged
        Calculos()
    End Sub

    Private Sub txtTC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTC.TextChanged
        Calculos()
    End Sub

    Private Sub txtVales_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVales.TextChanged
        Calculos()
    End Sub

    Private Sub txtEfectivo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEfectivo.LostFocus
        Calculos()
    End Sub

    Private Sub txttc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTC.LostFocus
        Calculos()
    End Sub

    Private Sub txtvales_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVales.LostFocus
        Calculos()
    End Sub

    ''' <summary>
    ''' Quick-amount keys (20 through 1000) replace the whole cash box rather than adding to it, and
    ''' TextChanged recalculates. Pres is not touched, so if no digit key was pressed yet, the next
    ''' digit replaces this amount; otherwise it appends, e.g. 100 then 5 gives "1005".
    ''' </summary>
    Private Sub btn20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn20.Click
        txtEfectivo.Text = "20"
    End Sub

    Private Sub btn50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn50.Click
        txtEfectivo.Text = "50"
    End Sub

    Private Sub btn100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn100.Click
        txtEfectivo.Text = "100"
    End Sub

    Private Sub btn200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn200.Click
        txtEfectivo.Text = "200"
    End Sub

    Private Sub btn500_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn500.Click
        txtEfectivo.Text = "500"
    End Sub

    Private Sub btn1000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1000.Click
        txtEfectivo.Text = "1000"
    End Sub

    ''' <summary>
    ''' Reachable only while Calculos keeps the button enabled, i.e. while Pago is at least Total.
    ''' </summary>
    Private Sub btnOkisPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkisPrint.Click

        If Val(Format(txtEfectivo.Text, "###0.00")) >= 0 Then
            Ok = True
            ' Change is read back from its formatted text with thousands separators removed, since
            ' Val stops at the first comma: "1,234.50" gives 1234.5, but would give 1 without the
            ' Replace.
            Cambio = Val(Replace(Format(txtCambio.Text), ",", ""))
            ' Efectivo keeps the amount typed in the cash box; the sale books the change apart.
            Efectivo = Val(Format(txtEfectivo.Text))
            Imprimir = True
            Contado = True

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Needs a selected customer but, unlike the cash path, does not need the payment to cover the
    ''' total. The selected index picks the key from Clave for modPOS.ClienteCredito, and Referencia
    ''' receives the displayed name.
    ''' </summary>
    Private Sub btnCredito_Click(sender As System.Object, e As System.EventArgs) Handles btnCredito.Click
        If lstClientes.SelectedIndex = -1 Then
            Mensaje.Mensaje("Debes especificar un cliente valiodo.", "", True, False, True)
            Exit Sub
        End If
        If Val(Format(txtEfectivo.Text, "###0.00")) >= 0 Then
            Ok = True
            Grande = True
            Cambio = Val(Replace(Format(txtCambio.Text), ",", ""))
            modPOS.ClienteCredito = Clave(lstClientes.SelectedIndex)
            Referencia = lstClientes.Text
            Credito = True
            Imprimir = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Requires an address of at least five characters: "CALLE" passes, while "AV 1" (four
    ''' characters) shows the message and keeps the form open.
    ''' </summary>
    Private Sub btnEnvio_Click(sender As System.Object, e As System.EventArgs) Handles btnEnvio.Click
        If Len(txtEnvio.Text) < 5 Then
            Mensaje.Mensaje("La dirección de envío no puede ser menor a cinco caracteres", "", True, False, True)
            Exit Sub
        End If
        If Val(Format(txtEfectivo.Text, "###0.00")) >= 0 Then
            Ok = True
            Grande = True
            Cambio = Val(Replace(Format(txtCambio.Text), ",", ""))
            ' As on the cash path, Efectivo keeps the amount typed in the cash box.
            Efectivo = Val(Format(txtEfectivo.Text))
            Direccion = txtEnvio.Text


            Imprimir = True
            Envio = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the full-keyboard dialog with the current address and copies the edited text back only
    ''' when that dialog reports Ok.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        Dim frmTecladoPedidos0 As New frmTecladoPedidos2
        frmTecladoPedidos0.Texto = txtEnvio.Text
        frmTecladoPedidos0.ShowDialog()

        If frmTecladoPedidos0.Ok Then
            txtEnvio.Text = frmTecladoPedidos0.Texto
        End If
    End Sub

    ''' <summary>
    ''' Takes the card amount from the numeric pad dialog; the box is left unchanged when the pad is
    ''' cancelled.
    ''' </summary>
    Private Sub btnTC_Click(sender As System.Object, e As System.EventArgs) Handles btnTC.Click
        Dim frmNum As New frmNumerico19
        frmNum.ShowDialog()
        If frmNum.Ok Then
            txtTC.Text = CStr(frmNum.Valor)
            Calculos()
        End If
    End Sub

    Private Sub btnVales_Click(sender As System.Object, e As System.EventArgs) Handles btnVales.Click
        Dim frmNum As New frmNumerico19
        frmNum.ShowDialog()
        If frmNum.Ok Then
            txtVales.Text = CStr(frmNum.Valor)
            Calculos()
        End If
    End Sub

    ''' <summary>
    ''' Clicking the label clears the card amount; Val of empty text is 0, so the total drops
    ''' accordingly.
    ''' </summary>
    Private Sub lblTC_Click(sender As System.Object, e As System.EventArgs) Handles lblTC.Click
        txtTC.Text = ""
        Calculos()
    End Sub

    Private Sub lblVales_Click(sender As System.Object, e As System.EventArgs) Handles lblVales.Click
        txtVales.Text = ""
        Calculos()
    End Sub

    ''' <summary>
    ''' Address-keyboard letter pattern shared by all letter, digit and comma keys on that pad:
    ''' append to txtEnvio with the same repeat guard and green highlight, but no Pres clearing.
    ''' btnDP appends "D".
    ''' </summary>
    Private Sub btnA_Click(sender As System.Object, e As System.EventArgs) Handles btnA.Click
        If Ultimo = "A" Then Exit Sub
        Ultimo = "A"
        txtEnvio.Text &= "A"
        Boton = btnA
        Colorea()
    End Sub

    Private Sub btnB_Click(sender As System.Object, e As System.EventArgs) Handles btnB.Click
        If Ultimo = "B" Then Exit Sub
        Ultimo = "B"
        txtEnvio.Text &= "B"
        Boton = btnB
        Colorea()
    End Sub

    Private Sub btnC_Click(sender As System.Object, e As System.EventArgs) Handles btnC.Click
        If Ultimo = "C" Then Exit Sub
        Ultimo = "C"
        txtEnvio.Text &= "C"
        Boton = btnC
        Colorea()
    End Sub

    Private Sub btnDP_Click(sender As System.Object, e As System.EventArgs) Handles btnDP.Click
        If Ultimo = "D" Then Exit Sub
        Ultimo = "D"
        txtEnvio.Text &= "D"
        Boton = btnDP
        Colorea()
    End Sub

    Private Sub btnE_Click(sender As System.Object, e As System.EventArgs) Handles btnE.Click
        If Ultimo = "E" Then Exit Sub
        Ultimo = "E"
        txtEnvio.Text &= "E"
        Boton = btnE
        Colorea()
    End Sub

    Private Sub btnF_Click(sender As System.Object, e As System.EventArgs) Handles btnF.Click
        If Ultimo = "F" Then Exit Sub
        Ultimo = "F"
        txtEnvio.Text &= "F"
        Boton = btnF
        Colorea()
    End Sub

    Private Sub btnG_Click(sender As System.Object, e As System.EventArgs) Handles btnG.Click
        If Ultimo = "G" Then Exit Sub
        Ultimo = "G"
        txtEnvio.Text &= "G"
        Boton = btnG
        Colorea()
    End Sub

    Private Sub btnH_Click(sender As System.Object, e As System.EventArgs) Handles btnH.Click
        If Ultimo = "H" Then Exit Sub
        Ultimo = "H"
        txtEnvio.Text &= "H"
        Boton = btnH
        Colorea()
    End Sub

    Private Sub btnI_Click(sender As System.Object, e As System.EventArgs) Handles btnI.Click
        If Ultimo = "I" Then Exit Sub
        Ultimo = "I"
        txtEnvio.Text &= "I"
        Boton = btnI
        Colorea()
    End Sub

    Private Sub btnJ_Click(sender As System.Object, e As System.EventArgs) Handles btnJ.Click
        If Ultimo = "J" Then Exit Sub
        Ultimo = "J"
        txtEnvio.Text &= "J"
        Boton = btnJ
        Colorea()
    End Sub

    Private Sub btnK_Click(sender As System.Object, e As System.EventArgs) Handles btnK.Click
        If Ultimo = "K" Then Exit Sub
        Ultimo = "K"
        txtEnvio.Text &= "K"
        Boton = btnK
        Colorea()
    End Sub

    Private Sub btnL_Click(sender As System.Object, e As System.EventArgs) Handles btnL.Click
        If Ultimo = "L" Then Exit Sub
        Ultimo = "L"
        txtEnvio.Text &= "L"
        Boton = btnL
        Colorea()
    End Sub

    Private Sub btnM_Click(sender As System.Object, e As System.EventArgs) Handles btnM.Click
        If Ultimo = "M" Then Exit Sub
        Ultimo = "M"
        txtEnvio.Text &= "M"
        Boton = btnM
        Colorea()
    End Sub

    Private Sub btnN_Click(sender As System.Object, e As System.EventArgs) Handles btnN.Click
        If Ultimo = "N" Then Exit Sub
        Ultimo = "N"
        txtEnvio.Text &= "N"
        Boton = btnN
        Colorea()
    End Sub

    Private Sub btnÑ_Click(sender As System.Object, e As System.EventArgs) Handles btnÑ.Click
        If Ultimo = "Ñ" Then Exit Sub
        Ultimo = "Ñ"
        txtEnvio.Text &= "Ñ"
        Boton = btnÑ
        Colorea()
    End Sub

    Private Sub btnO_Click(sender As System.Object, e As System.EventArgs) Handles btnO.Click
        If Ultimo = "O" Then Exit Sub
        Ultimo = "O"
        txtEnvio.Text &= "O"
        Boton = btnO
        Colorea()
    End Sub

    Private Sub btnP_Click(sender As System.Object, e As System.EventArgs) Handles btnP.Click
        If Ultimo = "P" Then Exit Sub
        Ultimo = "P"
        txtEnvio.Text &= "P"
        Boton = btnP
        Colorea()
    End Sub

    Private Sub btnQ_Click(sender As System.Object, e As System.EventArgs) Handles btnQ.Click
        If Ultimo = "Q" Then Exit Sub
        Ultimo = "Q"
        txtEnvio.Text &= "Q"
        Boton = btnQ
        Colorea()
    End Sub

    Private Sub btnR_Click(sender As System.Object, e As System.EventArgs) Handles btnR.Click
        If Ultimo = "R" Then Exit Sub
        Ultimo = "R"
        txtEnvio.Text &= "R"
        Boton = btnR
        Colorea()
    End Sub

    Private Sub btnS_Click(sender As System.Object, e As System.EventArgs) Handles btnS.Click
        If Ultimo = "S" Then Exit Sub
        Ultimo = "S"
        txtEnvio.Text &= "S"
        Boton = btnS
        Colorea()
    End Sub

    Private Sub btnT_Click(sender As System.Object, e As System.EventArgs) Handles btnT.Click
        If Ultimo = "T" Then Exit Sub
        Ultimo = "T"
        txtEnvio.Text &= "T"
        Boton = btnT
        Colorea()
    End Sub

    Private Sub btnU_Click(sender As System.Object, e As System.EventArgs) Handles btnU.Click
        If Ultimo = "U" Then Exit Sub
        Ultimo = "U"
        txtEnvio.Text &= "U"
        Boton = btnU
        Colorea()
    End Sub

    Private Sub btnV_Click(sender As System.Object, e As System.EventArgs) Handles btnV.Click
        If Ultimo = "V" Then Exit Sub
        Ultimo = "V"
        txtEnvio.Text &= "V"
        Boton = btnV
        Colorea()
    End Sub

    Private Sub btnW_Click(sender As System.Object, e As System.EventArgs) Handles btnW.Click
        If Ultimo = "W" Then Exit Sub
        Ultimo = "W"
        txtEnvio.Text &= "W"
        Boton = btnW
        Colorea()
    End Sub

    Private Sub btnX_Click(sender As System.Object, e As System.EventArgs) Handles btnX.Click
        If Ultimo = "X" Then Exit Sub
        Ultimo = "X"
        txtEnvio.Text &= "X"
        Boton = btnX
        Colorea()
    End Sub

    Private Sub btnY_Click(sender As System.Object, e As System.EventArgs) Handles btnY.Click
        If Ultimo = "Y" Then Exit Sub
        Ultimo = "Y"
        txtEnvio.Text &= "Y"
        Boton = btnY
        Colorea()
    End Sub

    Private Sub btnZ_Click(sender As System.Object, e As System.EventArgs) Handles btnZ.Click
        If Ultimo = "Z" Then Exit Sub
        Ultimo = "Z"
        txtEnvio.Text &= "Z"
        Boton = btnZ
        Colorea()
    End Sub

    ''' <summary>
    ''' The space key has no repeat guard and does not update Ultimo, so "A", space, "A" within one
    ''' tick drops the second A because Ultimo is still "A".
    ''' </summary>
    Private Sub btnBarra_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra.Click
        txtEnvio.Text &= " "
        Boton = btnBarra
        Colorea()
    End Sub

    ''' <summary>
    ''' Deletes the last address character and flashes the key red through ColoreaBack and
    ''' TmrColorPed rather than tmrColor.
    ''' </summary>
    Private Sub btnBack_Click(sender As System.Object, e As System.EventArgs) Handles btnBack.Click
        Dim Cadena As String = txtEnvio.Text

        If (Len(Cadena) > 0) Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        txtEnvio.Text = Cadena
        Boton = btnBack
        ColoreaBack()

    End Sub

    ''' <summary>
    ''' Mirrors ColoreaBack exactly (+2 position, -1 size), restores the colour from btnMuestra
    ''' instead of the default, and puts the caret back at the end of the address.
    ''' </summary>
    Private Sub TmrColorPed_Tick(sender As System.Object, e As System.EventArgs) Handles TmrColorPed.Tick
        Boton.Left = Boton.Left + 2
        Boton.Top = Boton.Top + 2
        Boton.Width = Boton.Width - 1
        Boton.Height = Boton.Height - 1
        TmrColorPed.Enabled = False
        Boton.BackColor = btnMuestra.BackColor
        txtEnvio.Focus()
        txtEnvio.SelectionStart = Len(txtEnvio.Text)
        Ultimo = ""
    End Sub

    ''' <summary>
    ''' Moves the key 2 px up and left but widens it by only 1 px; TmrColorPed_Tick reverses those
    ''' same amounts, so both methods must be changed together.
    ''' </summary>
    Private Sub ColoreaBack()
        Boton.Left = Boton.Left - 2
        Boton.Top = Boton.Top - 2
        Boton.Width = Boton.Width + 1
        Boton.Height = Boton.Height + 1
        Boton.BackColor = Color.IndianRed
        TmrColorPed.Enabled = True
    End Sub

    ''' <summary>
    ''' Digit keys on the address pad append to txtEnvio and share Ultimo with the cash keypad
    ''' digits.
    ''' </summary>
    Private Sub btnT7_Click(sender As System.Object, e As System.EventArgs) Handles btnT7.Click
        If Ultimo = "7" Then Exit Sub
        Ultimo = "7"
        txtEnvio.Text &= "7"
        Boton = btnT7
        Colorea()
    End Sub

    Private Sub btnT8_Click(sender As System.Object, e As System.EventArgs) Handles btnT8.Click
        If Ultimo = "8" Then Exit Sub
        Ultimo = "8"
        txtEnvio.Text &= "8"
        Boton = btnT8
        Colorea()
    End Sub

    Private Sub btnT9_Click(sender As System.Object, e As System.EventArgs) Handles btnT9.Click
        If Ultimo = "9" Then Exit Sub
        Ultimo = "9"
        txtEnvio.Text &= "9"
        Boton = btnT9
        Colorea()
    End Sub

    Private Sub btnT4_Click(sender As System.Object, e As System.EventArgs) Handles btnT4.Click
        If Ultimo = "4" Then Exit Sub
        Ultimo = "4"
        txtEnvio.Text &= "4"
        Boton = btnT4
        Colorea()
    End Sub

    Private Sub btnT5_Click(sender As System.Object, e As System.EventArgs) Handles btnT5.Click
        If Ultimo = "5" Then Exit Sub
        Ultimo = "5"
        txtEnvio.Text &= "5"
        Boton = btnT5
        Colorea()
    End Sub

    Private Sub btnT6_Click(sender As System.Object, e As System.EventArgs) Handles btnT6.Click
        If Ultimo = "6" Then Exit Sub
        Ultimo = "6"
        txtEnvio.Text &= "6"
        Boton = btnT6
        Colorea()
    End Sub

    Private Sub btnT1_Click(sender As System.Object, e As System.EventArgs) Handles btnT1.Click
        If Ultimo = "1" Then Exit Sub
        Ultimo = "1"
        txtEnvio.Text &= "1"
        Boton = btnT1
        Colorea()
    End Sub

    Private Sub btnT2_Click(sender As System.Object, e As System.EventArgs) Handles btnT2.Click
        If Ultimo = "2" Then Exit Sub
        Ultimo = "2"
        txtEnvio.Text &= "2"
        Boton = btnT2
        Colorea()
    End Sub

    Private Sub btnT3_Click(sender As System.Object, e As System.EventArgs) Handles btnT3.Click
        If Ultimo = "3" Then Exit Sub
        Ultimo = "3"
        txtEnvio.Text &= "3"
        Boton = btnT3
        Colorea()
    End Sub

    Private Sub btnT0_Click(sender As System.Object, e As System.EventArgs) Handles btnT0.Click
        If Ultimo = "0" Then Exit Sub
        Ultimo = "0"
        txtEnvio.Text &= "0"
        Boton = btnT0
        Colorea()
    End Sub

    ''' <summary>
    ''' Mode buttons only switch the visible tab and caption; the flags the caller reads are set by
    ''' the confirm buttons on each tab.
    ''' </summary>
    Private Sub btnContado_Click(sender As System.Object, e As System.EventArgs) Handles btnContado.Click
        TabControl1.SelectedTab = TabPage1
        lbltipo.Text = "Contado"
    End Sub

    Private Sub btnPedido_Click(sender As System.Object, e As System.EventArgs) Handles btnPedido.Click
        TabControl1.SelectedTab = TabPage2
        lbltipo.Text = "Pedido"
    End Sub

    Private Sub btnCreditos_Click(sender As System.Object, e As System.EventArgs) Handles btnCreditos.Click
        TabControl1.SelectedTab = TabPage3
        lbltipo.Text = "Crédito"
    End Sub

    ''' <summary>
    ''' Moves the selection up; with nothing selected (-1) or the first item selected, nothing
    ''' happens.
    ''' </summary>
    Private Sub btnUp_Click(sender As System.Object, e As System.EventArgs) Handles btnUp.Click
        If lstClientes.SelectedIndex > 0 Then
            lstClientes.SelectedIndex = lstClientes.SelectedIndex - 1
        End If
    End Sub

    ''' <summary>
    ''' With nothing selected, -1 is below Count - 1, so the first item gets selected; with an empty
    ''' list, -1 &lt; -1 is false and nothing happens.
    ''' </summary>
    Private Sub btnDown_Click(sender As System.Object, e As System.EventArgs) Handles btnDown.Click
        If lstClientes.SelectedIndex < lstClientes.Items.Count - 1 Then
            lstClientes.SelectedIndex = lstClientes.SelectedIndex + 1
        End If
    End Sub

    ''' <summary>
    ''' Appends a comma to the address, using the same repeat guard as the letter keys.
    ''' </summary>
    Private Sub btnComa_Click(sender As System.Object, e As System.EventArgs) Handles btnComa.Click
        If Ultimo = "," Then Exit Sub
        Ultimo = ","
        txtEnvio.Text &= ","
        Boton = btnComa
        Colorea()
    End Sub
End Class
