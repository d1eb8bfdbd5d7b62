''' <summary>
''' Shows an on-screen keyboard for typing a customer name and picking it from a filtered list.
''' Letter, space and backspace buttons edit txtBuscar, and each press briefly enlarges and colours
''' the pressed key until the one-shot TmrColor tick restores it. On load the form reads every
''' non-null NOMBRE from CLIENTES into Nombres, and each text change refills lstNombres with the
''' names that contain the typed text. The caller can put starting text in Texto before showing the
''' form. Afterwards it reads Ok, and Texto is replaced with the typed text only when Ok is pressed.
''' </summary>
Public Class frmQWERTY
    Public Ok As Boolean = False, Texto As String
    Public Buscar As Boolean, CampoBuscar As String, TablaBuscar As String
    ''' <summary>
    ''' Ultimo holds the last letter typed while its highlight is still showing, and Crecido is the
    ''' button that is currently enlarged; both are cleared or undone by the timer tick.
    ''' </summary>
    Private Boton As Button, Ultimo As String, Crecido As Button
    ''' <summary>
    ''' Nombres is a cache of customer names filled once in Load and scanned on every keystroke;
    ''' only its Nombre field is ever assigned.
    ''' </summary>
    Private Nombres() As sNombres
    ''' <summary>
    ''' NoCambia, while True, makes txtBuscar_TextChanged skip refiltering so that the text can be
    ''' changed without rebuilding the list.
    ''' </summary>
    Public NoCambia As Boolean = False
    Private Structure sNombres
        Public Clave As String
        Public Nombre As String
    End Structure
