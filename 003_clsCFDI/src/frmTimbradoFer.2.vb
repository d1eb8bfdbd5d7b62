' Helper routines for a form that prepares invoice line items held in gridPartidas. They look up
' SAT product/service and unit keys and their descriptions in a SQL Server database, fill the
' payment-form, CFDI-use and regime combo boxes, and check that each row has its keys. Each lookup
' opens its own connection through clsConexiones, reads a DataTable with LeerSQL and closes the
' connection, so the rows are read in memory afterwards. ColumnasGrid and ValidaSAT walk every row
' and keep going after a failure, so every missing key is reported before they return False.
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports clsDocto

Partial Public Class frmTimbradoFer
    Inherits System.Windows.Forms.Form


    Shared rutaCertificado As String = "C:\Certificado\aaa010101aaa_csd_03.cer"
    Shared rutaKey As String = "C:\Certificado\aaa010101aaa_csd_03.key"
    Shared passwordKey As String = "PASSWORD_PLACEHOLDER"


    ''' <summary>
    ''' Shared fields, so one XmlDocument and one facade object serve every instance of this form.
    ''' </summary>
    Shared documento As XmlDocument = New XmlDocument()
    Shared factura As QuasaRo.FachadaCfdv33 = New QuasaRo.FachadaCfdv33()


    'DECLARACION DE VARIABLES


    Private Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        ' Selects the first item equal to Buscar; if nothing matches, the current selection is
        ' left as it was.
        Dim ind As Integer
        For ind = 0 To objCombo.Items.Count - 1 Step 1
            If Buscar = objCombo.Items.Item(ind) Then
                objCombo.SelectedIndex = ind
                Exit Sub
            End If
        Next
    End Sub


    Public Function FormaTEO(ByVal Cadena As Double) As String
        ' Four fixed decimals, at least one integer digit and no group separator, so 1234.5 gives
        ' "1234.5000" and 0.12345 rounds to "0.1235".
        Return Cadena.ToString("###0.0000")
    End Function


    Private Function DameComplemento(ByVal Codigo As String) As tComplemento
        Dim CN As New clsConexiones.clsConexiones
        Dim Cnx = New SqlClient.SqlConnection
        Dim RS As DataTable
        Dim comp As tComplemento
        ' Both keys start empty, so a missing code or a null in either column returns two empty
        ' strings rather than one filled key.
        comp.CLAVEPRODSERV = ""
        comp.CLAVEUNIDAD = ""

        CN.Conexion(Cnx)
        RS = New DataTable
        ' Single quotes are doubled so the code can sit inside the quoted SQL literal.
        RS = CN.LeerSQL("SELECT CLAVEPRODSERV, CLAVEUNIDAD FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", Cnx)

        ' The rows are already in the DataTable, so closing before reading them is fine.
        Cnx.Close()

        If RS.Rows.Count > 0 Then
            If RS(0)(0) IsNot DBNull.Value And RS(0)(1) IsNot DBNull.Value Then
                comp.CLAVEPRODSERV = RS(0)(0)
                comp.CLAVEUNIDAD = RS(0)(1)
            End If
        End If

        Return comp
    End Function


    Private Function DameDescripcion(ByVal ClaveSAT As String, ByVal UnidadSAT As String) As tDescripcion
        Dim CN As New clsConexiones.clsConexiones
        Dim Cnx = New SqlClient.SqlConnection
        Dim RS As DataTable
        Dim Desc As tDescripcion
        Desc.DESCRIPCIONCLAVE = ""
        Desc.DESCRIPCIONUNIDAD = ""

        ' Both lookups share one connection; a key with no catalog row leaves its description
        ' empty.
        CN.Conexion(Cnx)
        RS = New DataTable
        RS = CN.LeerSQL("SELECT DESCRIPCION FROM CLAVEPRODSERV WHERE CLAVE='" & Replace(ClaveSAT, "'", "''") & "'", Cnx)
        If RS.Rows.Count > 0 Then
            Desc.DESCRIPCIONCLAVE = RS(0)(0)
        End If

        RS = CN.LeerSQL("SELECT NOMBRE FROM UNIDADES WHERE CLAVE='" & Replace(UnidadSAT, "'", "''") & "'", Cnx)
        If RS.Rows.Count > 0 Then
            Desc.DESCRIPCIONUNIDAD = RS(0)(0)
        End If

        Cnx.Close()

        Return Desc
    End Function


    Private Function ColumnasGrid() As Boolean
        'Todas las columnas

        Dim gridOk As Boolean = True


        Dim Desc As tDescripcion

        Dim blnMuestraCantidades As Boolean
        ' Always True here, so the price, subtotal and discount columns are always shown.
        blnMuestraCantidades = True


        gridPartidas.Columns("CODIGO").Visible = True
        gridPartidas.Columns("CANTIDAD").Visible = True
        gridPartidas.Columns("UMEDIDA").Visible = True
        gridPartidas.Columns("DESCRIPCION").Visible = True
        gridPartidas.Columns("PRECIONETO").Visible = True

        gridPartidas.Columns("PRECIOSINIMP").Visible = blnMuestraCantidades
        gridPartidas.Columns("SUBTOTAL").Visible = blnMuestraCantidades
        gridPartidas.Columns("%DESCTO").Visible = blnMuestraCantidades
        gridPartidas.Columns("DESCTO").Visible = blnMuestraCantidades

        '********* INICIO IMPUESTOS LOCALES
        gridPartidas.Columns("IEPS").Visible = True
        '********* FIN IMPUESTOS LOCALES
        gridPartidas.Columns("IVA").Visible = True
        gridPartidas.Columns("TOTAL").Visible = True

        '********* INICIO IMPUESTOS LOCALES
        gridPartidas.Columns("%IEPS").Visible = True
        '********* FIN IMPUESTOS LOCALES
        gridPartidas.Columns("%IVA").Visible = True
        gridPartidas.Columns("PRECIOCONDESC").Visible = blnMuestraCantidades


        Dim RW As Integer
        ' Calls DameDescripcion once per row, so each row costs a connection and two queries.
        For RW = 0 To gridPartidas.Rows.Count - 1 Step 1
            Desc = DameDescripcion(Convert.ToString(gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, RW).Value), Convert.ToString(gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, RW).Value))
            gridPartidas.Item(gridPartidas.Columns("DESCRIPCIONSAT").Index, RW).Value = Desc.DESCRIPCIONCLAVE
            gridPartidas.Item(gridPartidas.Columns("UNIDADSAT").Index, RW).Value = Desc.DESCRIPCIONUNIDAD

            ' Paints the row red when either key or either looked-up description is empty.
            ' Convert.ToString turns Nothing and DBNull into "", so the key checks catch nulls as
            ' well.
            If Convert.ToString(gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, RW).Value) = "" Or Convert.ToString(gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, RW).Value) = "" Or _
            gridPartidas.Item(gridPartidas.Columns("DESCRIPCIONSAT").Index, RW).Value = "" Or gridPartidas.Item(gridPartidas.Columns("UNIDADSAT").Index, RW).Value = "" Then
                gridPartidas.Rows(RW).DefaultCellStyle.BackColor = Color.Red
            End If

            Dim Codigo As String = gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, RW).Value
            Dim Descripcion As String = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, RW).Value

            ' Only missing keys fail the grid. A key that has no catalog description paints the
            ' row red but still returns True.
            If Convert.ToString(gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, RW).Value) = "" Or Convert.ToString(gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, RW).Value) = "" Then
                MsgBox("No se ha especificado la CLAVEPRODSERV o CLAVEUNIDAD para el código " & Codigo & ", " & Descripcion)
                gridOk = False
            End If

        Next
        gridPartidas.Refresh()
        Return gridOk
    End Function


    Private Function ConvertToRbg(ByVal HexColor As String) As System.Drawing.Color
        ' For "#FF8000" the "#" is removed, then "FF", "80" and "00" go through Val("&H..") as
        ' 255, 128 and 0. The String variables are converted back to integers for FromArgb.
        HexColor = Replace(HexColor, "#", "")

        Dim Rojo As String = Val("&H" & Mid(HexColor, 1, 2))
        Dim Verde As String = Val("&H" & Mid(HexColor, 3, 2))
        Dim Azul As String = Val("&H" & Mid(HexColor, 5, 2))

        Return Drawing.Color.FromArgb(Rojo, Verde, Azul)

    End Function


    Private Sub LlenaUSO()
        Dim CN As New clsConexiones.clsConexiones
        Dim Cnx = New SqlClient.SqlConnection
        Dim RS As DataTable

        CN.Conexion(Cnx)
        Dim rw As DataRow
        RS = New DataTable
        RS = CN.LeerSQL("SELECT * FROM USOCFDI ORDER BY CLAVE", Cnx)
        Dim ind As Integer = 0
        For Each rw In RS.Rows
            cboUSOCFDI.Items.Add(rw.Item("CLAVE") & " " & rw.Item("DESCRIPCION"))
            ' ClaveUSO grows with each row and stays parallel to cboUSOCFDI, so a combo index
            ' finds its key. This holds only while the combo starts empty.
            ReDim Preserve ClaveUSO(ind)
            ClaveUSO(ind) = rw.Item("CLAVE")
            ind = ind + 1
        Next

        RS = CN.LeerSQL("SELECT * FROM REGIMEN ORDER BY REGIMEN", Cnx)

        Cnx.Close()

        For Each rw In RS.Rows
            ' Regime items are shown as "[REGIMEN] DESCRIPCION".
            cboRegimen.Items.Add("[" & rw.Item("REGIMEN") & "] " & rw.Item("DESCRIPCION"))
        Next

    End Sub


    Private Sub LlenaFormas()
        Dim CN As New clsConexiones.clsConexiones
        Dim Cnx = New SqlClient.SqlConnection
        Dim RS As DataTable

        CN.Conexion(Cnx)
        Dim rw As DataRow
        RS = New DataTable
        RS = CN.LeerSQL("SELECT * FROM METODOS_PAGO ORDER BY CLAVE", Cnx)
        Cnx.Close()

        Dim ind As Integer = 0
        For Each rw In RS.Rows
            cboForma.Items.Add(rw.Item("CLAVE") & " " & rw.Item("DESCRIPCION"))
            ' FormaPago is kept parallel to the cboForma items in the same way as ClaveUSO.
            ReDim Preserve FormaPago(ind)
            FormaPago(ind) = rw.Item("CLAVE")
            ind = ind + 1
        Next
    End Sub


    Private Function ValidaSAT() As Boolean
        Dim gridOk As Boolean = True
        Dim I As Long
        Dim Fila As Integer

        I = gridPartidas.Rows.Count - 1
        Me.Cursor = Cursors.WaitCursor
        Dim Codigo As String
        Dim Descripcion As String
        For Fila = 0 To I Step 1
            Codigo = gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, Fila).Value
            Descripcion = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, Fila).Value

            ' Only DBNull counts as missing here, so an empty string passes, unlike in
            ' ColumnasGrid.
            If gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, Fila).Value Is DBNull.Value Then
                MsgBox("No se ha especificado la CLAVEPRODSERV para el código " & Codigo & ", " & Descripcion)
                gridOk = False
            End If


            If gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, Fila).Value Is DBNull.Value Then
                MsgBox("No se ha especificado la CLAVEUNIDAD para el código " & Codigo & ", " & Descripcion)
                gridOk = False
            End If

        Next

        Me.Cursor = Cursors.Default
        Return gridOk

    End Function

    Private Function DameFolio(Descripción As String) As String
        ' Keeps the text after the first "[" and drops the last character. "Serie [F001]" gives
        ' "F001". With no "[", InStr returns 0 and only the last character is removed. For an
        ' empty input the length becomes -1, which Mid rejects with an exception.
        Descripción = Mid(Descripción, InStr(Descripción, "[") + 1)
        Descripción = Mid(Descripción, 1, Len(Descripción) - 1)
        Return Descripción
    End Function

End Class
