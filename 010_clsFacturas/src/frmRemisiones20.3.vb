' Builds the remisiones form's document grid and its document selector. ColumnasGrid rebuilds
' every column and reads the VER flag from Conf.ini to show or hide six internal pricing columns.
' It then calls AjustaGrid, which applies saved widths from POS.ini and fixed formats, and always
' hides %IVA, %IEPS and UMED whatever VER says. CargarConf reads the VENTAS/REMISIONES document
' definitions and keeps only those the user may access. It fills cboDocumento and Doctos in step,
' so combo index i and Doctos(i) describe the same document, and then selects the default or
' disables input.
Partial Public Class frmRemisiones20
    Inherits System.Windows.Forms.Form

    Private Sub ColumnasGrid()
        With Grid
            ' Clearing first lets the grid be rebuilt without duplicate columns. The names added
            ' here are the keys that later lookups such as Columns("PRECIO") depend on.
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")

            Dim CANTIDAD As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            ' NullValue only sets what an empty cell displays. Quantity is typed as String, unlike
            ' the Double price columns.
            CANTIDAD.DefaultCellStyle.NullValue = "0"
            CANTIDAD.HeaderText = "CANTIDAD"
            CANTIDAD.Name = "CANTIDAD"
            CANTIDAD.ValueType = Type.GetType("System.String")
            .Columns.Add(CANTIDAD)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            .Columns.Add("UMED", "UMED")

            Dim PRECIO As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            PRECIO.DefaultCellStyle.NullValue = "0.00"
            PRECIO.HeaderText = "PRECIO"
            PRECIO.Name = "PRECIO"
            PRECIO.ValueType = Type.GetType("System.Double")
            .Columns.Add(PRECIO)

            Dim Descuento As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            Descuento.DefaultCellStyle.NullValue = "0"
            Descuento.HeaderText = "%DESCTO"
            Descuento.Name = "%DESCTO"
            Descuento.ValueType = Type.GetType("System.Double")
            .Columns.Add(Descuento)

            Dim IVA As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            IVA.DefaultCellStyle.NullValue = "0"
            IVA.HeaderText = "%IVA"
            IVA.Name = "%IVA"
            IVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(IVA)

            Dim IEPS As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            IEPS.DefaultCellStyle.NullValue = "0"
            IEPS.HeaderText = "%IEPS"
            IEPS.Name = "%IEPS"
            IEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(IEPS)

            Dim TOTAL As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            ' AjustaGrid later replaces this N2 format with "##,##0.00".
            TOTAL.DefaultCellStyle.Format = "N2"
            TOTAL.DefaultCellStyle.NullValue = "0.00"
            TOTAL.HeaderText = "TOTAL"
            TOTAL.Name = "TOTAL"
            TOTAL.ValueType = Type.GetType("System.Double")
            .Columns.Add(TOTAL)

            Dim PRECIO_NETO As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            PRECIO_NETO.DefaultCellStyle.NullValue = "0.00"
            PRECIO_NETO.HeaderText = "PRECIO_NETO"
            PRECIO_NETO.Name = "PRECIO_NETO"
            PRECIO_NETO.ValueType = Type.GetType("System.Double")
            .Columns.Add(PRECIO_NETO)

            .Columns.Add("TIPO", "TIPO")
            .Columns.Add("POLITICA", "POLITICA")

            Dim PP As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            PP.DefaultCellStyle.NullValue = "0.00"
            PP.HeaderText = "PP"
            PP.Name = "PP"
            PP.ValueType = Type.GetType("System.Double")
            .Columns.Add(PP)
            .Columns.Add("CP", "CP")

            Dim CUANTOS As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            CUANTOS.DefaultCellStyle.NullValue = "0.00"
            CUANTOS.HeaderText = "CUANTOS"
            CUANTOS.Name = "CUANTOS"
            CUANTOS.ValueType = Type.GetType("System.Double")
            .Columns.Add(CUANTOS)

            Dim VER As Boolean = False
            ' The default passed is CStr(False), so a missing key yields False and TIPO,
            ' PRECIO_NETO, POLITICA, PP, CP and CUANTOS stay hidden.
            VER = CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "VER", CStr(False)))
            .Columns("TIPO").Visible = VER
            .Columns("PRECIO_NETO").Visible = VER
            .Columns("POLITICA").Visible = VER
            .Columns("PP").Visible = VER
            .Columns("CP").Visible = VER
            .Columns("CUANTOS").Visible = VER

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            AjustaGrid()
            'Inhabilita el ordenamiento de columnas
            Dim Columns As DataGridViewColumn
            For Each Columns In .Columns
                ' Programmatic stops a header click from reordering rows, while code can still
                ' sort.
                Columns.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    Private Sub AjustaGrid()
        Dim Columnas As Integer
        Dim Nombre As String
        Dim Ancho As Integer
        For Columnas = 0 To Grid.Columns.Count - 1
            Nombre = Grid.Columns(Columnas).Name
            ' A column without a key gets -1 and keeps its width. Val reads the leading number, so
            ' a stored "85" sets width 85.
            Ancho = CInt(Val(ObtenerDatosIni(AppPath() + "\POS.ini", "DATOS", Nombre, "-1")))
            If Ancho <> -1 Then
                Grid.Columns(Columnas).Width = Ancho
            End If
        Next

        With Grid
            .Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("%IVA").DefaultCellStyle.Format = "##,##0.00"
            .Columns("%IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("%IEPS").DefaultCellStyle.Format = "##,##0.00"
            .Columns("%IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("%IVA").Visible = False
            .Columns("%IEPS").Visible = False
            .Columns("UMED").Visible = False
        End With
    End Sub

    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        ' The name indexer returns Nothing for an unknown name rather than throwing, so no
        ' exception handling is needed.
        If Grid.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub CargarConf()
        Tipo = "VENTAS"
        Familia = "REMISIONES"

        Dim Renglon As Integer

        Dim oConn As New clsConexiones.clsConexiones
        Dim SQLConn As New SqlClient.SqlConnection

        ' On a failed connection the method returns at once with no message and leaves the combo
        ' unchanged.
        If Not oConn.Conexion(SQLConn) Then
            Return
        End If

        Dim DR As DataRow
        Dim DT As New DataTable
        ' Without an ID column the rows come ordered by CLAVE, which changes which permission
        ' number each row is checked against below.
        If oConn.ExisteColumna("ID", "DEF_DOCTOS") Then
            DT = oConn.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='REMISIONES' ORDER BY ID", SQLConn)
        Else
            DT = oConn.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='REMISIONES' ORDER BY CLAVE", SQLConn)
        End If

        cboDocumento.Items.Clear()
        ' Permission numbers are positional. No is incremented before each check, so the first row
        ' is checked against 807 and the second against 808, whether or not earlier rows were
        ' allowed.
        Dim No = 806
        For Each DR In DT.Rows
            No = No + 1
            If Acceso.Acceso(No, False, "") Then
                cboDocumento.Items.Add(DR(1))
                Doctos(cboDocumento.Items.Count - 1).Clave = CStr(DR(0))
                Doctos(cboDocumento.Items.Count - 1).Descripcion = CStr(DR(1))
            End If
        Next
        Concepto = ""
        ' When editing, Concepto stays empty, so the loop below matches only a document whose
        ' Clave is empty.
        If Not Editar Then
            Concepto = oConn.BuscaDefault(Tipo, Familia, SQLConn)
        End If

        SQLConn.Close()

        For Renglon = 0 To cboDocumento.Items.Count - 1
            If Doctos(Renglon).Clave = Concepto Then
                cboDocumento.SelectedIndex = Renglon
                Return
            End If
        Next

        ' Reached only when no entry matched. An empty default is tested before an empty combo, so
        ' with neither, only the first message shows. A non-empty default matching no accessible
        ' document changes nothing.
        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
            btnAceptar.Enabled = False
        ElseIf cboDocumento.Items.Count = 0 Then
            MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.")
            btnAceptar.Enabled = False
            txtFecha.Enabled = False
            txtCliente.Enabled = False
            cboPrecio.Enabled = False
            cboElaboracion.Enabled = False
            Grid.Enabled = False
            txtVendedor.Enabled = False
            txtObservaciones.Enabled = False
            cboDocumento.Focus()
        End If
    End Sub
End Class