#Region "Botones"
    Private Sub btnA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnA.Click
        ' The same letter is ignored until the timer tick clears Ultimo, so pressing A twice
        ' quickly adds only one A. Typing A, B, A adds all three, because B replaces Ultimo.
        If Ultimo = "A" Then Exit Sub
        Ultimo = "A"
        txtBuscar.Text = txtBuscar.Text + "A"
        Boton = btnA
        Colorea()
    End Sub

    Private Sub btnB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnB.Click
        If Ultimo = "B" Then Exit Sub
        Ultimo = "B"
        txtBuscar.Text = txtBuscar.Text + "B"
        Boton = btnB
        Colorea()
    End Sub

    Private Sub btnC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnC.Click
        If Ultimo = "C" Then Exit Sub
        Ultimo = "C"
        txtBuscar.Text = txtBuscar.Text + "C"
        Boton = btnC
        Colorea()
    End Sub

    Private Sub btnD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD.Click
        If Ultimo = "D" Then Exit Sub
        Ultimo = "D"
        txtBuscar.Text = txtBuscar.Text + "D"
        Boton = btnD
        Colorea()
    End Sub

    Private Sub btnE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE.Click
        If Ultimo = "E" Then Exit Sub
        Ultimo = "E"
        txtBuscar.Text = txtBuscar.Text + "E"
        Boton = btnE
        Colorea()
    End Sub

    Private Sub btnF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF.Click
        If Ultimo = "F" Then Exit Sub
        Ultimo = "F"
        txtBuscar.Text = txtBuscar.Text + "F"
        Boton = btnF
        Colorea()
    End Sub

    Private Sub btnG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnG.Click
        If Ultimo = "G" Then Exit Sub
        Ultimo = "G"
        txtBuscar.Text = txtBuscar.Text + "G"
        Boton = btnG
        Colorea()
    End Sub

    Private Sub btnH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnH.Click
        If Ultimo = "H" Then Exit Sub
        Ultimo = "H"
        txtBuscar.Text = txtBuscar.Text + "H"
        Boton = btnH
        Colorea()
    End Sub

    Private Sub btnI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnI.Click
        If Ultimo = "I" Then Exit Sub
        Ultimo = "I"
        txtBuscar.Text = txtBuscar.Text + "I"
        Boton = btnI
        Colorea()
    End Sub

    Private Sub btnJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJ.Click
        If Ultimo = "J" Then Exit Sub
        Ultimo = "J"
        txtBuscar.Text = txtBuscar.Text + "J"
        Boton = btnJ
        Colorea()
    End Sub

    Private Sub btnK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnK.Click
        If Ultimo = "K" Then Exit Sub
        Ultimo = "K"
        txtBuscar.Text = txtBuscar.Text + "K"
        Boton = btnK
        Colorea()
    End Sub

    Private Sub btnL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnL.Click
        If Ultimo = "L" Then Exit Sub
        Ultimo = "L"
        txtBuscar.Text = txtBuscar.Text + "L"
        Boton = btnL
        Colorea()
    End Sub

    Private Sub btnM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM.Click
        If Ultimo = "M" Then Exit Sub
        Ultimo = "M"
        txtBuscar.Text = txtBuscar.Text + "M"
        Boton = btnM
        Colorea()
    End Sub

    Private Sub btnN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnN.Click
        If Ultimo = "N" Then Exit Sub
        Ultimo = "N"
        txtBuscar.Text = txtBuscar.Text + "N"
        Boton = btnN
        Colorea()
    End Sub

    Private Sub btnÑ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnÑ.Click
        If Ultimo = "Ñ" Then Exit Sub
        Ultimo = "Ñ"
        txtBuscar.Text = txtBuscar.Text + "Ñ"
        Boton = btnÑ
        Colorea()
    End Sub

    Private Sub btnO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnO.Click
        If Ultimo = "O" Then Exit Sub
        Ultimo = "O"
        txtBuscar.Text = txtBuscar.Text + "O"
        Boton = btnO
        Colorea()
    End Sub

    Private Sub btnP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnP.Click
        If Ultimo = "P" Then Exit Sub
        Ultimo = "P"
        txtBuscar.Text = txtBuscar.Text + "P"
        Boton = btnP
        Colorea()
    End Sub

    Private Sub btnQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQ.Click
        If Ultimo = "Q" Then Exit Sub
        Ultimo = "Q"
        txtBuscar.Text = txtBuscar.Text + "Q"
        Boton = btnQ
        Colorea()
    End Sub

    Private Sub btnR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnR.Click
        If Ultimo = "R" Then Exit Sub
        Ultimo = "R"
        txtBuscar.Text = txtBuscar.Text + "R"
        Boton = btnR
        Colorea()
    End Sub

    Private Sub btnS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS.Click
        If Ultimo = "S" Then Exit Sub
        Ultimo = "S"
        txtBuscar.Text = txtBuscar.Text + "S"
        Boton = btnS
        Colorea()
    End Sub

    Private Sub btnT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnT.Click
        If Ultimo = "T" Then Exit Sub
        Ultimo = "T"
        txtBuscar.Text = txtBuscar.Text + "T"
        Boton = btnT
        Colorea()
    End Sub

    Private Sub btnU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnU.Click
        If Ultimo = "U" Then Exit Sub
        Ultimo = "U"
        txtBuscar.Text = txtBuscar.Text + "U"
        Boton = btnU
        Colorea()
    End Sub

    Private Sub btnV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnV.Click
        If Ultimo = "V" Then Exit Sub
        Ultimo = "V"
        txtBuscar.Text = txtBuscar.Text + "V"
        Boton = btnV
        Colorea()
    End Sub

    Private Sub btnW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnW.Click
        If Ultimo = "W" Then Exit Sub
        Ultimo = "W"
        txtBuscar.Text = txtBuscar.Text + "W"
        Boton = btnW
        Colorea()
    End Sub

    Private Sub btnX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnX.Click
        If Ultimo = "X" Then Exit Sub
        Ultimo = "X"
        txtBuscar.Text = txtBuscar.Text + "X"
        Boton = btnX
        Colorea()
    End Sub

    Private Sub btnY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnY.Click
        If Ultimo = "Y" Then Exit Sub
        Ultimo = "Y"
        txtBuscar.Text = txtBuscar.Text + "Y"
        Boton = btnY
        Colorea()
    End Sub

    Private Sub btnZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZ.Click
        If Ultimo = "Z" Then Exit Sub
        Ultimo = "Z"
        txtBuscar.Text = txtBuscar.Text + "Z"
        Boton = btnZ
        Colorea()
    End Sub

    Private Sub ColoreaBack()
        ' A key that is still enlarged is shrunk back first, so at most one key is grown at a time
        ' and no key grows twice. For example, Left 10 and Width 50 become 8 and 54 here, and
        ' Encoge returns them to 10 and 50.
        If TmrColor.Enabled Then Encoge(Crecido)
        Boton.Left = Boton.Left - 2
        Boton.Top = Boton.Top - 2
        Boton.Width = Boton.Width + 4
        Boton.Height = Boton.Height + 4
        Boton.BackColor = Color.IndianRed
        Crecido = Boton
        TmrColor.Enabled = True
    End Sub

    Private Sub Colorea()
        ' Restores the previous key before growing this one; when Crecido and Boton are the same
        ' button, the shrink and grow cancel out.
        If TmrColor.Enabled Then Encoge(Crecido)
        Boton.Left = Boton.Left - 2
        Boton.Top = Boton.Top - 2
        Boton.Width = Boton.Width + 4
        Boton.Height = Boton.Height + 4
        Boton.BackColor = Color.LightGreen
        Crecido = Boton
        TmrColor.Enabled = True
    End Sub

    ''' <summary>
    ''' Exactly undoes the 2-pixel-per-side growth done by Colorea and ColoreaBack and resets the
    ''' default colour.
    ''' </summary>
    Private Sub Encoge(ByVal Tecla As Button)
        Tecla.Left = Tecla.Left + 2
        Tecla.Top = Tecla.Top + 2
        Tecla.Width = Tecla.Width - 4
        Tecla.Height = Tecla.Height - 4
        Tecla.BackColor = Button.DefaultBackColor
    End Sub

