' Lists a chosen vendor's open credit charges with the payments already applied to them, lets the
' user enter a new payment per charge, posts those payments in one database transaction and prints
' either an assignment sheet or a payment receipt. btnMostrar_Click fills the grid from CXC and
' CLIENTES, btnAbonar adds the editable ABONO column, and the grid's edit events keep each payment
' within its row's balance and keep txtAbonos totalled. btnAceptar_Click writes an ABONOS header,
' one ABONOS_DET row per grid row and a CxC movement per paid charge, and commits only if all of
' them succeed. Printing copies the grid into Imp and pages through it using the shared ContadorI,
' Pagina and SuperTotal fields, so those must be reset before each print job.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsPOS.modPOS
Imports clsCxC.clsCxC

Public Class frmReporteVendedor
    ''' <summary>
    ''' 0 prints the assignment sheet (PrintNordavio). It is set to 1 once payments are committed,
    ''' which switches printing to the receipt (prinJalviro).
    ''' </summary>
    Private OpcionImpresion As Integer = 0
    ''' <summary>
    ''' Sum of the unpaid balances of all listed charges, rebuilt by btnMostrar_Click and shown in
    ''' txtSaldo; it is not rounded, unlike each row's SALDO cell.
    ''' </summary>
    Private TCargo As Double
    Private TAbono As Double
    ' The two patterns GeneraVentaCredito sets before calling EncriptarCadena (modEncriptar).
    Private patron_busqueda As String
    Private Patron_encripta As String

    ''' <summary>
    ''' Vendor keys parallel to cboCobrador's items: index 0 is the blank entry and has no key, so
    ''' Clave(n) is the key of the vendor shown at combo index n.
    ''' </summary>
    Private Clave() As String
    ''' <summary>
    ''' Snapshot of the grid taken by btnImprimir_Click, read by both PrintPage handlers so that
    ''' printing does not depend on the grid's cell values.
    ''' </summary>
    Private Imp() As Renglon
    ''' <summary>
    ''' strFecha holds the posting time for the printed headers; strID holds the ABONOS ID returned
    ''' when the payments are saved.
    ''' </summary>
    Private strFecha, strID As String
    ''' <summary>
    ''' Bound to the current editing text box by Grid_EditingControlShowing so that its KeyPress
    ''' event reaches cellTextBox_KeyPress.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Index of the first Imp row that the next printed page starts from; a PrintPage handler
    ''' advances it when it breaks the page.
    ''' </summary>
    Private ContadorI As Integer
    ''' <summary>
    ''' Running total across all printed pages, either of balances (assignment sheet) or of payments
    ''' (receipt); printed only after the last row.
    ''' </summary>
    Private SuperTotal As Double = 0
    Private Pagina As Integer = 1
    ''' <summary>
    ''' One printed line; Abono is filled only after the payments are posted, and SaldoFinal is not
    ''' set anywhere in this class.
    ''' </summary>
    Private Structure Renglon
        Dim Nombre As String
        Dim Fecha As Date
        Dim Ref As String
        Dim Cargo As Double
        Dim Saldo As Double
        Dim Abono1 As Double
        Dim Abono2 As Double
        Dim ABono3 As Double
        Dim SaldoFinal As Double
        Dim Abono As Double
    End Structure
    ''' <summary>
    ''' ImprimeTexto treats only Derecha specially; any other value draws the text from its left
    ''' point.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum

    Private Sub btnMostrar_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click
        ' Index 0 is the blank entry added in the Load handler and has no vendor key.
        If cboCobrador.SelectedIndex = 0 Then
            Mensaje.Mensaje("Debes seleccionar un vendedor", "", True, False, True)
            cboCobrador.Focus()
            Exit Sub
        End If
        ' Unsettled charges (TCARGO=1, SALDADO=0) for the selected vendor, ordered by client name
        ' so that each client's charges are adjacent, which the grouping at the name check relies
        ' on.
        Dim SQL As String = "SELECT        TOP (100) PERCENT dbo.CXC.FECHA, dbo.CXC.CARGO, dbo.CXC.ABONO, dbo.CLIENTES.CLAVE, " & _
                                                     " dbo.CLIENTES.NOMBRE, dbo.CXC.REFERENCIA, CXC.ID, CXC.CONCEPTO " & _
                            " FROM dbo.CXC INNER JOIN " & _
                                 "    dbo.CLIENTES ON dbo.CXC.CLIENTE = dbo.CLIENTES.CLAVE " & _
                                " WHERE  dbo.CXC.VENDEDOR = '" & Replace(Clave(cboCobrador.SelectedIndex), "'", "''") & "' AND TCARGO=1 AND SALDADO=0" & _
                                 " ORDER BY dbo.CLIENTES.NOMBRE"

        Dim clsConexiones As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        ' The same open connection is reused for every DameAbono call in the loop below and is
        ' closed only after the loop ends.
        clsConexiones.Conexion(cnx)
        Dim Tabla As New DataTable
        Tabla = clsConexiones.LeerSQL(SQL, cnx)

        Dim RenglonAbono As DataRow
        Dim Nombre As String = ""
        Dim Renglon As Integer
        Dim TablaAbono As DataTable
        ' Clearing the grid and TCargo lets the user show the list again without rows or totals
        ' piling up.
        Grid.Rows.Clear()
        TCargo = 0
        For Each R As DataRow In Tabla.Rows
            Grid.Rows.Add()
            Renglon = Grid.Rows.Count - 1
            Dim RenglonCargo As Integer = Renglon
            ' The client name is written only on the first charge of each client, so the grid
            ' reads as one group per client; later rows of that client keep CLIENTE empty.
            If Nombre = "" Then
                Nombre = R("NOMBRE")
                Grid.Item("CLAVE", Renglon).Value = R("CLAVE")
                Grid.Item("CLIENTE", Renglon).Value = R("NOMBRE")
            Else
                If Nombre <> R("NOMBRE") Then
                    Nombre = R("NOMBRE")
                    Grid.Item("CLAVE", Renglon).Value = R("CLAVE")
                    Grid.Item("CLIENTE", Renglon).Value = R("NOMBRE")
                End If
            End If
            Grid.Item("CLAVE", Renglon).Value = R("CLAVE")
            Grid.Item("ID", Renglon).Value = R("ID")
            Grid.Item("FECHA", Renglon).Value = R("FECHA")
            Grid.Item("CARGO", Renglon).Value = R("CARGO")
            Grid.Item("REF", Renglon).Value = R("REFERENCIA")
            ' Payments already applied to this charge, matched by its REFERENCIA.
            TablaAbono = DameAbono(R("REFERENCIA"), cnx, clsConexiones)
            Dim I As Integer = 1
            Dim Suma As Double = 0
            For Each RA As DataRow In TablaAbono.Rows
                Suma = Suma + Math.Abs(RA("MOVIMIENTO"))
                ' Places each payment in the next of the three ABONO columns; when a fourth one
                ' arrives it adds a continuation row with ID 0 and restarts at ABONO1. For
                ' example, five payments fill ABONO1 to ABONO3 on the charge row and ABONO1 and
                ' ABONO2 on one continuation row.
                Do
                    If I = 1 Then
                        ' Payments whose CONCEPTO is MERMA are shaded red, but they still reduce
                        ' the balance like any other payment.
                        If RA("CONCEPTO") = "MERMA" Then
                            Grid.Item("ABONO1", Renglon).Style.BackColor = Color.Red
                        End If
                        Grid.Item("ABONO1", Renglon).Value = Math.Abs(RA("MOVIMIENTO"))
                        ' Zeroing the other two columns on the first payment leaves a charge
                        ' without payments with all three cells still Nothing, which the grid
                        ' shows as "0" through NullValue.
                        Grid.Item("ABONO2", Renglon).Value = 0
                        Grid.Item("ABONO3", Renglon).Value = 0
                        Exit Do
                    ElseIf I = 2 Then
                        If RA("CONCEPTO") = "MERMA" Then
                            Grid.Item("ABONO2", Renglon).Style.BackColor = Color.Red
                        End If
                        Grid.Item("ABONO2", Renglon).Value = Math.Abs(RA("MOVIMIENTO"))
                        Exit Do
                    ElseIf I = 3 Then
                        If RA("CONCEPTO") = "MERMA" Then
                            Grid.Item("ABONO3", Renglon).Style.BackColor = Color.Red
                        End If
                        Grid.Item("ABONO3", Renglon).Value = Math.Abs(RA("MOVIMIENTO"))
                        Exit Do
                    ElseIf I > 3 Then
                        ' A continuation row has ID 0, so Grid_CellBeginEdit refuses payment edits
                        ' on it and btnAceptar_Click posts no CxC movement for it.
                        Grid.Rows.Add()
                        Renglon = Grid.Rows.Count - 1
                        Grid.Item("ID", Renglon).Value = 0
                        Grid.Item("CLAVE", Renglon).Value = ""
                        Grid.Item("CLIENTE", Renglon).Value = ""
                        Grid.Item("REF", Renglon).Value = ""
                        Grid.Item("ABONO1", Renglon).Value = 0
                        Grid.Item("ABONO2", Renglon).Value = 0
                        Grid.Item("ABONO3", Renglon).Value = 0
                        I = 1
                    End If
                Loop
                I = I + 1
            Next
            ' The balance goes on the charge's own row even when its payments spilled onto
            ' continuation rows; Math.Abs ignores the sign stored in MOVIMIENTO. For example,
            ' CARGO 1000 with payments of 300 and 200 gives SALDO 500.
            Grid.Item("SALDO", RenglonCargo).Value = Math.Round(R("CARGO") - Suma, 2)
            TCargo = TCargo + R("CARGO") - Suma
        Next
        cnx.Close()
        txtSaldo.Valor = TCargo
        btnAbonar.Enabled = True
    End Sub
    ''' <summary>
    ''' Returns the payment rows (TABONO=1) that share the given reference, read through the
    ''' caller's open connection.
    ''' </summary>
    Private Function DameAbono(Ref As String, cnx As SqlClient.SqlConnection, cls As clsConexiones.clsConexiones) As DataTable
        Dim SQL As String = "SELECT * FROM CXC WHERE REFERENCIA='" & Replace(Ref, "'", "''") & "' AND TABONO=1"
        Return cls.LeerSQL(SQL, cnx)
    End Function
    ''' <summary>
    ''' Builds the grid columns in code, then loads the vendor list; the typed FECHA column and the
    ''' NullValue of the ABONO columns control how those cells display.
    ''' </summary>
    Private Sub frmReporteVendedor_Load(sender As Object, e As EventArgs) Handles Me.Load
        Grid.Columns.Add("ID", "ID")
        Grid.Columns.Add("CLIENTE", "CLIENTE")
        Grid.Columns.Add("CLAVE", "CLAVE")

        Dim colFECHA As New DataGridViewTextBoxColumn
        colFECHA.ValueType = GetType(Date)
        colFECHA.HeaderText = "FECHA"
        colFECHA.Name = "FECHA"
        Grid.Columns.Add(colFECHA)

        Grid.Columns.Add("REF", "REF")

        Dim colCARGO As New DataGridViewTextBoxColumn
        colCARGO.HeaderText = "CARGO"
        colCARGO.Name = "CARGO"
        Grid.Columns.Add(colCARGO)

        Dim colABONO As New DataGridViewTextBoxColumn
        colABONO.DefaultCellStyle.NullValue = "0"
        colABONO.HeaderText = "ABONO"
        colABONO.Name = "ABONO1"
        Grid.Columns.Add(colABONO)

        Dim colABONO2 As New DataGridViewTextBoxColumn
        colABONO2.DefaultCellStyle.NullValue = "0"
        colABONO2.HeaderText = "ABONO"
        colABONO2.Name = "ABONO2"
        Grid.Columns.Add(colABONO2)

        Dim colABONO3 As New DataGridViewTextBoxColumn
        colABONO3.DefaultCellStyle.NullValue = "0"
        colABONO3.HeaderText = "ABONO"
        colABONO3.Name = "ABONO3"
        Grid.Columns.Add(colABONO3)

        Dim colSALDO As New DataGridViewTextBoxColumn
        colSALDO.HeaderText = "SALDO"
        colSALDO.Name = "SALDO"
        Grid.Columns.Add(colSALDO)

        Grid.Columns("ABONO1").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("ABONO2").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("ABONO3").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Grid.Columns("FECHA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Dim clsConexiones As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        clsConexiones.Conexion(cnx)
        Dim Tabla As New DataTable
        Tabla = clsConexiones.LeerSQL("SELECT CLAVE, NOMBRE FROM VENDEDORES ORDER BY NOMBRE", cnx)
        cnx.Close()

        Dim I As Integer = 0
        ' The blank first entry makes index 0 mean "no vendor selected", which btnMostrar_Click
        ' rejects.
        cboCobrador.Items.Add("")
        For Each R As DataRow In Tabla.Rows
            cboCobrador.Items.Add(R("NOMBRE"))
            I = I + 1
            ' Clave grows one slot per vendor, leaving Clave(0) unassigned for the blank entry.
            ReDim Preserve Clave(I)
            Clave(I) = R("CLAVE")
        Next
        cboCobrador.SelectedIndex = 0

        ' Sorting is disabled because it would separate continuation rows from their charge and
        ' break the client grouping that printing depends on.
        For Each c As DataGridViewColumn In Grid.Columns
            c.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' ID and CLAVE stay in the grid because editing, posting and printing read them.
        Grid.Columns("ID").Visible = False
        Grid.Columns("CLAVE").Visible = False
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enters payment mode: adds the yellow ABONO column that the edit handlers check for, and
    ''' locks the vendor, show and print buttons so the listed charges cannot change before posting.
    ''' The button disables itself, so the column is added only once.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles btnAbonar.Click
        Dim colABONO As New DataGridViewTextBoxColumn
        colABONO.DefaultCellStyle.NullValue = "0"
        colABONO.HeaderText = "ABONO"
        colABONO.Name = "ABONO"
        Grid.Columns.Add(colABONO)

        Grid.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ABONO").DefaultCellStyle.BackColor = Color.Yellow

        lblAbonos.Enabled = True
        txtAbonos.Enabled = True

        btnAbonar.Enabled = False
        btnAceptar.Enabled = True

        cboCobrador.Enabled = False
        btnMostrar.Enabled = False
        btnImprimir.Enabled = False
    End Sub
#Region "SOLO NUMEROS POSITIVOS"
    Private Sub cellTextBox_KeyPress(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles cellTextBox.KeyPress
        Dim c As Char
        c = e.KeyChar
        ' An apostrophe typed in any edited cell is replaced with a minus sign.
        If c = "'" Then
            e.KeyChar = "-"
        End If
    End Sub
    Private Sub Grid_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        ' Only ABONO cells on charge rows (ID above 0) are editable; every other column and every
        ' continuation row cancels the edit.
        If Grid.Columns(e.ColumnIndex).Name = "ABONO" And Val(Grid.Item("ID", e.RowIndex).Value) > 0 Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' A payment above the row's balance is reset to 0. Then blank cells become 0, so the sum
    ''' and later posting always see a number, and the total is recalculated over all rows.
    ''' </summary>
    Private Sub Grid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim Suma As Double = 0
        If Val(Grid.Item("ABONO", e.RowIndex).Value) > Val(Grid.Item("SALDO", e.RowIndex).Value) Then
            ' A Double 0: Mono parses a cell's new text to the type of the value it holds, and an Integer 0 refused 450.50.
            Grid.Item("ABONO", e.RowIndex).Value = 0.0
            Mensaje.Mensaje("El abono no puede ser mayor que el saldo", "", True, False, True)
        End If
        ' Recomputes the payment total over every row rather than adjusting by the edited cell;
        ' for example, payments of 100 and 50.5 on two rows and zeros elsewhere give txtAbonos
        ' 150.5.
        For I = 0 To Grid.Rows.Count - 1
            If Val(Grid.Item("ABONO", I).Value) = 0 Then
                Grid.Item("ABONO", I).Value = 0.0
            End If
            Suma = Suma + Grid.Item("ABONO", I).Value
        Next
        txtAbonos.Valor = Suma
    End Sub
#End Region
    ''' <summary>
    ''' Interleaves the characters from both ends toward the middle: "ABCDE" gives "AEBDC" and
    ''' "ABCD" gives "ADBC". An empty string, and also a single character, gives an empty result
    ''' because the loop never runs when i equals j from the start.
    ''' </summary>
    Private Function InvierteCadena(Cadena As String) As String
        Dim i, j As Integer
        Dim CadenaI As String
        i = 1
        j = Len(Cadena)
        CadenaI = ""
        While (i <> j) And (j > 0)
            CadenaI = CadenaI + Mid(Cadena, i, 1) + Mid(Cadena, j, 1)
            i = i + 1
            j = j - 1
            If i = j Then
                If Len(CadenaI) < Len(Cadena) Then
                    CadenaI = CadenaI + Mid(Cadena, j, 1)
                End If
            Else
                If i > j Then Exit While
            End If
        End While
        Return CadenaI
    End Function
    ''' <summary>
    ''' Sets both pattern fields before calling EncriptarCadena and encrypts the interleaved form of
    ''' the key produced by InvierteCadena.
    ''' </summary>
    Private Function GeneraVentaCredito(Clave As String) As String
        Dim cadena As String = ""
        patron_busqueda = "<PATRON_BUSQUEDA>"
        Patron_encripta = "<PATRON_ENCRIPTA>"
        Dim cadena_orig As String = Clave
        cadena_orig = InvierteCadena(cadena_orig)
        cadena = modEncriptar.EncriptarCadena(cadena_orig)
        Return cadena
    End Function
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' With no payment entered nothing is written and no transaction is opened.
        If txtAbonos.Valor = 0 Then
            Mensaje.Mensaje("No has especificado abonos a realizar", "", True, False, True)
            Exit Sub
        End If
        Dim Fecha, Hora As String
        Fecha = Date.Now.ToString("ddMMyyyy")
        Hora = Date.Now.ToString("HHmm")
        'TABLAS DE TRABAJO
        Dim TablaABonos As New Data.DataTable
        Dim FECHA_A As New DataColumn("FECHA")
        FECHA_A.DataType = Type.GetType("System.DateTime")
        TablaABonos.Columns.Add(FECHA_A)

        Dim ABONO As New DataColumn("ABONOS")
        ABONO.DataType = Type.GetType("System.Double")
        ABONO.DefaultValue = 0
        TablaABonos.Columns.Add(ABONO)

        TablaABonos.Columns.Add("VENDEDOR")

        Dim SALDO As New DataColumn("SALDO")
        SALDO.DataType = Type.GetType("System.Double")
        SALDO.DefaultValue = 0
        TablaABonos.Columns.Add(SALDO)

        Dim R As DataRow
        R = TablaABonos.NewRow
        R("FECHA") = Date.Now.ToString("dd/MM/yyyy")
        R("ABONOS") = txtAbonos.Valor
        R("SALDO") = txtSaldo.Valor
        R("VENDEDOR") = Clave(cboCobrador.SelectedIndex)
        TablaABonos.Rows.Add(R)

        ' Captured once here so that both printed documents show the posting time; the print
        ' handlers fall back to the current date only while this is empty.
        strFecha = Date.Now.ToString("ddd dd/MMM/yyyy HH:mm")

        Dim clsConexiones As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        clsConexiones.Conexion(cnx)
        ' Everything written below (header, details and CxC movements) is in this one transaction,
        ' so a failure at any step rolls all of it back.
        Dim ctx As SqlTransaction = cnx.BeginTransaction("COMPRA")
        Try

        ' Detail table mirroring every grid column, plus IDABONO linking each row to the ABONOS
        ' header and COBRADOR.
        Dim TablaCXC As New Data.DataTable
        Dim IDABONO As New DataColumn("IDABONO")
        IDABONO.DataType = Type.GetType("System.Int32")
        IDABONO.DefaultValue = 0
        TablaCXC.Columns.Add(IDABONO)

        Dim IDCXC As New DataColumn("IDCXC")
        IDCXC.DataType = Type.GetType("System.Double")
        IDCXC.DefaultValue = 0
        TablaCXC.Columns.Add(IDCXC)

        Dim CSALDO As New DataColumn("SALDO")
        CSALDO.DataType = Type.GetType("System.Double")
        CSALDO.DefaultValue = 0
        TablaCXC.Columns.Add(CSALDO)

        Dim ABONO1 As New DataColumn("ABONO")
        ABONO1.DataType = Type.GetType("System.Double")
        ABONO1.DefaultValue = 0
        TablaCXC.Columns.Add(ABONO1)

        'CARGO
        Dim CARGO As New DataColumn("CARGO")
        CARGO.DataType = Type.GetType("System.Double")
        CARGO.DefaultValue = 0
        TablaCXC.Columns.Add(CARGO)

        TablaCXC.Columns.Add("CLAVE")
        TablaCXC.Columns.Add("CLIENTE")

        Dim FECHA_C As New DataColumn("FECHA")
        FECHA_C.DataType = Type.GetType("System.DateTime")
        TablaCXC.Columns.Add(FECHA_C)

        TablaCXC.Columns.Add("REF")

        Dim ABONO_1 As New DataColumn("ABONO1")
        ABONO_1.DataType = Type.GetType("System.Double")
        ABONO_1.DefaultValue = 0
        TablaCXC.Columns.Add(ABONO_1)

        Dim ABONO_2 As New DataColumn("ABONO2")
        ABONO_2.DataType = Type.GetType("System.Double")
        ABONO_2.DefaultValue = 0
        TablaCXC.Columns.Add(ABONO_2)

        Dim ABONO_3 As New DataColumn("ABONO3")
        ABONO_3.DataType = Type.GetType("System.Double")
        ABONO_3.DefaultValue = 0
        TablaCXC.Columns.Add(ABONO_3)

        TablaCXC.Columns.Add("COBRADOR")

        ' The returned ID is used both in the HORA update and as IDABONO on every detail row, so
        ' the header must be saved before the details.
        Dim IDA As Long = clsConexiones.GrabarIDAtomico("ABONOS", TablaABonos, cnx, ctx)

        strID = IDA
        Dim RenglonABono As DataRow
        clsConexiones.EjecutaSQLAtomico("UPDATE ABONOS SET HORA='" & Date.Now.ToString("HH:mm:ss") & "' WHERE ID=" & IDA, cnx, ctx)
        If 1 = 1 Then
            ' Every grid row becomes a detail row, including unpaid charges and continuation rows,
            ' so ABONOS_DET keeps a full copy of the sheet.
            For I = 0 To Grid.Rows.Count - 1
                RenglonABono = TablaCXC.NewRow
                RenglonABono("IDABONO") = IDA
                RenglonABono("IDCXC") = Grid.Item("ID", I).Value
                RenglonABono("CLAVE") = Grid.Item("CLAVE", I).Value
                RenglonABono("CLIENTE") = Grid.Item("CLIENTE", I).Value
                If Val(Grid.Item("ID", I).Value) > 0 Then
                    RenglonABono("FECHA") = Grid.Item("FECHA", I).Value
                    RenglonABono("CARGO") = Grid.Item("CARGO", I).Value
                    RenglonABono("SALDO") = Grid.Item("SALDO", I).Value
                Else
                    RenglonABono("FECHA") = Date.Now.ToString("dd/MM/yy")
                    RenglonABono("CARGO") = 0
                    RenglonABono("SALDO") = 0
                End If

                RenglonABono("REF") = Grid.Item("REF", I).Value

                ' Cells never written (for example ABONO2 on a charge with no payments) are still
                ' Nothing and are stored as 0.
                If Grid.Item("ABONO2", I).Value Is Nothing Then
                    RenglonABono("ABONO2") = 0
                Else
                    RenglonABono("ABONO2") = Grid.Item("ABONO2", I).Value
                End If

                If Grid.Item("ABONO1", I).Value Is Nothing Then
                    RenglonABono("ABONO1") = 0
                Else
                    RenglonABono("ABONO1") = Grid.Item("ABONO1", I).Value
                End If

                If Grid.Item("ABONO3", I).Value Is Nothing Then
                    RenglonABono("ABONO3") = 0
                Else
                    RenglonABono("ABONO3") = Grid.Item("ABONO3", I).Value
                End If

                If Grid.Item("ABONO", I).Value Is Nothing Then
                    RenglonABono("ABONO") = 0
                Else
                    RenglonABono("ABONO") = Grid.Item("ABONO", I).Value
                End If

                ' COBRADOR stores the vendor's display name, while the header's VENDEDOR holds the
                ' vendor key.
                RenglonABono("COBRADOR") = cboCobrador.Text
                TablaCXC.Rows.Add(RenglonABono)

            Next
            clsConexiones.GrabarVariosAtomico("ABONOS_DET", TablaCXC, cnx, ctx)

            Dim CXC As New clsCxC.clsCxC
            Dim strMen As String = ""
            ' A CxC payment movement is created only for charge rows with a positive new payment;
            ' each call's returned text is joined line by line into the summary shown after the
            ' commit.
            For I = 0 To Grid.Rows.Count - 1
                If Val(Grid.Item("ID", I).Value) > 0 And Val(Grid.Item("ABONO", I).Value) > 0 Then
                    strMen = strMen & CXC.CreaMovimientoCxCAtomico(cnx, ctx, "EFE", "ADMIN", Grid.Item("CLAVE", I).Value, Clave(cboCobrador.SelectedIndex), _
                                                          Date.Now.ToString("dd/MM/yy"), Date.Now.ToString("dd/MM/yy"), True, Val(Grid.Item("ABONO", I).Value), _
                                                          Grid.Item("REF", I).Value, "", "", 0, False, False, "A", 0, False, "", "", False, "") & vbNewLine
                End If
            Next

            Try
                ' The commit has its own handler so that a failed commit is also rolled back and
                ' reported.
                ctx.Commit()
                cnx.Close()
                Dim F As New frmResultados
                F.Mensaje = strMen
                F.ShowDialog()
                ' After the commit, printing switches to the receipt, the grid no longer accepts
                ' user edits, and Aceptar is disabled so the same payments cannot be posted twice.
                OpcionImpresion = 1
                Grid.EditMode = DataGridViewEditMode.EditProgrammatically
                btnAceptar.Enabled = False
                btnImprimir.Enabled = True
            Catch ex As Exception
                DeshacerTransaccion(ctx, cnx)
                Mensaje.Mensaje(ex.Message, "", True, False, True)
            End Try
        End If
        Catch ex As Exception
            DeshacerTransaccion(ctx, cnx)
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' A failed rollback is swallowed so that the connection is still closed and the caller can
    ''' show the original error.
    ''' </summary>
    Private Sub DeshacerTransaccion(ctx As SqlTransaction, cnx As SqlConnection)
        Try
            ctx.Rollback()
        Catch
        End Try
        cnx.Close()
    End Sub

    Private Sub Grid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        ' Referencia a la celda en edición
        Dim validarTexto As TextBox = CType(e.Control, TextBox)
        ' Añadir el manipulador de evento
        RemoveHandler validarTexto.KeyPress, AddressOf validar_Keypress
        AddHandler validarTexto.KeyPress, AddressOf validar_Keypress

        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        Dim dtbTextoCelda As TextBox = DirectCast(e.Control, TextBox)

        With e.CellStyle
            ' Static, so the bold font is created once and reused on later edits.
            Static Negrita As New Font(e.CellStyle.Font.FontFamily, 12, FontStyle.Bold)
            .Font = Negrita
            Dim Color As Long
            ' The highlight color comes from Tema.ini next to the application, with the given
            ' number as the default when the entry is absent.
            Color = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORSELECCION", -47872)

            .BackColor = System.Drawing.Color.FromArgb(Color)
            .ForeColor = System.Drawing.Color.White

        End With
    End Sub
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim columna As Integer
        columna = Grid.CurrentCell.ColumnIndex
        ' In the ABONO column only digits, backspace and a single decimal point are accepted; any
        ' other key is marked handled and never reaches the cell.
        If columna = Grid.Columns("ABONO").Index Then

            ' Validar que el carácter pulsado sea un dígito del 0 al 9,
            ' un punto o la tecla retroceso
            Dim caracter As Char = e.KeyChar
            Dim txtcolumna As TextBox = CType(sender, TextBox)
            If Char.IsNumber(caracter) _
                Or caracter = ControlChars.Back _
                Or (caracter = "." And Not txtcolumna.Text.Contains(".")) _
            Then
            Else
                e.Handled = True
            End If

        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim Nombre As String = ""
        ' Rows with no CLIENTE value inherit the last name seen, so every charge row carries its
        ' client's name; continuation rows hold an empty string, which the print handlers skip
        ' when placing group headings.
        For I = 0 To Grid.Rows.Count - 1
            ReDim Preserve Imp(I)
            If Not IsNothing(Grid.Item("CLIENTE", I).Value) Then Nombre = Grid.Item("CLIENTE", I).Value
            Imp(I).Nombre = Nombre
            Imp(I).Fecha = Grid.Item("FECHA", I).Value
            Imp(I).Ref = Grid.Item("REF", I).Value
            Imp(I).Cargo = Grid.Item("CARGO", I).Value
            Imp(I).Abono1 = Grid.Item("ABONO1", I).Value
            Imp(I).Abono2 = Grid.Item("ABONO2", I).Value
            Imp(I).ABono3 = Grid.Item("ABONO3", I).Value
            Imp(I).Saldo = Grid.Item("SALDO", I).Value
            ' The ABONO column holds posted values only after btnAceptar_Click has set
            ' OpcionImpresion to 1.
            If OpcionImpresion <> 0 Then
                Imp(I).Abono = Grid.Item("ABONO", I).Value
            End If
        Next
        ' The PrintPage handlers resume from these fields on each page, so they must be reset
        ' before each print job.
        Pagina = 1
        ContadorI = 0
        SuperTotal = 0
        If OpcionImpresion = 0 Then PrintNordavio.Print() Else prinJalviro.Print()
    End Sub
    Private Sub PrintNordavio_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintNordavio.PrintPage
        Dim fuente As New System.Drawing.Font("Arial", 8)
        Dim y, x As Integer
        Dim SaldoFinal, Abono1Final, Abono2Final, Abono3Final As Double
        Dim iTop As Double = e.MarginBounds.Top
        Dim subtotal As Double = 0
        Dim i As Integer
        X = 100

        ' Before posting, strFecha is empty, so the assignment sheet shows today's date without a
        ' time.
        If Len(strFecha) = 0 Then
            strFecha = Date.Now.ToString("ddd dd/MMM/yyyy")
        End If

        ImprimeTexto(Clave(cboCobrador.SelectedIndex), 500, 30, sAlineacion.Izquierda, e, 12)
        ImprimeTexto(strID & " Fecha de asignación: " & strFecha, 100, 30, sAlineacion.Izquierda, e, 10)

        Dim Renglon As Integer
        Renglon = 60

        ImprimeTexto("Fecha", 100, Renglon, sAlineacion.Izquierda, e, 8)
        ImprimeTexto("Referencia", 200, Renglon, sAlineacion.Izquierda, e, 8)

        ImprimeTexto("Cargo", 300, Renglon, sAlineacion.Derecha, e, 8)
        ImprimeTexto("Abono1", 400, Renglon, sAlineacion.Derecha, e, 8)
        ImprimeTexto("Abono2", 500, Renglon, sAlineacion.Derecha, e, 8)
        ImprimeTexto("Abono3", 600, Renglon, sAlineacion.Derecha, e, 8)
        ImprimeTexto("Saldo", 700, Renglon, sAlineacion.Derecha, e, 8)

        ' The vertical rules run from y 100 to 1000 on every page, matching the row area that ends
        ' at the page-break limit.
        e.Graphics.DrawLine(System.Drawing.Pens.Black, 420, 100, 420, 1000)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, 520, 100, 520, 1000)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, 620, 100, 620, 1000)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, 720, 100, 720, 1000)

        ' Later pages start 20 units lower than the first.
        If Pagina > 1 Then Renglon = Renglon + 20

        Dim NombreC As String = ""
        ' NombreC restarts on each page, so a group continuing onto a new page gets its client
        ' name printed again only if its first row there carries a name.
        For I = ContadorI To Grid.Rows.Count - 1
            Dim ImprimioAbono As Boolean = False
            If Not Imp(I).Nombre = "" Then
                If Not NombreC = Imp(I).Nombre Then
                    Renglon = Renglon + 20
                    ImprimeTexto(Imp(I).Nombre, 100, Renglon, sAlineacion.Izquierda, e, 8)
                    Renglon = Renglon + 20
                    NombreC = Imp(I).Nombre
                End If
            End If
            ImprimeTexto(Format(Imp(I).Fecha, "dd/MMM/yy"), 100, Renglon, sAlineacion.Izquierda, e, 8)
            ImprimeTexto(Imp(I).Ref, 200, Renglon, sAlineacion.Izquierda, e, 8)

            If Not Imp(I).Cargo = 0 Then ImprimeTexto(Format(Imp(I).Cargo, "#,##0.00"), 300, Renglon, sAlineacion.Derecha, e, 8)
            If Not Imp(I).Abono1 = 0 Then ImprimeTexto(Format(Imp(I).Abono1, "#,##0.00"), 400, Renglon, sAlineacion.Derecha, e, 8)
            If Not Imp(I).Abono2 = 0 Then ImprimeTexto(Format(Imp(I).Abono2, "#,##0.00"), 500, Renglon, sAlineacion.Derecha, e, 8)
            If Not Imp(I).ABono3 = 0 Then
                ImprimeTexto(Format(Imp(I).ABono3, "#,##0.00"), 600, Renglon, sAlineacion.Derecha, e, 8)
                ImprimioAbono = True
            End If
            If Not Imp(I).Saldo = 0 Then ImprimeTexto(Format(Imp(I).Saldo, "#,##0.00"), 700, Renglon, sAlineacion.Derecha, e, 8)
            SuperTotal = SuperTotal + Imp(I).Saldo

            Renglon = Renglon + 20
            ' Rows whose ABONO3 is printed get an extra 20 units of space below them.
            If ImprimioAbono Then Renglon = Renglon + 20

            ' Page break once the next row would fall at y 1000 or lower on the page. For example,
            ' on the first page with one client, the name takes y 60 to 100 and rows start at 100
            ' and advance 20 each, so row 45 triggers the break and printing resumes at the next
            ' index.
            If Renglon >= 1000 Then
                ImprimeTexto("Pagina " & Pagina, 640, 1100, sAlineacion.Derecha, e, 8)
                ContadorI = I + 1
                Pagina = Pagina + 1
                e.HasMorePages = True
                Exit Sub
            Else
                e.Graphics.DrawLine(System.Drawing.Pens.Black, 100, Renglon - 5, 800, Renglon - 5)
            End If
        Next

        ImprimeTexto(Format(SuperTotal, "#,##0.00"), 700, Renglon, sAlineacion.Derecha, e, 10)

        ImprimeTexto("Pagina " & Pagina, 640, 1100, sAlineacion.Derecha, e, 8)

    End Sub
    ''' <summary>
    ''' Right-aligned text is placed in an 80-unit-wide box starting at X, so it ends at X + 80;
    ''' other alignments draw from the point (X, Y). A new font is created and disposed on every
    ''' call.
    ''' </summary>
    Private Sub ImprimeTexto(Texto As String, X As Integer, Y As Integer, Alineación As sAlineacion, e As System.Drawing.Printing.PrintPageEventArgs, Optional Tamaño As Integer = 8)
        Dim fuente As New System.Drawing.Font("Arial", Tamaño)

        Dim stringf As New StringFormat(StringFormatFlags.NoClip)
        If Alineación = sAlineacion.Derecha Then
            stringf.Alignment = StringAlignment.Far
            stringf.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, fuente, System.Drawing.Brushes.Black, New System.Drawing.Rectangle(X, Y, 80, fuente.Height), stringf)
        Else
            e.Graphics.DrawString(Texto, fuente, System.Drawing.Brushes.Black, X, Y)
        End If
        fuente.Dispose() : stringf.Dispose()
    End Sub

    ''' <summary>
    ''' Receipt of the posted payments: the same paging as the assignment sheet, but it lists only
    ''' rows with a nonzero payment, and SuperTotal adds up payments instead of balances.
    ''' </summary>
    Private Sub prinJalviro_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles prinJalviro.PrintPage
        Dim fuente As New System.Drawing.Font("Arial", 8)
        Dim y, x As Integer
        Dim AbonoFinal As Double
        Dim iTop As Double = e.MarginBounds.Top
        Dim subtotal As Double = 0
        Dim i As Integer
        X = 100

        If Len(strFecha) = 0 Then
            strFecha = Date.Now.ToString("ddd dd/MMM/yyyy")
        End If

        ImprimeTexto(Clave(cboCobrador.SelectedIndex), 500, 30, sAlineacion.Izquierda, e, 12)
        ImprimeTexto("ID " & strID & ", Fecha de asignación: " & strFecha, 100, 30, sAlineacion.Izquierda, e, 12)

        Dim Renglon As Integer
        Renglon = 60

        ImprimeTexto("Fecha", 100, Renglon, sAlineacion.Izquierda, e, 8)
        ImprimeTexto("Referencia", 200, Renglon, sAlineacion.Izquierda, e, 8)

        ImprimeTexto("Abono", 300, Renglon, sAlineacion.Derecha, e, 8)
        Renglon = Renglon + 20

        Dim NombreC As String = ""
        For I = ContadorI To Grid.Rows.Count - 1
            ' Unpaid charges and continuation rows have a zero payment and are left off the
            ' receipt.
            If Imp(I).Abono = 0 Then Continue For
            If Not Imp(I).Nombre = "" Then
                If Not NombreC = Imp(I).Nombre Then
                    Renglon = Renglon + 20
                    ImprimeTexto(Imp(I).Nombre, 100, Renglon, sAlineacion.Izquierda, e, 8)
                    Renglon = Renglon + 20
                    NombreC = Imp(I).Nombre
                End If
            End If
            ImprimeTexto(Format(Imp(I).Fecha, "dd/MMM/yy"), 100, Renglon, sAlineacion.Izquierda, e, 8)
            ImprimeTexto(Imp(I).Ref, 200, Renglon, sAlineacion.Izquierda, e, 8)

            ImprimeTexto(Format(Imp(I).Abono, "#,##0.00"), 300, Renglon, sAlineacion.Derecha, e, 8)

            SuperTotal = SuperTotal + Imp(I).Abono

            Renglon = Renglon + 20

            If Renglon >= 1000 Then
                ImprimeTexto("Pagina " & Pagina, 640, 1100, sAlineacion.Derecha, e, 8)
                ContadorI = I + 1
                Pagina = Pagina + 1
                e.HasMorePages = True
                Exit Sub
            Else
                e.Graphics.DrawLine(System.Drawing.Pens.Black, 100, Renglon - 5, 800, Renglon - 5)
            End If
        Next

        Renglon = Renglon + 40

        ' The payment total is printed in 20-point type, 40 units below the last row.
        ImprimeTexto(Format(SuperTotal, "#,##0.00"), 200, Renglon, sAlineacion.Izquierda, e, 20)
        ImprimeTexto("Pagina " & Pagina, 640, 1100, sAlineacion.Derecha, e, 8)

    End Sub

    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub
End Class
