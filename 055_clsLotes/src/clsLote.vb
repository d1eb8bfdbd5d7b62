''' <summary>
''' Lot capture for an entry of a lot-tracked product (Conf.ini LOTES): asks for the lot number and
''' expiry date and leaves them in Lote.ini beside the exe, section = product code, keys LOTE and
''' CADUCIDAD, where the inventory entry (clsMinv) reads them when the document is saved.
''' </summary>
Public Class clsLote
    Public Sub Lote(ByVal Codigo As String)
        Dim Forma As New frmLote
        Forma.lblCodigo.Text = Codigo
        If Forma.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim Ini As New ClsIni
        Ini.FileName = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "Lote.ini")
        Ini.WriteString(Codigo, "LOTE", Forma.txtLote.Text)
        Ini.WriteString(Codigo, "CADUCIDAD", Forma.dtpCaducidad.Value.ToShortDateString())
    End Sub
End Class
