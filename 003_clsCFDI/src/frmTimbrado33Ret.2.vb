' Helpers for a form that prepares CFDI 3.3 data. They load SAT catalogs (CFDI use, tax regime,
' payment methods) from SQL Server into combo boxes, look up SAT product and unit keys and their
' descriptions, and check the line-item grid before stamping. Each database helper opens its own
' connection through clsConexiones, reads with LeerSQL and closes the connection itself.
' ColumnasGrid fills the SAT description columns row by row through DameDescripcion, while
' ValidaSAT separately checks the key cells for DBNull.
Imports clsConexiones
Imports clsProcedures
Imports System.Web
Imports Microsoft.VisualBasic
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports System.Data
Imports QuasaRo

Partial Public Class frmTimbrado33Ret
    Inherits System.Windows.Forms.Form

    Private Shared rutaCertificado As String = "C:\Certificado\aaa010101aaa_csd_03.cer"      'Poner la ruta que van a utilizar para timbrar con su archivo correspondiente
    Private Shared rutaKey As String = "C:\Certificado\aaa010101aaa_csd_03.key"                'Poner la ruta que van a utilizar para timbrar con su archivo correspondiente
    Private Shared passwordKey As String = "PASSWORD_KEY"                          'Poner la clave correspondiente al software timbrar
    ''' <summary>
    ''' Both fields are Shared, so every instance of this form works with the same XmlDocument and
    ''' the same FachadaCfdv33 object.
    ''' </summary>
    Private Shared documento As New XmlDocument
    Private Shared factura As New QuasaRo.FachadaCfdv33

    ''' <summary>
    ''' Walks the items in order and selects the first item equal to Buscar. If nothing matches,
    ''' SelectedIndex keeps its previous value.
    ''' </summary>
    Private Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)

        For i = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(i) Then
                objCombo.SelectedIndex = i
                Exit Sub
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Always four decimals and no thousands separator, for example 1234.5 becomes "1234.5000". The
    ''' decimal mark follows the current culture.
    ''' </summary>
    Public Function FormaTEO(ByVal Cadena As Double) As String

        Return Cadena.ToString("###0.0000")

    End Function

    ''' <summary>
    ''' Single quotes in Codigo are doubled before being placed in the SQL literal. The table is
    ''' inspected after the connection is closed.
    ''' </summary>
    Private Function DameComplemento(ByVal Codigo As String) As tComplemento

        Dim clsConexion As New clsConexiones.clsConexiones, Tabla As DataTable, Retorno As tComplemento
        Dim conexion As New SqlConnection

        Retorno.CLAVEPRODSERV = ""
        Retorno.CLAVEUNIDAD = ""

        clsConexion.Conexion(conexion)

        Tabla = New DataTable
        Tabla = clsConexion.LeerSQL("SELECT CLAVEPRODSERV, CLAVEUNIDAD FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", conexion)

        conexion.Close()

        ' Both keys must be non-null. If either one is DBNull, both fields of the result stay as
        ' empty strings.
        If Tabla.Rows.Count > 0 AndAlso (Not (Tabla(0)(0) Is DBNull.Value) And Not (Tabla(0)(1) Is DBNull.Value)) Then
            Retorno.CLAVEPRODSERV = CStr(Tabla(0)(0))
            Retorno.CLAVEUNIDAD = CStr(Tabla(0)(1))
        End If

        Return Retorno

    End Function

    ''' <summary>
    ''' Runs two independent lookups on one connection. A key with no catalog row leaves its
    ''' description as "", and the other description is unaffected.
    ''' </summary>
    Private Function DameDescripcion(ByVal ClaveSAT As String, ByVal UnidadSAT As String) As tDescripcion

        Dim clsConexion As New clsConexiones.clsConexiones, Tabla As DataTable, Retorno As tDescripcion
        Dim conexion As New SqlConnection

        clsConexion.Conexion(conexion)

        Retorno.DESCRIPCIONCLAVE = ""
        Retorno.DESCRIPCIONUNIDAD = ""

        'Descripción de la CLAVEPRODSERV
        Tabla = New DataTable
        Tabla = clsConexion.LeerSQL("SELECT DESCRIPCION FROM CLAVEPRODSERV WHERE CLAVE='" & Replace(ClaveSAT, "'", "''") & "'", conexion)

        If Tabla.Rows.Count > 0 Then
            Retorno.DESCRIPCIONCLAVE = CStr(Tabla(0)(0))
        End If

        'Descripción de la CLAVEUNIDAD
        Tabla = New DataTable
        Tabla = clsConexion.LeerSQL("SELECT NOMBRE FROM UNIDADES WHERE CLAVE='" & Replace(UnidadSAT, "'", "''") & "'", conexion)

        If Tabla.Rows.Count > 0 Then
            Retorno.DESCRIPCIONUNIDAD = CStr(Tabla(0)(0))
        End If

        conexion.Close()

        Return Retorno

    End Function

    Private Function ColumnasGrid() As Boolean

        Dim ColorEdit As Boolean = True, ColorReadOnly As Boolean = True
        Dim Objeto As tDescripcion, Codigo As String, Descripcion As String, Retorno As Boolean = True

        ' ColorEdit and ColorReadOnly are both True, so every column listed here ends up visible.
        gridPartidas.Columns("CODIGO").Visible = ColorEdit
        gridPartidas.Columns("CANTIDAD").Visible = ColorEdit
        gridPartidas.Columns("UMEDIDA").Visible = ColorEdit

        gridPartidas.Columns("DESCRIPCION").Visible = ColorEdit
        gridPartidas.Columns("PRECIONETO").Visible = ColorEdit

        gridPartidas.Columns("PRECIOSINIMP").Visible = ColorReadOnly
        gridPartidas.Columns("SUBTOTAL").Visible = ColorReadOnly
        gridPartidas.Columns("%DESCTO").Visible = ColorReadOnly
        gridPartidas.Columns("DESCTO").Visible = ColorReadOnly

        gridPartidas.Columns("IEPS").Visible = ColorEdit
        gridPartidas.Columns("IVA").Visible = ColorEdit
        gridPartidas.Columns("TOTAL").Visible = ColorEdit

        gridPartidas.Columns("%IEPS").Visible = ColorEdit
        gridPartidas.Columns("%IVA").Visible = ColorEdit

        gridPartidas.Columns("PRECIOCONDESC").Visible = ColorReadOnly

        For i = 0 To gridPartidas.Rows.Count - 1

            ' Each row costs two database queries through DameDescripcion.
            Objeto = DameDescripcion(gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, i).Value, gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, i).Value)
            gridPartidas.Item(gridPartidas.Columns("DESCRIPCIONSAT").Index, i).Value = Objeto.DESCRIPCIONCLAVE
            gridPartidas.Item(gridPartidas.Columns("UNIDADSAT").Index, i).Value = Objeto.DESCRIPCIONUNIDAD

            ' A row turns red when either key is empty or when a key has no catalog description. A
            ' row can therefore be red and still not make the function return False.
            If gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, i).Value = "" Or gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, i).Value = "" Or gridPartidas.Item(gridPartidas.Columns("DESCRIPCIONSAT").Index, i).Value = "" Or gridPartidas.Item(gridPartidas.Columns("UNIDADSAT").Index, i).Value = "" Then
                gridPartidas.Rows(i).DefaultCellStyle.BackColor = Color.Red
            End If

            Codigo = gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, i).Value
            Descripcion = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, i).Value

            ' Only empty keys make the result False. The loop keeps going, so one message is shown
            ' for each such row.
            If gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, i).Value = "" Or gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, i).Value = "" Then
                MsgBox("No se ha especificado la CLAVEPRODSERV o CLAVEUNIDAD para el código " & Codigo & ", " & Descripcion)
                Retorno = False
            End If

        Next i

        gridPartidas.Refresh()

        Return Retorno

    End Function

    ''' <summary>
    ''' Strips "#" and reads hex digit pairs at positions 1, 3 and 5. For example "#FF8000" gives
    ''' FF, 80 and 00, which become 255, 128 and 0. The channels are held as strings and converted
    ''' when passed to FromArgb.
    ''' </summary>
    Private Function ConvertToRbg(HexColor As String) As Color

        Dim Red As String, Green As String, Blue As String

        HexColor = Replace(HexColor, "#", "")
        Red = Val("&H" & Mid(HexColor, 1, 2))
        Green = Val("&H" & Mid(HexColor, 3, 2))
        Blue = Val("&H" & Mid(HexColor, 5, 2))

        Return Color.FromArgb(Red, Green, Blue)

    End Function

    Private Sub LlenaUSO()

        Dim clsConexion As New clsConexiones.clsConexiones, Tabla As DataTable
        Dim conexion As New SqlConnection, Registro As DataRow, i As Integer

        clsConexion.Conexion(conexion)

        Tabla = New DataTable
        ' The combo box and ClaveUSO are filled in the same order. ClaveUSO(i) matches item i only
        ' if cboUSOCFDI was empty before this call.
        Tabla = clsConexion.LeerSQL("SELECT * FROM USOCFDI ORDER BY CLAVE", conexion)
        i = 0

        For Each Registro In Tabla.Rows
            cboUSOCFDI.Items.Add(Registro("CLAVE") & " " & Registro("DESCRIPCION"))
            ' ReDim Preserve grows the array by one slot each pass and keeps the keys already
            ' stored.
            ReDim Preserve ClaveUSO(i)
            ClaveUSO(i) = Registro("CLAVE")
            i = i + 1
        Next

        ' This reuses the still-open connection, which is closed only after both queries. The
        ' regime combo box has no parallel key array; its items carry the key in brackets instead.
        Tabla = clsConexion.LeerSQL("SELECT * FROM REGIMEN ORDER BY REGIMEN", conexion)
        conexion.Close()

        For Each Registro In Tabla.Rows
            cboRegimen.Items.Add("[" & Registro("REGIMEN") & "] " & Registro("DESCRIPCION"))
        Next

    End Sub

    ''' <summary>
    ''' Same pattern as LlenaUSO. FormaPago(i) holds the CLAVE of cboForma item i, provided cboForma
    ''' starts out empty.
    ''' </summary>
    Private Sub LlenaFormas()

        Dim clsConexion As New clsConexiones.clsConexiones, Tabla As DataTable
        Dim conexion As New SqlConnection, Registro As DataRow, i As Integer

        clsConexion.Conexion(conexion)

        Tabla = New DataTable
        Tabla = clsConexion.LeerSQL("SELECT * FROM METODOS_PAGO ORDER BY CLAVE", conexion)
        conexion.Close()

        i = 0

        For Each Registro In Tabla.Rows
            cboForma.Items.Add(Registro("CLAVE") & " " & Registro("DESCRIPCION"))
            ReDim Preserve FormaPago(i)
            FormaPago(i) = Registro("CLAVE")
            i = i + 1
        Next

    End Sub

    ''' <summary>
    ''' Checks only for DBNull, not for empty strings, so a row can give up to two messages. The
    ''' wait cursor stays on while the whole grid is checked.
    ''' </summary>
    Private Function ValidaSAT() As Boolean

        Dim Codigo As String, Descripcion As String, i As Integer, Total As Long, Retorno As Boolean = True

        Total = gridPartidas.Rows.Count - 1
        Me.Cursor = Cursors.WaitCursor 'para cambiar el cursor 

        For i = 0 To Total

            Codigo = gridPartidas.Item(gridPartidas.Columns("CODIGO").Index, i).Value
            Descripcion = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, i).Value

            ' An empty string passes this test, unlike the check in ColumnasGrid.
            If gridPartidas.Item(gridPartidas.Columns("CLAVEPRODSERV").Index, i).Value Is DBNull.Value Then
                MsgBox("No se ha especificado la CLAVEPRODSERV para el código " & Codigo & ", " & Descripcion)
                Retorno = False
            End If

            If gridPartidas.Item(gridPartidas.Columns("CLAVEUNIDAD").Index, i).Value Is DBNull.Value Then
                MsgBox("No se ha especificado la CLAVEUNIDAD para el código " & Codigo & ", " & Descripcion)
                Retorno = False
            End If

        Next

        Me.Cursor = Cursors.Default

        Return Retorno

    End Function

    ''' <summary>
    ''' Keeps the text after the first "[" and then drops the final character. For example, "[ABC]"
    ''' becomes "ABC" once the closing bracket is removed.
    ''' </summary>
    Private Function DameFolio(ByVal Descripción As String) As String

        Dim Codigo As String

        ' When there is no "[", InStr returns 0 and Mid starts at position 1. In that case the
        ' whole string, minus its last character, is returned.
        Descripción = Mid(Descripción, InStr(Descripción, "[") + 1)
        Codigo = Mid(Descripción, 1, Len(Descripción) - 1)

        Return Codigo

    End Function

End Class