#End Region

    ''' <summary>
    ''' At this point Boton and Crecido are the same button, because both colouring routines set
    ''' them together. Disabling the timer makes it fire once per press, and clearing Ultimo lets
    ''' the same letter be typed again.
    ''' </summary>
    Private Sub TmrColor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrColor.Tick
        Boton.Left = Boton.Left + 2
        Boton.Top = Boton.Top + 2
        Boton.Width = Boton.Width - 4
        Boton.Height = Boton.Height - 4
        TmrColor.Enabled = False
        Boton.BackColor = Button.DefaultBackColor
        Ultimo = ""
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Ok = True
        Texto = txtBuscar.Text
        Me.Close()
    End Sub

    ''' <summary>
    ''' The space key never sets Ultimo, so repeated spaces are all accepted. A letter typed just
    ''' before the space still blocks that same letter until the tick, so A, space, A quickly gives
    ''' "A ".
    ''' </summary>
    Private Sub btnBarra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra.Click
        txtBuscar.Text = txtBuscar.Text + " "
        Boton = btnBarra
        Colorea()
    End Sub

    Private Sub btnEsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEsc.Click
        ' Texto keeps whatever the caller put in it, so a cancelled form returns the original
        ' text.
        Ok = False
        Me.Close()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Dim Texto As String
        Texto = Me.txtBuscar.Text
        ' On empty text nothing is removed, and the red highlight still shows.
        If Len(Texto) > 0 Then
            ' Mid with a length of Len-1 keeps everything but the last character, so "ANA" becomes
            ' "AN".
            Texto = Mid(Texto, 1, Len(Texto) - 1)
        End If
        Me.txtBuscar.Text = Texto
        Boton = btnBack
        ColoreaBack()
    End Sub

    Private Sub frmQWERTY_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection is closed in the Finally block even if LeerSQL throws; the returned
        ' DataTable is then read after closing.
        Dim ADO As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        ADO.Conexion(Cnn)
        Dim Dr As DataRow
        Dim dt As New DataTable
        Dim Cont As Integer
        Dim Valores As New AutoCompleteStringCollection
        Try
            dt = ADO.LeerSQL("SELECT NOMBRE FROM CLIENTES ORDER BY NOMBRE", Cnn)
        Finally
            Cnn.Close()
        End Try
        ' Gives Nombres at least one element so that UBound in txtBuscar_TextChanged works when
        ' CLIENTES returns no rows.
        ReDim Preserve Nombres(0)
        Cont = 0
        For Each Dr In dt.Rows
            ' Cont only advances on non-null names, so a null row's slot is reused by the next
            ' row. For the rows ANA, NULL, LUIS the array ends as {ANA, LUIS}. A trailing null
            ' leaves one extra slot with no name.
            ReDim Preserve Nombres(Cont)
            If Dr(0) Is DBNull.Value Then
            Else
                Nombres(Cont).Nombre = Dr(0)
                Cont += 1
            End If
        Next
        ' Must run after Nombres is filled, because setting the text raises TextChanged, which
        ' builds the list from Nombres.
        txtBuscar.Text = Texto
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Dim Cont As Integer
        Dim Busca As String
        ' Skips the rebuild while lstNombres_Click copies a chosen name into the box.
        If NoCambia = True Then Exit Sub

        Busca = txtBuscar.Text
        lstNombres.Items.Clear()
        For Cont = 0 To UBound(Nombres)
            ' InStr returns the 1-based position of Busca or 0, and any non-zero value counts as a
            ' match. So "AN" lists both "ANA" and "JUAN", and empty text lists every stored name.
            If InStr(Nombres(Cont).Nombre, Busca) Then
                lstNombres.Items.Add(Nombres(Cont).Nombre)
            End If
        Next
        If lstNombres.Items.Count > 0 Then
            ' Preselects the first match so that btnUp and btnDown have a starting point.
            lstNombres.SetSelected(0, True)
        End If
    End Sub

    Private Sub lstNombres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstNombres.Click
        ' Without the guard, copying the chosen name would refilter the list down to names
        ' containing it, and the other matches would disappear.
        NoCambia = True
        txtBuscar.Text = lstNombres.Text
        NoCambia = False
    End Sub

    Private Sub lstNombres_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstNombres.SelectedIndexChanged

    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim Cual As Integer
        ' Moving needs at least two items; at index 0 the selection stays put.
        If lstNombres.Items.Count > 1 Then
            Cual = lstNombres.SelectedIndex
            If Cual > 0 Then
                lstNombres.SetSelected(Cual - 1, True)
            End If
        End If
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim Cual As Integer
        If lstNombres.Items.Count > 1 Then
            Cual = lstNombres.SelectedIndex
            ' If nothing is selected, SelectedIndex is -1, so this selects the first item; on the
            ' last item nothing changes.
            If Cual < lstNombres.Items.Count - 1 Then
                lstNombres.SetSelected(Cual + 1, True)
            End If
        End If

    End Sub
End Class
