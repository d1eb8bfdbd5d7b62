' Helpers for the Vidrios screen's grid of lines and its combos. Every lookup opens its own
' connection through clsConexiones, reads a table with LeerSQL and closes it before returning, so
' no connection is shared between calls. ColumnasGrid walks every grid row, filling the SAT
' descriptions through DameDescripcion and turning rows red when a key or description is empty.
' LlenaUSO and LlenaFormas fill the combos together with the ClaveUSO and FormaPago arrays, whose
' indexes match the combo items only if the combos start empty.
Imports System.Xml
Imports System.IO.MemoryStream
Imports ThoughtWorks

' The Vidrios screen's helpers (line SAT keys and descriptions, catalogue combos, colours, amounts): the same ones frmTimbrado33 (3.3) has.
Partial Public Class frmTimbrado33Vidrios

    ''' <summary>
    ''' Returns both SAT keys of an inventory code, or both empty when the code is not found or
    ''' either column is null, so a half-filled item yields no keys at all; single quotes in the
    ''' code are doubled before being put in the query.
    ''' </summary>
    Private Function DameComplemento(Codigo As String) As tComplemento
        Dim Conn As New clsConexiones.clsConexiones, SQLConn As New SqlClient.SqlConnection
        Dim DT As New DataTable, FilaDT As DataRow
        Dim Complemento As tComplemento

        Complemento.CLAVEPRODSERV = ""
        Complemento.CLAVEUNIDAD = ""

        Conn.Conexion(SQLConn)

        DT = New DataTable
        DT = Conn.LeerSQL("SELECT CLAVEPRODSERV, CLAVEUNIDAD FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", SQLConn)
        SQLConn.Close()

        If DT.Rows.Count > 0 AndAlso (DT(0)(0) IsNot DBNull.Value And DT(0)(1) IsNot DBNull.Value) Then
            Complemento.CLAVEPRODSERV = DT(0)(0)
            Complemento.CLAVEUNIDAD = DT(0)(1)
        End If

        Return Complemento
    End Function

    ''' <summary>
    ''' Returns False when any row lacks CLAVEPRODSERV or CLAVEUNIDAD, showing one message box per
    ''' such row; rows that have both keys but no description found are painted red without making
    ''' the result False.
    ''' </summary>
    Private Function ColumnasGrid() As Boolean
        Dim Descripcion As tDescripcion, NoReg As Integer, Codigo As String, Art As String
        Dim NoError As Boolean = True

        ColumnasGrid = True
        With gridPartidas
            .Columns!CODIGO.Visible = True
            .Columns!CANTIDAD.Visible = True
            .Columns!UMEDIDA.Visible = True
            .Columns!DESCRIPCION.Visible = True
            .Columns!PRECIONETO.Visible = True
            ' ColumnasGrid here reads the function's own return variable, set to True just above,
            ' so these columns end up visible.
            .Columns!PRECIOSINIMP.Visible = ColumnasGrid
            .Columns!SUBTOTAL.Visible = ColumnasGrid
            .Columns("%DESCTO").Visible = ColumnasGrid
            .Columns!DESCTO.Visible = ColumnasGrid
            .Columns!IEPS.Visible = True
            .Columns!IVA.Visible = True
            .Columns!TOTAL.Visible = True
            .Columns("%IEPS").Visible = True
            .Columns("%IVA").Visible = True
            .Columns!PRECIOCONDESC.Visible = ColumnasGrid

            'Para todos los registros del grid
            For i As Integer = 0 To gridPartidas.Rows.Count - 1
                'Buscamos la descripción de la ClaveSat y UnidadSat
                Descripcion = DameDescripcion(gridPartidas(.Columns!CLAVEPRODSERV.Index, i).Value, gridPartidas(.Columns!CLAVEUNIDAD.Index, i).Value)
                ' Each row costs two queries through DameDescripcion, each on a fresh connection.
                gridPartidas(.Columns!DESCRIPCIONSAT.Index, i).Value = Descripcion.DESCRIPCIONCLAVE
                gridPartidas(.Columns!UNIDADSAT.Index, i).Value = Descripcion.DESCRIPCIONUNIDAD

                'Si no hay claveprodsrv o claveunidad los marcamos en rojo 
                If gridPartidas(.Columns!CLAVEPRODSERV.Index, i).Value = "" Or gridPartidas(.Columns!CLAVEUNIDAD.Index, i).Value = "" Or gridPartidas(.Columns!DESCRIPCIONSAT.Index, i).Value = "" Or gridPartidas(.Columns!UNIDADSAT.Index, i).Value = "" Then gridPartidas.Rows(i).DefaultCellStyle.BackColor = Color.Red

                Codigo = gridPartidas(.Columns!CODIGO.Index, i).Value
                Art = gridPartidas(.Columns!DESCRIPCION.Index, i).Value
                If gridPartidas(.Columns!CLAVEPRODSERV.Index, i).Value = "" Or gridPartidas(.Columns!CLAVEUNIDAD.Index, i).Value = "" Then
                    MsgBox("No se ha especificado la CLAVEPRODSERV o CLAVEUNIDAD para el código " & Codigo & ", " & Art)
                    NoError = False
                End If
            Next
            gridPartidas.Refresh()
        End With
        Return NoError

    End Function

    ''' <summary>
    ''' Reads "#RRGGBB" two hex digits at a time; "#FF8000" gives red 255, green 128, blue 0.
    ''' </summary>
    Private Function ConvertToRbg(ByVal HexColor As String) As System.Drawing.Color
        Dim sRed As String
        Dim sGreen As String
        Dim sBlue As String


        Dim intRed As Integer
        Dim intGreen As Integer
        Dim intBlue As Integer


        HexColor = Replace(HexColor, "#", "")

        sRed = Val("&H" & Mid(HexColor, 1, 2))
        sGreen = Val("&H" & Mid(HexColor, 3, 2))
        sBlue = Val("&H" & Mid(HexColor, 5, 2))


        intRed = CInt(sRed)
        intGreen = CInt(sGreen)
        intBlue = CInt(sBlue)

        Return Color.FromArgb(intRed, intGreen, intBlue)
    End Function

    ''' <summary>
    ''' ClaveUSO(I) holds the key of combo item I, so a SelectedIndex of cboUSOCFDI maps straight to
    ''' its key; regimes are listed as "[601] description" with no parallel array.
    ''' </summary>
    Private Sub LlenaUSO()
        Dim Conn As New clsConexiones.clsConexiones, SQLConn As New SqlClient.SqlConnection
        Conn.Conexion(SQLConn)

        Dim DT As New DataTable, I As Integer
        DT = Conn.LeerSQL("SELECT * FROM USOCFDI ORDER BY CLAVE", SQLConn)
        I = 0

        For Each fila As DataRow In DT.Rows
            cboUSOCFDI.Items.Add(fila("CLAVE") & " " & fila("DESCRIPCION"))
            ' ReDim Preserve per row grows the array by one while keeping the keys already stored.
            ReDim Preserve ClaveUSO(I)
            ClaveUSO(I) = fila("CLAVE")
            I += 1
        Next

        DT = Conn.LeerSQL("SELECT * FROM REGIMEN ORDER BY REGIMEN", SQLConn)
        SQLConn.Close()

        For Each fila As DataRow In DT.Rows
            cboRegimen.Items.Add("[" & fila("REGIMEN") & "] " & fila("DESCRIPCION"))
        Next

    End Sub

    ''' <summary>
    ''' FormaPago(I) holds the key of cboForma item I, the same pairing LlenaUSO keeps.
    ''' </summary>
    Private Sub LlenaFormas()
        Dim Conn As New clsConexiones.clsConexiones, SQLConn As New SqlClient.SqlConnection
        Conn.Conexion(SQLConn)

        Dim DT As New DataTable, I As Integer
        DT = Conn.LeerSQL("SELECT * FROM METODOS_PAGO ORDER BY CLAVE", SQLConn)
        SQLConn.Close()
        I = 0

        For Each fila As DataRow In DT.Rows
            cboForma.Items.Add(fila("CLAVE") & " " & fila("DESCRIPCION"))
            ReDim Preserve FormaPago(I)
            FormaPago(I) = fila("CLAVE")
            I += 1
        Next

    End Sub

    ''' <summary>
    ''' Selects the first item whose whole text equals Buscar; with no match the current selection
    ''' stays as it was.
    ''' </summary>
    Private Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        For I = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(I) Then
                objCombo.SelectedIndex = I
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Takes the text after the first "[" and drops the last character: "Serie A [123]" gives
    ''' "123". Without "[", InStr returns 0, so only the last character is dropped.
    ''' </summary>
    Private Function DameFolio(ByVal Descripción As String) As String
        Descripción = Mid(Descripción, InStr(Descripción, "[") + 1)
        Descripción = Mid(Descripción, 1, Len(Descripción) - 1)
        DameFolio = Descripción
    End Function

    ''' <summary>
    ''' Four decimals and at least one integer digit, with no thousands separator: 1234.5 gives
    ''' "1234.5000"; the decimal separator follows the current culture.
    ''' </summary>
    Public Function FormaTEO(ByVal Cadena As Double) As String
        Return Cadena.ToString("###0.0000")
    End Function

    ''' <summary>
    ''' Both descriptions start empty and stay so when their key is not found in CLAVEPRODSERV or
    ''' UNIDADES; both lookups share one connection.
    ''' </summary>
    Private Function DameDescripcion(ClaveSAT As String, UnidadSAT As String) As tDescripcion
        Dim Conn As New clsConexiones.clsConexiones, SQLConn As New SqlClient.SqlConnection
        Dim DT As New DataTable, FilaDT As DataRow
        Dim Descripcion As tDescripcion

        Conn.Conexion(SQLConn)

        Descripcion.DESCRIPCIONCLAVE = ""
        Descripcion.DESCRIPCIONUNIDAD = ""

        DT = New DataTable
        DT = Conn.LeerSQL("SELECT DESCRIPCION FROM CLAVEPRODSERV WHERE CLAVE='" & Replace(ClaveSAT, "'", "''") & "'", SQLConn)
        If DT.Rows.Count > 0 Then Descripcion.DESCRIPCIONCLAVE = DT.Rows(0)(0)

        DT = Conn.LeerSQL("SELECT NOMBRE FROM UNIDADES WHERE CLAVE='" & Replace(UnidadSAT, "'", "''") & "'", SQLConn)
        If DT.Rows.Count > 0 Then
            Descripcion.DESCRIPCIONUNIDAD = DT.Rows(0)(0)
        End If
        SQLConn.Close()
        Return Descripcion
    End Function

End Class
