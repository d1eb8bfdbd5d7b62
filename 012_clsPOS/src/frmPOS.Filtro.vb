''' <summary>
''' Handlers of the keyboard POS. Filtro (Quanolia) picks tickets in frmFiltro (ArregloID,
''' CuantosArr) and Anterior/Siguiente step through them (Actual), each shown as the ticket look-up shows one;
''' the form's Paint applies the note buttons' permissions as POS 2024's does; a resize lets tmrSplit put the
''' notes panel back at the width saved in Tema.ini.
''' </summary>
Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    Private Sub btnFiltro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFiltro.Click
        If txtTotal.Valor > 0 And Editar = False Then
            Mensaje.Mensaje("No puedes consultar un ticket mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If
        Dim F As New frmFiltro
        F.ShowDialog()
        If Not F.Ok Then Exit Sub
        Actual = 1
        MuestraFiltrada()
    End Sub

    Private Sub btnAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnt.Click
        If Actual <= 1 Then Exit Sub
        Actual -= 1
        MuestraFiltrada()
    End Sub

    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click
        If Actual >= CuantosArr Then Exit Sub
        Actual += 1
        MuestraFiltrada()
    End Sub

    Private Sub MuestraFiltrada()
        Editar = True
        ID = ArregloID(Actual)
        CargarNota(ID)
        btnAnt.Enabled = Actual > 1
        btnSig.Enabled = Actual < CuantosArr
    End Sub

    Private Sub frmPOS_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' A collection till keeps the note buttons its Load disabled.
        If Editar Or TIPOCAJA = "COBROS" Then Exit Sub
        CongelaNotas()
    End Sub

    Private Sub frmPOS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        tmrSplit.Enabled = True
    End Sub

    Private Sub tmrSplit_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSplit.Tick
        tmrSplit.Enabled = False
        Dim Ancho As Integer = modPOS.ObtenerDatosIni(AppPath() & "\Tema.ini", "PANEL", "ANCHO", 120)
        If Ancho > SplitContainer1.Panel1MinSize And Ancho < SplitContainer1.Width - SplitContainer1.Panel2MinSize Then SplitContainer1.SplitterDistance = Ancho
    End Sub

    Private Sub txtPago_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPago.Load

    End Sub

End Class
