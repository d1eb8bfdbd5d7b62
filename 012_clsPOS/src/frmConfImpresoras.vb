' Lets the user choose two printers and, for each, a set of product lines from the LINEAS table,
' keeping the choices in Conf.ini under the DATOS section. On load, both printer combos get the
' installed printers and both list boxes get every line ordered by ORDEN. The saved keys
' IMPRESORA1/2 and LINEAS1/2 then restore the earlier choices. Accept writes all four keys back
' and closes, while Close leaves the file untouched.
Imports System
Imports System.Windows.Forms
Imports System.Data

Imports clsConexiones
Imports clsProcedures
Imports System.Drawing.Printing

Public Class frmConfImpresoras

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Selects the first item whose value equals Buscar and stops there; if nothing matches, the
    ''' combo keeps its current selection.
    ''' </summary>
    Public Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)

        Dim i As Integer

        For i = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(i) Then
                objCombo.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    Private Sub frmImprimeLineas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strFile, Lineas1, Lineas2 As String
        Dim objCnn As clsConexiones.clsConexiones

        ' Both combos get the same printers in the same order, so index 0 means the same printer
        ' in each.
        For I As Integer = 0 To PrinterSettings.InstalledPrinters.Count - 1
            Dim impresora As String
            impresora = PrinterSettings.InstalledPrinters.Item(I)
            cboImpresora.Items.Add(impresora)
            cboImpresora2.Items.Add(impresora)
        Next

        strFile = modPOS.AppPath & "\Conf.ini"

        Lineas1 = modPOS.ObtenerDatosIni(strFile, "DATOS", "LINEAS1", "")
        Lineas2 = modPOS.ObtenerDatosIni(strFile, "DATOS", "LINEAS2", "")

        Dim Imp As String = modPOS.ObtenerDatosIni(strFile, "DATOS", "IMPRESORA1", "")
        ' An empty saved value falls back to the first installed printer; a saved name that is no
        ' longer installed matches nothing and leaves the combo as loaded.
        If Len(Imp) > 0 Then
            BuscaEnCombo(cboImpresora, Imp)
        Else
            cboImpresora.SelectedIndex = 0
        End If

        Imp = modPOS.ObtenerDatosIni(strFile, "DATOS", "IMPRESORA2", "")
        If Len(Imp) > 0 Then
            BuscaEnCombo(cboImpresora2, Imp)
        Else
            cboImpresora2.SelectedIndex = 0
        End If

        objCnn = New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection

        ' Conexion is handed the new connection, and LeerSQL reads through that same object, which
        ' is closed once the lists are filled.
        objCnn.Conexion(Cnn)
        Dim Rs As New DataTable
        Rs = objCnn.LeerSQL("SELECT LINEA, ORDEN FROM LINEAS ORDER BY ORDEN", Cnn)
        ' Conta is the index of the item just added, since each row is added to both lists in
        ' query order, so SetSelected marks that same item.
        Dim Conta As Integer = 0
        For Each R As DataRow In Rs.Rows
            lstLineas1.Items.Add(R(0))
            lstLineas2.Items.Add(R(0))
            ' The saved value is that quoted list without its outer quotes, so they are put back and
            ' a line counts as chosen when its name appears in it between quotes.
            If InStr("'" & Lineas1 & "'", "'" & R(0).ToString & "'") > 0 Then lstLineas1.SetSelected(Conta, True)
            If InStr("'" & Lineas2 & "'", "'" & R(0).ToString & "'") > 0 Then lstLineas2.SetSelected(Conta, True)
            Conta = Conta + 1
        Next
        Cnn.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim strFile As String
        Dim i As Integer

        strFile = modPOS.AppPath & "\Conf.ini"

        Dim selItems As String = ""
        For i = 0 To lstLineas1.Items.Count - 1
            ' Choosing PAN and CAFE builds 'PAN','CAFE', before the trim below.
            If lstLineas1.GetSelected(i) Then selItems = selItems & "'" & lstLineas1.Items(i).ToString & "',"
        Next
        ' Drops the outer quotes and the trailing comma, so choosing PAN and CAFE saves PAN','CAFE, which
        ' clsTermica.ImprimeComanda80Dos quotes into IN('PAN','CAFE'). With nothing selected, the key is written empty.
        If Len(selItems) > 0 Then selItems = Mid(selItems, 2, Len(selItems) - 3)
        modPOS.EscribirDatosIni(strFile, "DATOS", "LINEAS1", selItems)
        modPOS.EscribirDatosIni(strFile, "DATOS", "IMPRESORA1", cboImpresora.Text)

        selItems = ""
        For i = 0 To lstLineas2.Items.Count - 1
            If lstLineas2.GetSelected(i) Then selItems = selItems & "'" & lstLineas2.Items(i).ToString & "',"
        Next
        ' Same trimming as for LINEAS1, applied to the second printer's lines.
        If Len(selItems) > 0 Then selItems = Mid(selItems, 2, Len(selItems) - 3)
        modPOS.EscribirDatosIni(strFile, "DATOS", "LINEAS2", selItems)
        modPOS.EscribirDatosIni(strFile, "DATOS", "IMPRESORA2", cboImpresora2.Text)

        modPOS.Mensaje.Mensaje("Configuración realizada con éxito", "", True, False, True)
        Me.Close()
    End Sub
End Class
