' Helpers for the CFDI stamping form. They fill the CFDI-use, tax-regime and payment-form combo
' boxes, read SAT product and unit keys and their descriptions from the database, and check the
' item grid before stamping. LlenaUSO and LlenaFormas fill each combo together with a parallel
' array (ClaveUSO, FormaPago), so a selected combo index also indexes the key array. ColumnasGrid
' calls DameDescripcion once per grid row to fill the SAT description columns and flag incomplete
' rows. BuscaRegimen depends on LlenaUSO having filled cboRegimen first and on RegimenCliente
' already holding the client's regime key.
Option Explicit On

Imports System.Security.Cryptography
Imports System.Math
Imports clsConexiones
Imports clsProcedures
Imports System.Xml.XPath
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports clsMensaje
Imports System.Data.SqlClient
Imports ThoughtWorks.QRCode.Codec
Partial Public Class frmTimbrado40
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects the first item whose text equals Buscar and stops there. If nothing matches,
    ''' SelectedIndex keeps its previous value rather than being cleared.
    ''' </summary>
    Private Sub BuscaEnCombo(objCombo As ComboBox, Buscar As String)
        Dim X As Integer

        For X = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(X) Then
                objCombo.SelectedIndex = X
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Formats with exactly four decimals and at least one integer digit, with no thousands
    ''' separator: 1234.5 gives "1234.5000" and 3.14159 rounds to "3.1416".
    ''' </summary>
    Public Function FormaTEO(ByVal Cadena As Double) As String
        FormaTEO = Cadena.ToString("###0.0000")
    End Function

    ''' <summary>
    ''' Returns the product's SAT product/service key and unit key from INVENTARIO. Both fields stay
    ''' "" when the code is not found or when either column is null, so callers never get one key
    ''' without the other.
    ''' </summary>
    Private Function DameComplemento(ByVal Codigo As String) As tComplemento

        DameComplemento.CLAVEPRODSERV = ""
        DameComplemento.CLAVEUNIDAD = ""

        Dim sCon As New clsConexiones.clsConexiones
        Dim Conexion As New SqlClient.SqlConnection

        sCon.Conexion(Conexion)

        Dim dtb As New DataTable

        ' Single quotes in the code are doubled so that a code containing an apostrophe still
        ' forms a valid SQL literal. The connection is closed right after the read because the
        ' DataTable already holds the rows.
        dtb = sCon.LeerSQL("SELECT CLAVEPRODSERV, CLAVEUNIDAD FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", Conexion)
        Conexion.Close()

        ' AndAlso keeps dtb(0) from being read on an empty result. The inner And requires both
        ' columns to be non-null.
        If dtb.Rows.Count > 0 AndAlso ((dtb(0)(0) IsNot DBNull.Value) And (dtb(0)(1) IsNot DBNull.Value)) Then
            DameComplemento.CLAVEPRODSERV = dtb(0)(0)
            DameComplemento.CLAVEUNIDAD = dtb(0)(1)
        End If


    End Function

    ''' <summary>
    ''' Looks up the catalog description of a SAT product key and the name of a SAT unit key with
    ''' two queries on one connection. Each field defaults to "" when its key has no match, which
    ''' ColumnasGrid treats as a missing description.
    ''' </summary>
    Private Function DameDescripcion(ByVal ClaveSAT As String, ByVal UnidadSAT As String) As tDescripcion



        Dim sCon As New clsConexiones.clsConexiones
        Dim Conexion As New SqlClient.SqlConnection

        sCon.Conexion(Conexion)

        DameDescripcion.DESCRIPCIONCLAVE = ""
        DameDescripcion.DESCRIPCIONUNIDAD = ""

        Dim dtb As New DataTable
        Dim existen As Boolean

        dtb = sCon.LeerSQL("SELECT DESCRIPCION FROM CLAVEPRODSERV WHERE CLAVE='" & Replace(ClaveSAT, "'", "''") & "'", Conexion)
        existen = dtb.Rows.Count > 0
        If existen Then DameDescripcion.DESCRIPCIONCLAVE = dtb(0)(0)

        dtb = sCon.LeerSQL("SELECT NOMBRE FROM UNIDADES WHERE CLAVE='" & Replace(UnidadSAT, "'", "''") & "'", Conexion)
        existen = dtb.Rows.Count > 0
        If existen Then DameDescripcion.DESCRIPCIONUNIDAD = dtb(0)(0)
        Conexion.Close()

    End Function

    ''' <summary>
    ''' Shows the item columns, then fills DESCRIPCIONSAT and UNIDADSAT for every row from the SAT
    ''' catalogs. A row is painted red when any key or description is empty. The result is False if
    ''' at least one row lacks a product or unit key; a missing description alone only colours the
    ''' row.
    ''' </summary>
    Private Function ColumnasGrid() As Boolean

        Dim VisibleFalse As Boolean
        Dim CODIGO As String
        Dim DESCRIPCION As String

        ColumnasGrid = True
        VisibleFalse = True

        gridPartidas.Columns.Item("CODIGO").Visible = True
        gridPartidas.Columns.Item("CANTIDAD").Visible = True
        gridPartidas.Columns.Item("UMEDIDA").Visible = True
        gridPartidas.Columns.Item("DESCRIPCION").Visible = True
        gridPartidas.Columns.Item("PRECIONETO").Visible = True
        gridPartidas.Columns.Item("PRECIOSINIMP").Visible = VisibleFalse
        gridPartidas.Columns.Item("SUBTOTAL").Visible = VisibleFalse
        gridPartidas.Columns.Item("%DESCTO").Visible = VisibleFalse
        gridPartidas.Columns.Item("DESCTO").Visible = VisibleFalse

        gridPartidas.Columns.Item("IEPS").Visible = True
        gridPartidas.Columns.Item("IVA").Visible = True
        gridPartidas.Columns.Item("TOTAL").Visible = True
        gridPartidas.Columns.Item("%IEPS").Visible = True
        gridPartidas.Columns.Item("%IVA").Visible = True
        gridPartidas.Columns.Item("PRECIOCONDESC").Visible = VisibleFalse

        Dim fila As Integer
        Dim Pintar As Boolean
        Dim dsDescripcion As tDescripcion

        ' Each iteration opens a new connection and runs two queries through DameDescripcion, so
        ' the cost grows with the number of rows.
        For fila = 0 To gridPartidas.Rows.Count - 1
            dsDescripcion = DameDescripcion(gridPartidas.Item(gridPartidas.Columns.Item("CLAVEPRODSERV").Index, fila).Value, gridPartidas.Item(gridPartidas.Columns.Item("CLAVEUNIDAD").Index, fila).Value)

            gridPartidas.Item(gridPartidas.Columns.Item("DESCRIPCIONSAT").Index, fila).Value = dsDescripcion.DESCRIPCIONCLAVE
            'desripcion unidad
            gridPartidas.Item(gridPartidas.Columns.Item("UNIDADSAT").Index, fila).Value = dsDescripcion.DESCRIPCIONUNIDAD

            ' Or evaluates all four tests. A key that is present but absent from its catalog
            ' leaves its description "", so the row is still painted red.
            Pintar = ((gridPartidas.Item(gridPartidas.Columns.Item("CLAVEPRODSERV").Index, fila).Value = "") Or
                    (gridPartidas.Item(gridPartidas.Columns.Item("CLAVEUNIDAD").Index, fila).Value = "") Or
                    (gridPartidas.Item(gridPartidas.Columns.Item("DESCRIPCIONSAT").Index, fila).Value = "") Or
                    (gridPartidas.Item(gridPartidas.Columns.Item("UNIDADSAT").Index, fila).Value = ""))

            ' The colour is only ever set here, never cleared. A row painted red stays red after
            ' later calls even if its keys are corrected.
            If Pintar Then gridPartidas.Rows(fila).DefaultCellStyle.BackColor = Color.Red

            CODIGO = gridPartidas.Item(gridPartidas.Columns.Item("CODIGO").Index, fila).Value
            DESCRIPCION = gridPartidas.Item(gridPartidas.Columns.Item("DESCRIPCION").Index, fila).Value

            ' Only the keys themselves fail validation. A separate message box appears for each
            ' offending row, so several bad rows produce several prompts before the method
            ' returns.
            Pintar = (gridPartidas.Item(gridPartidas.Columns.Item("CLAVEPRODSERV").Index, fila).Value = "") Or
                    (gridPartidas.Item(gridPartidas.Columns.Item("CLAVEUNIDAD").Index, fila).Value = "")

            If Pintar Then
                MsgBox("No se ha especificado la CLAVEPRODSERV o CLAVEUNIDAD para el código " & CODIGO & ", " & DESCRIPCION)
                ColumnasGrid = False
            End If

        Next

        ' Repaints the grid so the new descriptions and red rows show at once.
        gridPartidas.Refresh()

        Return ColumnasGrid

    End Function

    ''' <summary>
    ''' Converts "#RRGGBB" or "RRGGBB" into an opaque Color. Example: "#FF8000" becomes "FF8000",
    ''' and the pairs "FF", "80" and "00" read as hex give 255, 128 and 0. The channel values pass
    ''' through String variables and are converted back to integers for FromArgb.
    ''' </summary>
    Private Function ConvertToRbg(ByVal HexColor As String) As Color
        Dim Rojo As String
        Dim Verde As String
        Dim Azul As String


        HexColor = Replace(HexColor, "#", "")

        Rojo = Val("&H" & Mid(HexColor, 1, 2))
        Verde = Val("&H" & Mid(HexColor, 3, 2))
        Azul = Val("&H" & Mid(HexColor, 5, 2))

        Return Color.FromArgb(Rojo, Verde, Azul)


    End Function

    ''' <summary>
    ''' Builds two fixed catalogs in a DataTable. The CFDI-use entries go into cboUSOCFDI as "key
    ''' description", with each key stored in ClaveUSO at the same index. The table is then reused
    ''' for the tax-regime entries, which go into cboRegimen as "[key] description" with no parallel
    ''' array.
    ''' </summary>
    Private Sub LlenaUSO()
        Dim dtb As New DataTable
        Dim Contador As Integer

        Dim fila As DataRow

        dtb.Columns.Add("CLAVE")
        dtb.Columns.Add("DESCRIPCION")


        fila = dtb.NewRow()
        fila("CLAVE") = "G01"
        fila("DESCRIPCION") = "Adquisición de mercancías."
        dtb.Rows.Add(fila)



        fila = dtb.NewRow()
        fila("CLAVE") = "G02"
        fila("DESCRIPCION") = "Devoluciones, descuentos o bonificaciones."
        dtb.Rows.Add(fila)


        fila = dtb.NewRow()
        fila("CLAVE") = "G03"
        fila("DESCRIPCION") = "Gastos en general."
        dtb.Rows.Add(fila)


        fila = dtb.NewRow()
        fila("CLAVE") = "I01"
        fila("DESCRIPCION") = "Construcciones."
        dtb.Rows.Add(fila)


        fila = dtb.NewRow()
        fila("CLAVE") = "I02"
        fila("DESCRIPCION") = "Mobiliario y equipo de oficina por inversiones."
        dtb.Rows.Add(fila)


        fila = dtb.NewRow()
        fila("CLAVE") = "I03"
        fila("DESCRIPCION") = "Equipo de transporte."
        dtb.Rows.Add(fila)


        fila = dtb.NewRow()
        fila("CLAVE") = "I04"
        fila("DESCRIPCION") = "Equipo de computo y accesorios."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "I05"
        fila("DESCRIPCION") = "Dados, troqueles, moldes, matrices y herramental."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "I06"
        fila("DESCRIPCION") = "Comunicaciones telefónicas."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "I07"
        fila("DESCRIPCION") = "Comunicaciones satelitales."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "I08"
        fila("DESCRIPCION") = "Otra maquinaria y equipo."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "D01"
        fila("DESCRIPCION") = "Honorarios médicos, dentales y gastos hospitalarios."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "D02"
        fila("DESCRIPCION") = "Gastos médicos por incapacidad o discapacidad."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "D03"
        fila("DESCRIPCION") = "Gastos funerales."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "D04"
        fila("DESCRIPCION") = "Donativos."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "D05"
        fila("DESCRIPCION") = "Intereses reales efectivamente pagados por créditos hipotecarios (casa habitación)."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "D06"
        fila("DESCRIPCION") = "Aportaciones voluntarias al SAR."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "D07"
        fila("DESCRIPCION") = "Primas por seguros de gastos médicos."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "D08"
        fila("DESCRIPCION") = "Gastos de transportación escolar obligatoria."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "D09"
        fila("DESCRIPCION") = "Depósitos en cuentas para el ahorro, primas que tengan como base planes de pensiones."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "D10"
        fila("DESCRIPCION") = "Pagos por servicios educativos (colegiaturas)."
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "S01"
        fila("DESCRIPCION") = "Sin efectos fiscales."
        dtb.Rows.Add(fila)

        ' The counter starts at 0 so that ClaveUSO(i) matches combo item i. This holds only if
        ' cboUSOCFDI was empty before the call.
        Contador = 0

        For Each fila In dtb.Rows
            cboUSOCFDI.Items.Add(fila("CLAVE") & " " & fila("DESCRIPCION"))
            ' ReDim Preserve grows the array by one slot per entry and keeps the keys already
            ' stored.
            ReDim Preserve ClaveUSO(Contador)
            ClaveUSO(Contador) = fila("CLAVE")
            Contador += 1
        Next
        'serie de claves regimen
        dtb.Columns.Clear()
        ' The table is emptied and given its columns again so the regime catalog can reuse the
        ' same DataTable and row variable.
        dtb.Rows.Clear()
        dtb.Columns.Add("CLAVE")
        dtb.Columns.Add("DESCRIPCION")

        fila = dtb.NewRow()
        fila("CLAVE") = "601"
        fila("DESCRIPCION") = "General de Ley Personas Morales"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "603"
        fila("DESCRIPCION") = "Personas Morales con Fines no Lucrativos"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "605"
        fila("DESCRIPCION") = "Sueldos y Salarios e Ingresos Asimilados a Salarios"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "606"
        fila("DESCRIPCION") = "Arrendamiento"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "607"
        fila("DESCRIPCION") = "Régimen de Enajenación o Adquisición de Bienes"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "608"
        fila("DESCRIPCION") = "Demás ingresos"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "610"
        fila("DESCRIPCION") = "Residentes en el Extranjero sin Establecimiento Permanente en México"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "611"
        fila("DESCRIPCION") = "Ingresos por Dividendos (socios y accionistas)"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "612"
        fila("DESCRIPCION") = "Personas Físicas con Actividades Empresariales y Profesionales"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "614"
        fila("DESCRIPCION") = "Ingresos por intereses"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "615"
        fila("DESCRIPCION") = "Régimen de los ingresos por obtención de premios"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "616"
        fila("DESCRIPCION") = "Sin obligaciones fiscales"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "620"
        fila("DESCRIPCION") = "Sociedades Cooperativas de Producción que optan por diferir sus ingresos"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "621"
        fila("DESCRIPCION") = "Incorporación Fiscal"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "622"
        fila("DESCRIPCION") = "Actividades Agrícolas, Ganaderas, Silvícolas y Pesqueras"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "623"
        fila("DESCRIPCION") = "Opcional para Grupos de Sociedades"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "624"
        fila("DESCRIPCION") = "Coordinados"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "625"
        fila("DESCRIPCION") = "Régimen de las Actividades Empresariales con ingresos a través de Plataformas Tecnológicas"
        dtb.Rows.Add(fila)

        fila = dtb.NewRow()
        fila("CLAVE") = "626"
        fila("DESCRIPCION") = "Régimen Simplificado de Confianza"
        dtb.Rows.Add(fila)

        ' The key is wrapped in brackets. None of the regime descriptions contain digits, so
        ' BuscaRegimen's substring search on a three-digit key can only match the bracketed key.
        For Each fila In dtb.Rows
            cboRegimen.Items.Add("[" & fila("CLAVE") & "] " & fila("DESCRIPCION"))
        Next

    End Sub

    ''' <summary>
    ''' Loads payment forms from METODOS_PAGO ordered by key, using the same pattern as the CFDI-use
    ''' combo: item i shows "key description" and FormaPago(i) holds its key. An empty table adds
    ''' nothing and leaves FormaPago untouched.
    ''' </summary>
    Private Sub LlenaFormas()

        Dim sCon As New clsConexiones.clsConexiones
        Dim Conexion As New SqlClient.SqlConnection

        sCon.Conexion(Conexion)

        Dim dtb As New DataTable

        dtb = sCon.LeerSQL("SELECT * FROM METODOS_PAGO ORDER BY CLAVE", Conexion)
        Conexion.Close()

        Dim Contador As Integer

        Contador = 0

        For Each row As DataRow In dtb.Rows
            cboForma.Items.Add(row("CLAVE") & " " & row("DESCRIPCION"))
            ReDim Preserve FormaPago(Contador)
            FormaPago(Contador) = row("CLAVE")
            Contador += 1
        Next


    End Sub

    ''' <summary>
    ''' Checks every grid row for null product and unit keys and does not stop at the first failure.
    ''' It tests only DBNull, whereas ColumnasGrid tests for empty strings, so the two checks catch
    ''' different cases. The wait cursor stays on for the whole loop.
    ''' </summary>
    Private Function ValidaSAT() As Boolean
        Dim Indice As Integer
        Dim Final As Long

        Dim CODIGO As String
        Dim DESCRIPCION As String

        ValidaSAT = True
        Final = gridPartidas.Rows.Count - 1

        Me.Cursor = Cursors.WaitCursor

        For Indice = 0 To Final

            CODIGO = gridPartidas.Item(gridPartidas.Columns.Item("CODIGO").Index, Indice).Value
            DESCRIPCION = gridPartidas.Item(gridPartidas.Columns.Item("DESCRIPCION").Index, Indice).Value

            If gridPartidas.Item(gridPartidas.Columns.Item("CLAVEPRODSERV").Index, Indice).Value Is DBNull.Value Then
                MsgBox("No se ha especificado la CLAVEPRODSERV para el código " & CODIGO & ", " & DESCRIPCION)
                ValidaSAT = False
            End If

            If gridPartidas.Item(gridPartidas.Columns.Item("CLAVEUNIDAD").Index, Indice).Value Is DBNull.Value Then
                MsgBox("No se ha especificado la CLAVEUNIDAD para el código " & CODIGO & ", " & DESCRIPCION)
                ValidaSAT = False
            End If

        Next

        Me.Cursor = Cursors.Default

    End Function


    ''' <summary>
    ''' Returns the text after the first "[" with its last character removed, which assumes the text
    ''' ends with "]". Example: "Factura [A]" becomes "A]" and then "A". Without a "[", InStr
    ''' returns 0, so the whole text is kept and only its last character is dropped.
    ''' </summary>
    Private Function DameFolio(Descripción As String) As String

        Descripción = Mid(Descripción, InStr(Descripción, "[") + 1)
        Descripción = Mid(Descripción, 1, Len(Descripción) - 1)
        DameFolio = Descripción

    End Function

    ''' <summary>
    ''' Puts into txtRegimenCliente the first regime item that contains RegimenCliente and returns
    ''' at once. An empty RegimenCliente, or a key not found in cboRegimen, falls through to the
    ''' message and disables btnAceptar. This must run after LlenaUSO has filled the regime combo.
    ''' </summary>
    Private Sub BuscaRegimen()
        Dim Indice As Integer
        Dim Elemento As String

        For Indice = 0 To cboRegimen.Items.Count - 1
            Elemento = cboRegimen.Items(Indice)
            If RegimenCliente <> "" AndAlso InStr(Elemento, RegimenCliente) > 0 Then
                txtRegimenCliente.Texto = Elemento
                Exit Sub
            End If
        Next
        MsgBox("No se ha especificado el régimen del cliente")
        btnAceptar.Enabled = False
    End Sub

End Class
