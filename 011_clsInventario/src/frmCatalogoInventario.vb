' Lists inventory items from a configurable SQL view in a paged grid, and runs item actions from a
' toolbar and a menu tree. Load reads the INI settings, fills the filter-column combo from the
' view's columns, builds the tree from the Menus table and enables toolbar buttons through access
' checks. Refresca, FiltroExterno and Refrescada each refill the shared dt field, work out the
' page count, refill cbxPaginas and call paginar, which binds rows ini..fin of dt to the grid.
' While the page combo is being refilled, PFiltro is false so that its change handler does not
' page halfway through. Row actions (edit, delete, kardex, adjust, add a leading zero) read CODIGO
' from the current grid row, use their own clsConexiones connection, and some of them reload the
' list afterwards.
Imports clsFiltroVistas.modFiltroVistas
Imports clsFiltroVistas.clases
Imports clsInventario.modInventario
Imports System.Data.SqlClient
Imports clsMensaje
Imports clsProcedures
Imports clsProcesosInventario
Imports clsReportesInve
Imports ClassLibrary1
Imports clases
Imports clsAccesos

Public Class frmCatalogoInventario
    ''' <summary>
    ''' The quick-filter window opened by FiltroRapido; FormClosing closes it only while Rapidin is
    ''' 1.
    ''' </summary>
    Private FA As frmFiltroRapido
    ' The dataset is created in memory.
    Private dataSetArbol As DataSet
    ''' <summary>
    ''' Saves the filter box's back color when it gains focus so LostFocus can put it back.
    ''' </summary>
    Dim meColor As System.Drawing.Color
    ''' <summary>
    ''' False while cbxPaginas is being cleared and refilled, so the SelectedIndexChanged raised by
    ''' that work exits without paging; it is set back to True once the items are in.
    ''' </summary>
    Dim PFiltro As Boolean
    ''' <summary>
    ''' Receives the full result table after each load; the grid itself is bound by paginar to the
    ''' current page only.
    ''' </summary>
    Dim BindingSource1 As New BindingSource()
    ''' <summary>
    ''' Zero-based, inclusive first row of the current page within dt; for example, page 3 at 500
    ''' rows per page starts at 1000.
    ''' </summary>
    Dim ini As Integer
    ''' <summary>
    ''' Zero-based, inclusive last row of the current page; cambiar_pagina clamps it to the last row
    ''' of dt, so 1250 rows on page 3 give 1249 rather than 1499.
    ''' </summary>
    Dim fin As Integer
    ''' <summary>
    ''' Rows per page, re-read from txtRegistros on every reload through an implicit text-to-integer
    ''' conversion.
    ''' </summary>
    Dim VistaDefault As Integer
    ''' <summary>
    ''' Number of pages, which is the row count divided by VistaDefault and rounded up; it decides
    ''' how many items cbxPaginas gets.
    ''' </summary>
    Dim TotalPaginas As Integer
    ''' <summary>
    ''' The full result of the last query; ExportaExcel exports all of it, not only the visible
    ''' page, and RefrescaGrid rebuilds the paging from it.
    ''' </summary>
    Public dt As New DataTable
    ''' <summary>
    ''' Name of the view or table every listing query selects from; it is read from Vistas.ini at
    ''' Load (default VISTA_INVENTARIO), LlenadoFiltroX can replace it, and it is placed into the
    ''' SQL text as it stands.
    ''' </summary>
    Dim strVista As String
    ''' <summary>
    ''' Set to 1 by FiltroRapido; while it is 1, F2 or the ASISTENTE button opens no second
    ''' quick-filter window.
    ''' </summary>
    Public Rapidin As Integer = 0
    ''' <summary>
    ''' Read from the TALLASCOLORES setting at Load; it decides whether toolbar button 9 is visible.
    ''' </summary>
    Dim TallaColor As Boolean
    ''' <summary>
    ''' One entry per Menus row, in the same order, pairing the row's tag with its ID for the access
    ''' check on a tree double-click.
    ''' </summary>
    Dim Perfil() As Perfiles
    ''' <summary>
    ''' p1 to p4 hold up to four words of the filter text, split out by AnalizaString for the
    ''' multi-word search in Refresca.
    ''' </summary>
    Dim p1 As String = ""
    Dim p2 As String = ""
    Dim p3 As String = ""
    Dim p4 As String = ""

    ''' <summary>
    ''' Matches by Name, not by instance, so any open form with the same name is returned; it
    ''' returns Nothing when no open form matches.
    ''' </summary>
    Private Function CheckForm(ByVal _form As Form) As Form
        For Each _frm As Form In Application.OpenForms
            If _frm.Name = _form.Name Then
                Return _frm
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Buttons are dispatched by their Tag text, so the order of the buttons does not change what
    ''' each one does, although InicioBotones and Load address buttons by index.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Select Case e.Button.Tag
            Case "TAG0"
                tag0()
            Case "NUEVO"
                Dim Lineas, NORM As Boolean

                ' The TOUCH or POSTOUCH setting selects the touch family of forms, and inside that
                ' family COMANDA picks the comanda form; with neither setting the standard
                ' frmInventario opens, always modeless.
                Lineas = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH", False)
                NORM = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSTOUCH", False)

                If Lineas Or NORM Then
                    Dim COMANDA As Boolean
                    COMANDA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDA", False)
                    If Not COMANDA Then
                        Dim frm As frmInventarioTouch
                        frm = New frmInventarioTouch
                        frm.Show()
                        ' Clearing the local variable only drops this reference; the form shown
                        ' modeless stays open.
                        frm = Nothing
                    ElseIf COMANDA Then
                        Dim frm As frmInventarioComanda
                        frm = New frmInventarioComanda
                        frm.Show()
                        frm = Nothing
                    End If
                Else
                    Dim frm As frmInventario
                    frm = New frmInventario
                    frm.Show()
                    frm = Nothing
                End If

            Case "VER"
                Ver()
            Case "ELIMINAR"
                Eliminar()
            Case "SMART"
                SmartFiltro()
            Case "EXCEL"
                ExportaExcel()
            Case "KARDEX"
                Kardex()
            Case "FILTRAR"
                Dim Frm As New frmFiltroInventario()
                Frm.Show()

            Case "COMBOS"
                ' COMBOS deliberately does nothing.
                Exit Sub
            Case "VISTAS"
                Dim frm As frmVistas
                frm = New frmVistas()
                ' The views form receives the section name and the current view name so it can
                ' show which view is active.
                frm.Seccion = "INVENTARIO"
                frm.VistaDefault = strVista
                frm.Show()
                frm = Nothing
            Case "UTILIDADES"
                Dim frm As frmVerEsquemas
                frm = New frmVerEsquemas
                frm.Show()
                frm = Nothing
            Case "ASISTENTE"
                FiltroRapido()
            Case "TALLACOLOR"
                Dim Lineas As Boolean
                Dim frmLin As frmLineas
                Dim FrmEstilos As frmCatalogoTallaColor

                ' Uses the same touch test as NUEVO, but both forms here open modally, so the
                ' catalog waits until they close.
                Lineas = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH", False) Or ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSTOUCH", False)
                If Lineas Then
                    frmLin = New frmLineas
                    frmLin.ShowDialog()
                Else
                    FrmEstilos = New frmCatalogoTallaColor
                    FrmEstilos.ShowDialog()
                End If
            Case "ACT"
                Dim frm As frmActualizaInve
                frm = New frmActualizaInve
                frm.ShowDialog()
            Case "AJUSTES"
                Ajuste()

        End Select
    End Sub
    ''' <summary>
    ''' Adds a leading "0" to the current row's code after confirmation, so "1234" becomes "01234";
    ''' codes that already start with 0 are left alone.
    ''' </summary>
    Private Sub tag0()
        Try
            If Grid.CurrentRow.Index < 0 Then Exit Sub
            Dim Contador As Integer = Grid.CurrentRow.Index
            Dim Codigo As String = Grid.Item("CODIGO", Grid.CurrentRow.Index).Value
            Dim Descripcion As String = Grid.Item("DESCRIPCION", Grid.CurrentRow.Index).Value

            ' Mid with start 1 and length 1 reads the first character; an empty code yields "" and
            ' so goes on to the prompt.
            If Mid(Codigo, 1, 1) = "0" Then Exit Sub
            If Not Mensaje.Mensaje("¿Deseas añadir el 0 al inicio del código?", "", True, True, True) Then Exit Sub
            Dim Cod0 As String = "0" & Codigo
            Dim objConexion As New clsConexiones.clsConexiones
            Dim ConexionODBC As New SqlConnection
            objConexion.Conexion(ConexionODBC)

            Try
                ' Apostrophes are doubled so the code stays one string literal; only the
                ' INVENTARIO table is updated, and Finally closes the connection even when the
                ' update raises, after which the outer Catch shows the message and the grid keeps
                ' the old code.
                objConexion.EjecutaSQL("UPDATE INVENTARIO SET CODIGO='" & Replace(Cod0, "'", "''") & "' WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", ConexionODBC)
            Finally
                ConexionODBC.Close()
            End Try
            ' The cell is changed in place with no reload, and only after the update has
            ' succeeded.
            Grid.Item("CODIGO", Contador).Value = Cod0

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the item's COSTO_PROM, hands code, description and cost to AjusteDesdeListado, and
    ''' writes the returned stock back into the EXISTENCIA cell; a return of -1 leaves the grid
    ''' unchanged.
    ''' </summary>
    Private Sub Ajuste()
        Try
            If Grid.CurrentRow.Index < 0 Then Exit Sub
            Dim Contador As Integer = Grid.CurrentRow.Index
            Dim Codigo As String = Grid.Item("CODIGO", Grid.CurrentRow.Index).Value
            Dim Descripcion As String = Grid.Item("DESCRIPCION", Grid.CurrentRow.Index).Value
            ' Tardio gives back an Object, so the AjusteDesdeListado call below is bound at run
            ' time by name.
            Dim objAjuste As Object = Tardio("clsProcesosInventario.clsProcesosInventario")
            Dim cls As New clsConexiones.clsConexiones
            Dim con As New SqlConnection
            Dim DatosAjuste As DataTable
            Dim ExistenciaNUEva As Double
            cls.Conexion(con)
            DatosAjuste = New DataTable
            ' A code missing from INVENTARIO gives an empty table, so reading its first row raises
            ' and the Catch shows the message without any adjustment.
            DatosAjuste = cls.LeerSQL("SELECT COSTO_PROM FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", con)
            con.Close()

            ExistenciaNUEva = objAjuste.AjusteDesdeListado(Codigo, Descripcion, DatosAjuste(0).Item(0))
            If ExistenciaNUEva <> -1 Then
                Grid.Item("EXISTENCIA", Contador).Value = ExistenciaNUEva
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub FiltroRapido()
        If Rapidin = 1 Then
            Exit Sub
        End If
        Rapidin = 1
        FA = New frmFiltroRapido
        ' The quick filter receives the current view name so it queries the same source as the
        ' grid.
        FA.strVista = strVista
        FA.Show()


    End Sub
    ''' <summary>
    ''' Deletes the current item after confirmation; when ValidaInventario finds no movements, only
    ''' the INVENTARIO and ALTERNOS rows are deleted and a success message follows, otherwise a
    ''' second warning is needed and MINV rows are deleted as well.
    ''' </summary>
    Private Sub Eliminar()
        Try
            If Grid.CurrentRow.Index < 0 Then Exit Sub
            ' Columns are looked up by name and then by index, so the order of the view's columns
            ' does not matter here.
            Dim Codigo As String = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
            Dim Descripcion As String = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
            If Not Mensaje.Mensaje("¿Deseas eliminar el código " & Codigo & " " & Descripcion & "?", "", True, True, True) Then Exit Sub
            ' Escaped once and reused for every DELETE in both branches.
            Dim CodigoSQL As String = Replace(Codigo, "'", "''")
            If ValidaInventario(Codigo) Then
                Dim objConexion As New clsConexiones.clsConexiones
                Dim ConexionODBC As New SqlConnection
                objConexion.Conexion(ConexionODBC)
                objConexion.EjecutaSQL("DELETE FROM INVENTARIO WHERE CODIGO='" & CodigoSQL & "'", ConexionODBC)
                objConexion.EjecutaSQL("DELETE FROM ALTERNOS WHERE CODIGO='" & CodigoSQL & "'", ConexionODBC)

                ConexionODBC.Close()
                ' Receives the raw code because InsertaEliminado escapes it itself; passing
                ' CodigoSQL would double the apostrophes, so O'B would become O''''B in the SQL
                ' instead of O''B.
                InsertaEliminado(Codigo)
                ' Re-runs the current filter so the deleted row leaves the grid and the page count
                ' is worked out again.
                Refresca()
                Mensaje.Mensaje("Código eliminado con éxito.", "", True, False, True)
            Else
                If Mensaje.Mensaje("El código seleccionado no se debería eliminar ya que se han hecho movimientos con dicho código." & vbNewLine & "¿Deseas eliminarlo de todas formas?", "(Eliminarlo puede afectar reportes y estádisticas donde hubiera aparecido dicho código)", True, True, True) Then

                    Dim objConexion As New clsConexiones.clsConexiones
                    Dim ConexionODBC As New SqlConnection
                    objConexion.Conexion(ConexionODBC)
                    ' Only the forced branch clears the MINV rows, because only there does the
                    ' code have recorded movements.
                    objConexion.EjecutaSQL("DELETE FROM MINV WHERE CODIGO='" & CodigoSQL & "'", ConexionODBC)
                    objConexion.EjecutaSQL("DELETE FROM INVENTARIO WHERE CODIGO='" & CodigoSQL & "'", ConexionODBC)
                    objConexion.EjecutaSQL("DELETE FROM ALTERNOS WHERE CODIGO='" & CodigoSQL & "'", ConexionODBC)

                    ConexionODBC.Close()

                    InsertaEliminado(Codigo)
                    Refresca()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Records the deleted code in ELIMINADOS on its own connection; callers pass the code
    ''' unescaped.
    ''' </summary>
    Private Sub InsertaEliminado(ByVal Codigo As String)
        Dim objConexion As New clsConexiones.clsConexiones
        Dim ConexionODBC As New SqlConnection
        objConexion.Conexion(ConexionODBC)
        objConexion.EjecutaSQL("INSERT INTO ELIMINADOS (CODIGO) VALUES ('" & Replace(Codigo, "'", "''") & "')", ConexionODBC)
        ConexionODBC.Close()
    End Sub
    ''' <summary>
    ''' Returns True only when the code appears in none of the eight detail tables; it stops at the
    ''' first table with a match, so a code found only in Facturas_part costs seven queries and
    ''' CFDI_part is never read.
    ''' </summary>
    Private Function ValidaInventario(ByVal Codigo As String) As Boolean
        Dim Valido As Boolean = True
        Dim objConexion As New clsConexiones.clsConexiones
        Dim ConexionODBC As New SqlConnection
        objConexion.Conexion(ConexionODBC)
        ' This local dt hides the form's dt field, so the grid's data is untouched.
        Dim dt As New DataTable
        Dim CodigoSQL As String = Replace(Codigo, "'", "''")

        dt = objConexion.LeerSQL("Select Codigo from partidas where Codigo='" & CodigoSQL & "'", ConexionODBC)
        If dt.Rows.Count > 0 Then
            ConexionODBC.Close()
            Return False
        End If
        dt = objConexion.LeerSQL("Select Codigo from Ordenes_part where Codigo='" & CodigoSQL & "'", ConexionODBC)
        If dt.Rows.Count > 0 Then
            ConexionODBC.Close()
            Return False
        End If
        dt = objConexion.LeerSQL("Select Codigo from Compras_part where Codigo='" & CodigoSQL & "'", ConexionODBC)
        If dt.Rows.Count > 0 Then
            ConexionODBC.Close()
            Return False
        End If
        dt = objConexion.LeerSQL("Select Codigo from Pedidos_part where Codigo='" & CodigoSQL & "'", ConexionODBC)
        If dt.Rows.Count > 0 Then
            ConexionODBC.Close()
            Return False
        End If
        dt = objConexion.LeerSQL("Select Codigo from Cotizaciones_part where Codigo='" & CodigoSQL & "'", ConexionODBC)
        If dt.Rows.Count > 0 Then
            ConexionODBC.Close()
            Return False
        End If
        dt = objConexion.LeerSQL("Select Codigo from Remisiones_part where Codigo='" & CodigoSQL & "'", ConexionODBC)
        If dt.Rows.Count > 0 Then
            ConexionODBC.Close()
            Return False
        End If
        dt = objConexion.LeerSQL("Select Codigo from Facturas_part where Codigo='" & CodigoSQL & "'", ConexionODBC)
        If dt.Rows.Count > 0 Then
            ConexionODBC.Close()
            Return False
        End If
        dt = objConexion.LeerSQL("Select Codigo from CFDI_part where Codigo='" & CodigoSQL & "'", ConexionODBC)
        If dt.Rows.Count > 0 Then
            ConexionODBC.Close()
            Return False
        End If
        ConexionODBC.Close()
        ' Valido is never changed, so reaching this point means True.
        Return Valido
    End Function
    ''' <summary>
    ''' Sends the current row's code to the kardex report; the empty Catch means no message is shown
    ''' if anything raises.
    ''' </summary>
    Private Sub Kardex()

        Try
            If Grid.CurrentRow.Index < 0 Then Exit Sub
            Dim Codigo As String = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
            Dim objReportes As New clsReportesInve.clsReportesInve()
            objReportes.Kardex(Codigo)
            objReportes = Nothing

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Lists rows whose CODIGO lies between ClaveIni and ClaveFin, adding a contains match for
    ''' every non-empty Descripcion, Proveedor or Marca and a starts-with match for Linea; an empty
    ''' argument drops its condition, and every value travels as a parameter.
    ''' </summary>
    Public Sub FiltroExterno(ByVal Descripcion As String, ByVal ClaveIni As String, ByVal ClaveFin As String, ByVal Proveedor As String, ByVal Marca As String, ByVal Linea As String)
        Me.Cursor = Cursors.WaitCursor
        Grid.VirtualMode = True
        dt = New DataTable
        Dim ConexionODBC As New SqlConnection
        Dim Objetoconexion As New clsConexiones.clsConexiones

        If Objetoconexion.Conexion(ConexionODBC) = False Then
            Exit Sub
        Else
            ' BETWEEN on varchar compares text, so ClaveIni "A" and ClaveFin "C" include "B12" but
            ' leave out "C1", and "10" sorts before "9".
            Dim str As String = "Select * from " & strVista & " WHERE CODIGO BETWEEN @ClaveIni AND @ClaveFin "
            If Len(Descripcion) > 0 Then
                str = str & " AND DESCRIPCION LIKE '%' + @Descripcion + '%'"
            End If
            If Len(Proveedor) > 0 Then
                str = str & " AND PROVEEDOR LIKE '%' + @Proveedor + '%'"
            End If
            If Len(Marca) > 0 Then
                str = str & " AND MARCA LIKE '%' + @Marca + '%'"
            End If
            If Len(Linea) > 0 Then
                ' Linea has no leading wildcard, so only lines that begin with the given text
                ' match.
                str = str & " AND LINEA LIKE @Linea + '%'"
            End If

            Dim Cmd As New SqlCommand(str, ConexionODBC)


            ' Each parameter is added only alongside its clause, so the placeholders in the text
            ' and the parameters always match.
            Cmd.Parameters.Add("@ClaveIni", SqlDbType.VarChar)
            Cmd.Parameters("@ClaveIni").Value = ClaveIni
            Cmd.Parameters.Add("@ClaveFin", SqlDbType.VarChar)
            Cmd.Parameters("@ClaveFin").Value = ClaveFin
            If Len(Descripcion) > 0 Then
                Cmd.Parameters.Add("@Descripcion", SqlDbType.VarChar)
                Cmd.Parameters("@Descripcion").Value = Descripcion
            End If
            If Len(Proveedor) > 0 Then
                Cmd.Parameters.Add("@Proveedor", SqlDbType.VarChar)
                Cmd.Parameters("@Proveedor").Value = Proveedor
            End If
            If Len(Marca) > 0 Then
                Cmd.Parameters.Add("@Marca", SqlDbType.VarChar)
                Cmd.Parameters("@Marca").Value = Marca
            End If
            If Len(Linea) > 0 Then
                Cmd.Parameters.Add("@Linea", SqlDbType.VarChar)
                Cmd.Parameters("@Linea").Value = Linea
            End If
            Me.Cursor = Cursors.WaitCursor
            Grid.VirtualMode = True
            dt = New DataTable
            Dim da As New SqlDataAdapter(Cmd)
            da.Fill(dt)

            txtTotal.Text = dt.Rows.Count
            ' A non-numeric txtRegistros raises during the conversion, and 0 makes the Mod below
            ' raise a DivideByZeroException.
            VistaDefault = txtRegistros.Text

            ' Same page-count arithmetic as RefrescaGrid, which carries a worked example.
            If dt.Rows.Count Mod VistaDefault = 0 Then

                TotalPaginas = dt.Rows.Count / VistaDefault
            Else
                Dim n As Double = (dt.Rows.Count / VistaDefault)
                TotalPaginas = n
            End If
            If TotalPaginas * VistaDefault < dt.Rows.Count Then
                TotalPaginas = TotalPaginas + 1
            End If


            cbxPaginas.Items.Clear()

            PFiltro = False

            Dim x As Integer
            For x = 0 To TotalPaginas - 1
                cbxPaginas.Items.Add(x + 1)
            Next

            ' Selecting the first page while PFiltro is still false does not reach cambiar_pagina,
            ' so ini and fin are set by hand just below.
            If cbxPaginas.Items.Count > 0 Then cbxPaginas.SelectedIndex = 0
            PFiltro = True

            ini = 0
            ' The first page is rows 0 to VistaDefault-1, for example 0 to 499, without the
            ' clamping that cambiar_pagina applies.
            fin = VistaDefault - 1
            paginar()


            BindingSource1.DataSource = dt
            ConexionODBC.Close()

            Me.Cursor = Cursors.Default

            ' Restores each column width saved in CAT_INVENTARIO.ini under the column name (-1
            ' means none was saved), shows dates as dd/MMM/yy, leaves strings, booleans and
            ' Int32/Int64 alone, and gives every other type a two-decimal right-aligned format.
            For x = 0 To Grid.Columns.Count - 1
                Dim valor As String
                Dim valN As Integer
                valor = Grid.Columns(x).Name
                valN = Val(ObtenerDatosIni(AppPath() & "\CAT_INVENTARIO.ini", "DATOS", valor, "-1"))
                If Not valN = -1 Then Grid.Columns(x).Width = valN
                If Grid.Columns(x).ValueType = Type.GetType("System.String") Then
                ElseIf Grid.Columns(x).ValueType = Type.GetType("System.DateTime") Then
                    Grid.Columns(x).DefaultCellStyle.Format = "dd/MMM/yy"
                ElseIf Grid.Columns(x).ValueType = Type.GetType("System.Boolean") Then
                ElseIf dt.Columns(x).DataType = Type.GetType("System.Int32") Then
                ElseIf dt.Columns(x).DataType = Type.GetType("System.Int64") Then

                Else
                    Grid.Columns(x).DefaultCellStyle.Format = "#,##0.00"
                    Grid.Columns(x).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Opens the edit form for the current row's code, choosing the form the same way NUEVO does
    ''' and setting Editar and Codigo before Show; double-click and Enter in the grid also come
    ''' here.
    ''' </summary>
    Private Sub Ver()
        Try
            If Grid.CurrentRow.Index < 0 Then Exit Sub
            Dim Codigo As String = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
            Dim Lineas, NORM As Boolean
            Dim Comanda As Boolean

            Lineas = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH", False)
            NORM = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSTOUCH", False)
            Comanda = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDA", False)
            If Lineas Or NORM Then
                If Not Comanda Then
                    Dim frm As frmInventarioTouch
                    frm = New frmInventarioTouch
                    frm.Editar = True
                    frm.Codigo = Codigo
                    frm.Show()
                    frm = Nothing
                Else
                    If Comanda Then
                        Dim frm As frmInventarioComanda
                        frm = New frmInventarioComanda
                        frm.Editar = True
                        frm.Codigo = Codigo
                        frm.Show()
                        frm = Nothing
                    End If
                End If
            Else
                Dim frm As frmInventario
                frm = New frmInventario
                frm.Editar = True
                frm.Codigo = Codigo
                frm.Show()
                frm = Nothing
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Opens the smart view on the current view name, modeless.
    ''' </summary>
    Private Sub SmartFiltro()
        Dim Frm As New frmSmartView()
        Frm.strVista = strVista
        Frm.Show()
        Frm = Nothing
    End Sub
    ''' <summary>
    ''' Reloads with a contains match on the selected column, whatever cboCondicion says, then tries
    ''' to return to the page and row position that were shown before.
    ''' </summary>
    Private Sub Refrescada()
        Try
            Grid.VirtualMode = True
            dt = New DataTable
            ' Captured before cbxPaginas is cleared, because the refill resets it to the first
            ' page.
            Dim posicionActual As Integer = cbxPaginas.SelectedIndex
            Dim Cod As Long = 0
            ' Holds the current row's index within the page, used at the end to select the same
            ' position again.
            If Grid.CurrentRow IsNot Nothing Then Cod = Grid.CurrentRow.Index
            Dim ConexionODBC As New SqlConnection
            Dim Objetoconexion As New clsConexiones.clsConexiones
            If Objetoconexion.Conexion(ConexionODBC) = False Then Exit Sub
            Dim campo As String = cboFiltrarX.Text
            ' An empty filter turns into LIKE '%%', which matches every row except those with NULL
            ' in the chosen column.
            Dim Str As String = "Select * from " & strVista & " where " & campo & " LIKE '%' + @Cod + '%'"
            Dim Cmd As New SqlCommand(Str, ConexionODBC)
            Cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
            Cmd.Parameters("@Cod").Value = txtFiltro.Text
            Dim da As New SqlDataAdapter(Cmd)
            da.Fill(dt)

            txtTotal.Text = dt.Rows.Count
            VistaDefault = txtRegistros.Text

            If dt.Rows.Count Mod VistaDefault = 0 Then

                TotalPaginas = dt.Rows.Count / VistaDefault
            Else
                Dim n As Double = (dt.Rows.Count / VistaDefault)
                TotalPaginas = n
            End If
            If TotalPaginas * VistaDefault < dt.Rows.Count Then
                TotalPaginas = TotalPaginas + 1
            End If


            cbxPaginas.Items.Clear()

            PFiltro = False

            Dim x As Integer
            For x = 0 To TotalPaginas - 1
                cbxPaginas.Items.Add(x + 1)
            Next

            If cbxPaginas.Items.Count > 0 Then cbxPaginas.SelectedIndex = 0
            PFiltro = True

            ini = 0
            fin = VistaDefault - 1
            paginar()


            BindingSource1.DataSource = dt
            ConexionODBC.Close()

            ' Going back to a page other than the first fires cbxPaginas_SelectedIndexChanged,
            ' which now runs because PFiltro is True, so that page is re-bound; for example, row
            ' 12 of page 2 is selected again if page 2 still has more than 12 rows.
            If posicionActual >= 0 AndAlso posicionActual < cbxPaginas.Items.Count Then cbxPaginas.SelectedIndex = posicionActual
            If Cod < Grid.Rows.Count Then
                Grid.Rows(Cod).Selected = True
                Grid.CurrentCell = Grid.Rows(Cod).Cells(0)
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' ini and fin must be set before this call; the grid shows whatever paginarDataDridView
    ''' returns for that range of dt.
    ''' </summary>
    Private Sub paginar()

        Grid.DataSource = PaginarDGV.paginarDataDridView(dt, ini, fin)

    End Sub
    ''' <summary>
    ''' Turns the selected page number n into ini = (n-1)*VistaDefault and fin = ini+VistaDefault-1,
    ''' then clamps fin; with 1250 rows and 500 per page, page 3 gives 1000 to 1249.
    ''' </summary>
    Private Sub cambiar_pagina()
        ini = 0
        fin = 0
        If cbxPaginas.Text = "1" Then
            fin = VistaDefault - 1
        Else
            ini = (Convert.ToInt32(cbxPaginas.Text) - 1) * VistaDefault
            fin = ini + VistaDefault - 1
        End If
        ' Keeps the last page from going past the end of dt when the row count is not a multiple
        ' of the page size.
        If fin >= dt.Rows.Count Then
            fin = dt.Rows.Count - 1
        End If

    End Sub
    Private Sub frmCatalogoInventario_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Deactivate

    End Sub
    Private Sub frmCatalogoInventario_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closes the quick filter together with the catalog, but only when FiltroRapido recorded
        ' it as open.
        If Rapidin = 1 Then FA.Close()
    End Sub

    Private Sub frmCatalogoInventario_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Handles keys at form level, which Windows Forms delivers only with KeyPreview on, so F2
        ' can open the quick filter from any control.
        If e.KeyCode = Keys.F2 Then FiltroRapido()
    End Sub
    ''' <summary>
    ''' The order of steps matters: strVista is read before LlenadoFiltroX queries it, cboCondicion
    ''' is filled before its saved index is restored, the menu table is built before the tree, and
    ''' PeriodoCargado runs after InicioBotones so it can turn off a button that InicioBotones
    ''' enabled. No inventory rows load until Mostrar is pressed.
    ''' </summary>
    Private Sub frmCatalogo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnLote.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FARMACIA", False)
        btnLote.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PEPS", False)
        TallaColor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False)
        strVista = ObtenerDatosIni(AppPath() & "\Vistas.ini", "DATOS", "INVENTARIO", "VISTA_INVENTARIO")

        LlenadoFiltroX()
        cbxPaginas.DropDownStyle = ComboBoxStyle.DropDownList

        With Me.cboCondicion
            .Items.Clear()
            .Items.Add("Que comience con")
            .Items.Add("Que contenga")
            .Items.Add("Que sea igual")
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' The default condition is "Que contenga", which is index 1.
            .SelectedIndex = 1

        End With
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        Dim SegundaConexion As String
        SegundaConexion = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CADENACONEXION2", "")
        If Len(SegundaConexion) > 0 Then
            ' Button 10 is shown only when a second connection string is configured; otherwise it
            ' keeps its designer visibility.
            Me.ToolBar1.Buttons(10).Visible = True
        End If

        ' The page size comes from REGISTROS (default 500) and is put into txtRegistros, which
        ' every reload reads.
        GloRegistros = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REGISTROS", "500"))
        txtRegistros.Text = GloRegistros
        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50

        SplitContainer1.SplitterDistance = 120
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4

        CrearDataSet()
        TreeView1.ImageList = ImageList2
        CrearNodosDelPadre(0, Nothing)

        'Botones
        InicioBotones()
        Me.ToolBar1.Buttons(9).Visible = TallaColor

        Dim Lineas As Boolean
        Lineas = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCH", False) Or ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSTOUCH", False)
        ' A touch setup shows button 9 even when TallaColor is false, matching the TALLACOLOR case
        ' that opens frmLineas.
        If Lineas Then ToolBar1.Buttons(9).Visible = True

        If PeriodoCargado() Then
            ToolBar1.Buttons(0).Enabled = False
        End If
        Dim campoEmpresa As String
        campoEmpresa = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOMBREEMPRESA", "")
        If Len(campoEmpresa) > 0 Then
            Me.Text = Me.Text & " ... [" & campoEmpresa & "]"
        End If
        Dim Entero As Integer = 0
        ' A saved index is applied only when it fits the refilled combo; a saved -1, written when
        ' nothing was selected, also passes and simply clears the selection.
        Entero = ObtenerDatosIni(AppPath() & "\UltRefresh.ini", "INVENTARIO", "FILTRARX", 0)
        If Entero <= Me.cboFiltrarX.Items.Count - 1 Then
            Me.cboFiltrarX.SelectedIndex = Entero
        End If

        Entero = ObtenerDatosIni(AppPath() & "\UltRefresh.ini", "INVENTARIO", "CONDICION", 1)
        If Entero <= Me.cboCondicion.Items.Count - 1 Then
            Me.cboCondicion.SelectedIndex = Entero
        End If

    End Sub

    ''' <summary>
    ''' Buttons are addressed by position, so each permission check applies to whichever button sits
    ''' at that index; button 12 is shown under the same permission number as button 11.
    ''' </summary>
    Private Sub InicioBotones()
        Me.ToolBar1.Buttons(0).Enabled = Acceso.Acceso(481, False, "")
        Me.ToolBar1.Buttons(1).Enabled = Acceso.Acceso(482, False, "")
        Me.ToolBar1.Buttons(2).Enabled = Acceso.Acceso(485, False, "")
        Me.ToolBar1.Buttons(3).Enabled = Acceso.Acceso(486, False, "")
        Me.ToolBar1.Buttons(4).Enabled = Acceso.Acceso(487, False, "")
        Me.ToolBar1.Buttons(5).Enabled = Acceso.Acceso(489, False, "")
        Me.ToolBar1.Buttons(6).Enabled = Acceso.Acceso(488, False, "")
        Me.ToolBar1.Buttons(11).Enabled = Acceso.Acceso(492, False, "")
        Dim TAG0 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TAG0", False)
        Me.ToolBar1.Buttons(12).Visible = Acceso.Acceso(492, False, "")

    End Sub
    ''' <summary>
    ''' Passing a view name replaces strVista for every later query; the view is then read in full
    ''' just to take its column names, which fill cboFiltrarX with the first one selected. If the
    ''' connection fails the combo is left as it was.
    ''' </summary>
    Public Sub LlenadoFiltroX(Optional ByVal Vista As String = "")
        Dim ConexionODBC As SqlConnection
        Dim i As Integer
        If Len(Vista) > 0 Then strVista = Vista
        ConexionODBC = New SqlConnection
        Dim cls As New clsConexiones.clsConexiones
        If Not cls.Conexion(ConexionODBC) = False Then
            cls = Nothing
            Dim cmd As New SqlCommand
            Dim ds As New DataSet
            Dim Str As String = "Select * From " & strVista

            cmd.Connection = ConexionODBC
            cmd.CommandType = CommandType.Text
            cmd.CommandText = Str
            Dim adp As New SqlDataAdapter(cmd)

            ' "Employee" is just the name of the table inside this local DataSet; only Tables(0)
            ' is read.
            adp.Fill(ds, "Employee")

            ConexionODBC.Close()
            cboFiltrarX.Items.Clear()
            For i = 0 To ds.Tables(0).Columns.Count - 1
                cboFiltrarX.Items.Add(ds.Tables(0).Columns(i).ColumnName)
            Next

            With cboFiltrarX
                .DropDownStyle = ComboBoxStyle.DropDownList
                .SelectedIndex = 0
            End With

        End If
    End Sub
    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Refresca()
    End Sub
    ''' <summary>
    ''' Splits the trimmed text on single spaces into up to four words; "tornillo acero  3/8 galv"
    ''' gives tornillo, acero, 3/8 and galv, one word leaves p2 to p4 empty, and a fifth word is
    ''' dropped because p4 keeps only the text up to its first space.
    ''' </summary>
    Private Sub AnalizaString(ByVal Cadena As String)
        p1 = Trim(Cadena)
        p2 = ""
        p3 = ""
        p4 = ""
        If InStr(p1, " ") > 0 Then
            p1 = Trim(Mid(p1, 1, InStr(p1, " ") - 1))
            ' Cuts the first word off the original argument by length, and Trim removes any run of
            ' spaces between words.
            Cadena = Trim(Mid(Cadena, Len(p1) + 1))

            p2 = Cadena
            If InStr(p2, " ") > 0 Then
                p2 = Trim(Mid(p2, 1, InStr(p2, " ") - 1))
                Cadena = Trim(Mid(Cadena, Len(p2) + 1))
                p3 = Cadena


                If InStr(p3, " ") > 0 Then
                    p3 = Trim(Mid(p3, 1, InStr(p3, " ") - 1))
                    Cadena = Trim(Mid(Cadena, Len(p3) + 1))
                    p4 = Cadena

                Else : Exit Sub
                End If


                If InStr(p4, " ") > 0 Then
                    p4 = Trim(Mid(p4, 1, InStr(p4, " ") - 1))
                Else : Exit Sub
                End If

            Else : Exit Sub
            End If
        Else : Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Saves the selected column and condition to UltRefresh.ini for the next Load, builds a
    ''' prefix, contains or equality query from cboCondicion, fills dt and hands over to
    ''' RefrescaGrid; an empty filter lists the whole view.
    ''' </summary>
    Private Sub Refresca()
        EscribirDatosIni(AppPath() & "\UltRefresh.ini", "INVENTARIO", "FILTRARX", cboFiltrarX.SelectedIndex)
        EscribirDatosIni(AppPath() & "\UltRefresh.ini", "INVENTARIO", "CONDICION", cboCondicion.SelectedIndex)
        Me.Cursor = Cursors.WaitCursor
        Grid.VirtualMode = True
        dt = New DataTable
        Dim ConexionODBC As New SqlConnection
        Dim Objetoconexion As New clsConexiones.clsConexiones
        If Objetoconexion.Conexion(ConexionODBC) = False Then Exit Sub
        Objetoconexion = Nothing
        Dim campo As String = cboFiltrarX.Text
        Dim Str As String = ""
        ' With AYUDA2020 on, a contains search of several words becomes one contains match per
        ' word joined by AND, so "acero tornillo" also finds rows where the words come in the
        ' other order.
        Dim AYUDAMODER As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AYUDA2020", False)
        If Len(txtFiltro.Text) = 0 Then
            Str = "Select * from " & strVista

        Else
            If cboCondicion.SelectedIndex = 0 Then
                Str = "Select * from " & strVista & " where " & campo & " LIKE @Cod + '%'"

            ElseIf cboCondicion.SelectedIndex = 1 Then
                Str = "Select * from " & strVista & " where " & campo & " LIKE '%' + @Cod + '%'"
                If AYUDAMODER Then
                    AnalizaString(txtFiltro.Text)
                    If Len(p4) > 0 Then
                        Str = "Select * from " & strVista & "  where " & campo & " LIKE '%' + @Cod + '%' AND " & campo & " LIKE '%' + @Cod1 + '%' AND " & campo & " LIKE '%' + @Cod2 + '%' AND " & campo & " LIKE '%' + @Cod3 + '%'"
                    ElseIf Len(p3) > 0 Then
                        Str = "Select * from " & strVista & "  where " & campo & " LIKE '%' + @Cod + '%' AND " & campo & " LIKE '%' + @Cod1 + '%' AND " & campo & " LIKE '%' + @Cod2 + '%'"
                    ElseIf Len(p2) > 0 Then
                        Str = "Select * from " & strVista & "  where " & campo & " LIKE '%' + @Cod + '%' AND " & campo & " LIKE '%' + @Cod1 + '%'"
                    Else

                    End If
                End If

            ElseIf cboCondicion.SelectedIndex = 2 Then
                Str = "Select * from " & strVista & " where " & campo & " =  + @Cod"
            End If
        End If
        Dim Cmd As New SqlCommand(Str, ConexionODBC)
        ' In multi-word mode all four parameters are always added even when the SQL uses fewer;
        ' with an empty filter the query has no placeholders, so the p values left from an earlier
        ' search go unused. A single word is sent as the trimmed p1 rather than the raw text.
        If AYUDAMODER And cboCondicion.SelectedIndex = 1 Then
            Cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
            Cmd.Parameters("@Cod").Value = p1
            Cmd.Parameters.Add("@Cod1", SqlDbType.VarChar)
            Cmd.Parameters("@Cod1").Value = p2
            Cmd.Parameters.Add("@Cod2", SqlDbType.VarChar)
            Cmd.Parameters("@Cod2").Value = p3
            Cmd.Parameters.Add("@Cod3", SqlDbType.VarChar)
            Cmd.Parameters("@Cod3").Value = p4
        Else
            If Len(txtFiltro.Text) > 0 Then
                Cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
                Cmd.Parameters("@Cod").Value = txtFiltro.Text
            End If
        End If


        Dim da As New SqlDataAdapter(Cmd)
        ' If the fill raises, the cursor is reset and the exception goes up to the caller, and
        ' Finally closes the connection either way.
        Try
            da.Fill(dt)
        Catch
            Me.Cursor = Cursors.Default
            Throw
        Finally
            ConexionODBC.Close()
        End Try

        RefrescaGrid()
    End Sub
    ''' <summary>
    ''' Works only from the current dt, so whatever assigns dt has to call it to update the total,
    ''' the page list and the grid.
    ''' </summary>
    Public Sub RefrescaGrid()

        txtTotal.Text = dt.Rows.Count
        VistaDefault = txtRegistros.Text

        ' Page count rounded up: 1000 rows at 500 give exactly 2; 1250 give 2.5, which the Integer
        ' assignment rounds to 2 (banker's rounding) and the check below raises to 3; 1750 give
        ' 3.5, which rounds to 4 and passes the check unchanged.
        If dt.Rows.Count Mod VistaDefault = 0 Then

            TotalPaginas = dt.Rows.Count / VistaDefault
        Else
            Dim n As Double = (dt.Rows.Count / VistaDefault)
            TotalPaginas = n
        End If
        ' Fixes the cases where the Integer conversion rounded down, so a partial last page always
        ' gets its own item.
        If TotalPaginas * VistaDefault < dt.Rows.Count Then
            TotalPaginas = TotalPaginas + 1
        End If


        ' With no rows TotalPaginas is 0, the loop adds nothing and no page is selected, although
        ' paginar still runs for 0 to VistaDefault-1.
        cbxPaginas.Items.Clear()

        PFiltro = False

        Dim x As Integer
        For x = 0 To TotalPaginas - 1
            cbxPaginas.Items.Add(x + 1)
        Next

        If cbxPaginas.Items.Count > 0 Then cbxPaginas.SelectedIndex = 0
        PFiltro = True

        ini = 0
        fin = VistaDefault - 1
        paginar()


        BindingSource1.DataSource = dt


        Me.Cursor = Cursors.Default
        Grid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Same width and format rules as FiltroExterno, but here every type test uses the grid
        ' column's ValueType.
        For i = 0 To Grid.Columns.Count - 1
            Dim valor As String
            Dim valN As Integer
            valor = Grid.Columns(i).Name
            valN = Val(ObtenerDatosIni(AppPath() & "\CAT_INVENTARIO.ini", "DATOS", valor, "-1"))
            If Not valN = -1 Then Grid.Columns(i).Width = valN
            If Grid.Columns(i).ValueType = Type.GetType("System.String") Then

            ElseIf Grid.Columns(i).ValueType = Type.GetType("System.DateTime") Then
                Grid.Columns(i).DefaultCellStyle.Format = "dd/MMM/yy"
            ElseIf Grid.Columns(i).ValueType = Type.GetType("System.Boolean") Then

            ElseIf Grid.Columns(i).ValueType = Type.GetType("System.Int32") Then

            ElseIf Grid.Columns(i).ValueType = Type.GetType("System.Int64") Then

            Else
                Grid.Columns(i).DefaultCellStyle.Format = "#,##0.00"
                Grid.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        Next

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Refrescada()
    End Sub

    Private Sub cbxPaginas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPaginas.SelectedIndexChanged
        ' Ignores the selection changes caused while the page list is being rebuilt.
        If Not PFiltro Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        cambiar_pagina()
        paginar()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Ver()
    End Sub

    Private Sub txtFiltro_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFiltro.GotFocus
        meColor = txtFiltro.BackColor
        ' Highlights the box and selects all its text so that typing replaces the previous filter.
        txtFiltro.BackColor = Color.FromArgb(153, 179, 204)
        txtFiltro.SelectionStart = 0
        txtFiltro.SelectionLength = txtFiltro.TextLength
        txtFiltro.SelectAll()
    End Sub

    Private Sub txtFiltro_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtFiltro.KeyDown
        If e.KeyCode <> Keys.Down Then Exit Sub
        ' The Down arrow moves focus to the grid, so results can be browsed without the mouse.
        e.Handled = True
        Grid.Focus()
    End Sub

    Private Sub txtFiltro_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtFiltro.KeyPress
        If e.KeyChar <> Chr(13) Then Exit Sub
        ' Enter runs the same search as the Mostrar button and is marked handled so the box does
        ' not process it.
        e.Handled = True
        btnMostrar.PerformClick()
    End Sub

    Private Sub txtFiltro_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFiltro.LostFocus
        txtFiltro.BackColor = meColor
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        ' One-shot: the timer turns itself off before giving the filter box focus.
        Timer1.Enabled = False
        txtFiltro.Focus()
    End Sub
    ''' <summary>
    ''' Copies all of dt into a DataSet through gridAux, with the header texts as column names,
    ''' writes row 1 as headers and the data from row 2 cell by cell into a new Excel workbook, sets
    ''' the CODIGO column to text first, and then shows Excel without saving.
    ''' </summary>
    Private Sub ExportaExcel()

        Me.Cursor = Cursors.WaitCursor
        Dim IndiceColumna As Integer
        Dim CavidaExcel As Boolean
        Dim Col As DataColumn
        Dim Fil As DataRow
        Dim NumFilaExcel As Integer
        Dim objdatatable As System.Data.DataTable
        Dim ConUnCaracter As String
        Dim LetraColumna As String
        Dim C As Integer = dt.Rows.Count - 1
        ' gridAux is bound to the whole dt, not to the page, so every row is exported.
        gridAux.DataSource = dt
        gridAux.Refresh()

        ' Creamos un DataSet donde almacenar los datos 
        Dim DataSet As New DataSet
        ' Creamos la tabla interna donde copiaremo el gridview 
        DataSet.Tables.Add()


        ' Creamos las columnas del DataSet como las del GridView 
        For NumColumnaGrid As Integer = 0 To gridAux.ColumnCount - 1
            ' Header texts become DataColumn names, so two columns with the same header text would
            ' make Add raise.
            DataSet.Tables(0).Columns.Add(gridAux.Columns(NumColumnaGrid).HeaderText)
        Next

        ' Una vez creadas las columnas pasamos los datos de las filas 
        For NumFilaGrid As Integer = 0 To gridAux.RowCount - 1
            ' Agregar una fila en la tabla que contiene los datos del gridview en el dataset 
            Dim NuevaFila As DataRow = DataSet.Tables(0).NewRow()
            ' Pasar los valores de las celdas 
            For NumColumnaGrid As Integer = 0 To gridAux.Columns.Count - 1
                NuevaFila(NumColumnaGrid) = gridAux.Rows(NumFilaGrid).Cells(NumColumnaGrid).Value
            Next
            DataSet.Tables(0).Rows.Add(NuevaFila)
        Next

        ' Creamos una nueva aplicación de Excel 
        Dim Excel As New Microsoft.Office.Interop.Excel.Application()
        ' Creamos un nuevo libro de excel 
        Dim LibroExcel As Microsoft.Office.Interop.Excel.Workbook = Excel.Workbooks.Add()
        ' Creamos una hoja de trabajo del libro 
        Dim HojaExcel As Microsoft.Office.Interop.Excel.Worksheet = LibroExcel.ActiveSheet()
        ' Le cambiamos el nombre a la hoja de trabajo 
        HojaExcel.Name = "Hoja1"

        objdatatable = DataSet.Tables(0)

        IndiceColumna = 0
        NumFilaExcel = 0

        'Agregamos los valores de las cabeceras de las columnas en las celdas de excel 
        For Each Col In objdatatable.Columns
            IndiceColumna = IndiceColumna + 1
            Excel.Cells(1, IndiceColumna) = Col.ColumnName
        Next

        ' Counts the columns before CODIGO; when there is no CODIGO column the count ends at the
        ' total number of columns.
        Dim ColumnaClaveAlfa As Integer = 0
        For Each Col In objdatatable.Columns
            If Col.ColumnName = "CODIGO" Then Exit For
            ColumnaClaveAlfa = ColumnaClaveAlfa + 1
        Next
        ' Turns that zero-based index into a column letter, so CODIGO third gives 2 and "C"; only
        ' A to Z are covered, and with no CODIGO in a five-column view the index is 5, giving "F",
        ' an empty column.
        Select Case ColumnaClaveAlfa
            Case 0
                LetraColumna = "A"
            Case 1
                LetraColumna = "B"
            Case 2
                LetraColumna = "C"
            Case 3
                LetraColumna = "D"
            Case 4
                LetraColumna = "E"
            Case 5
                LetraColumna = "F"
            Case 6
                LetraColumna = "G"
            Case 7
                LetraColumna = "H"
            Case 8
                LetraColumna = "I"
            Case 9
                LetraColumna = "J"
            Case 10
                LetraColumna = "K"
            Case 11
                LetraColumna = "L"
            Case 12
                LetraColumna = "M"
            Case 13
                LetraColumna = "N"
            Case 14
                LetraColumna = "O"
            Case 15
                LetraColumna = "P"
            Case 16
                LetraColumna = "Q"
            Case 17
                LetraColumna = "R"
            Case 18
                LetraColumna = "S"
            Case 19
                LetraColumna = "T"
            Case 20
                LetraColumna = "U"
            Case 21
                LetraColumna = "V"
            Case 22
                LetraColumna = "W"
            Case 23
                LetraColumna = "X"
            Case 24
                LetraColumna = "Y"
            Case 25
                LetraColumna = "Z"

        End Select

        ' A whole-column range such as "C:C".
        ConUnCaracter = LetraColumna & ":" & LetraColumna
        Excel.Range(ConUnCaracter).Select()
        With Excel.Selection
            ' Text format is set before any value is written so that codes such as "00123" keep
            ' their leading zeros instead of becoming numbers.
            .NumberFormat = "@"
        End With

        ' Recorremos todas las filas, y por cada fila todas las columnas 
        '   para ir escribiendo cada celda creada 
        For Each Fil In objdatatable.Rows

            NumFilaExcel = NumFilaExcel + 1

            IndiceColumna = 0

            For Each Col In objdatatable.Columns
                IndiceColumna = IndiceColumna + 1
                ' The +1 keeps data below the header row, so data row 1 goes to sheet row 2.
                Excel.Cells(NumFilaExcel + 1, IndiceColumna) = Fil.Item(Col.ColumnName)
            Next

        Next

        ' Ajustar el ancho de las columnas 
        HojaExcel.Columns.AutoFit()
        CavidaExcel = False
        Try
        Catch ex As Exception
            CavidaExcel = False
        End Try
        Excel.Visible = True 'hacemos visible el libro de excel

        Me.Cursor = Cursors.Default

    End Sub

    '''''''''''''''''''''''''''''''''''TREE VIEW'''''''''''''''''''''''''''''''

    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Stores each width under the column name for RefrescaGrid and FiltroExterno to restore;
        ' setting a width in those loops also raises this event and writes the same value back.
        EscribirDatosIni(AppPath() & "\CAT_INVENTARIO.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub


    ''' <summary>
    ''' Ignores nodes with an empty tag and the REPORTES and PROCESOS group nodes, requires a Perfil
    ''' entry with the same tag whose ID passes Acceso, then opens the expiry form for CADUCIDAD or
    ''' passes the tag to the report class or the process class according to the parent node's text;
    ''' errors are absorbed by the empty Catch.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Try


            If Not TreeView1.SelectedNode.Tag = "" Then
                Dim usarTag As String
                usarTag = UCase(TreeView1.SelectedNode.Text)
                If usarTag = "REPORTES" Or usarTag = "PROCESOS" Then
                    Exit Sub
                End If
                Dim x As Integer
                ' Several menu rows may share a tag; any one of them that grants access is enough
                ' to continue.
                For x = 0 To UBound(Perfil)
                    If Perfil(x).TAG = TreeView1.SelectedNode.Tag Then
                        If Acceso.Acceso(Perfil(x).Vector, True, "") Then
                            GoTo seguirtreeview
                        End If

                    End If
                Next
                ' No Perfil entry with the tag passed Acceso, so nothing opens.
                Exit Sub

seguirtreeview:

                ' The expiry report is this part's own form; the other report tags go to 018.
                If TreeView1.SelectedNode.Tag = "CADUCIDAD" Then
                    Dim frmC As New frmCaducidad
                    frmC.Show()
                    Exit Sub
                End If
                If UCase(TreeView1.SelectedNode.Parent.Text) = "REPORTES" Then
                    Dim Reportes As New clsReportesInve.clsReportesInve
                    Reportes.Reporte(TreeView1.SelectedNode.Tag)
                    Reportes = Nothing
                    Exit Sub
                End If
                If UCase(TreeView1.SelectedNode.Parent.Text) = "PROCESOS" Then
                    ' Created by name and bound at run time, like the adjustment class in Ajuste.
                    Dim Procesos As Object = Tardio("clsProcesosInventario.clsProcesosInventario")
                    Procesos.Procesos(TreeView1.SelectedNode.Tag, "")
                    Exit Sub
                End If


            End If
        Catch ex As Exception

        End Try

    End Sub
    ' Defines the dataset table, verifies that the requested records are retrieved
    ' and creates the table in memory. 
    Private Sub CrearDataSet()
        ' Reads the INVE rows of Menus ordered by column2 and keeps Perfil and TablaArbol in the
        ' same row order; on a failed connection it returns before TablaArbol exists.
        dataSetArbol = New DataSet("DataSetArbol")

        ' This local dt hides the form's dt field, so loading the menu leaves the grid data alone.
        Dim dt As New DataTable

        Dim ObjetoConexion As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        If ObjetoConexion.Conexion(cn) = False Then Exit Sub
        ' Items are read by position: 1 is the name, 2 the node id, 3 the parent id, 4 the tag and
        ' 5 the image, with ID read by name, so the Menus column order is part of the contract.
        dt = ObjetoConexion.LeerSQL("Select * from Menus Where Seccion='INVE' order by column2", cn)
        cn.Close()
        Dim x As Integer

        Dim nuevaTabla As DataTable = dataSetArbol.Tables.Add("TablaArbol")
        nuevaTabla.Columns.Add("NombreNodo", GetType(String))
        nuevaTabla.Columns.Add("IdentificadorNodo", GetType(Integer))
        nuevaTabla.Columns.Add("IdentificadorPadre", GetType(Integer))
        nuevaTabla.Columns.Add("TAG", GetType(String))
        nuevaTabla.Columns.Add("Imagen", GetType(Integer))

        For x = 0 To dt.Rows.Count - 1
            ' Grows Perfil by one slot per row, so Perfil(x) always belongs to Menus row x.
            ReDim Preserve Perfil(x)
            Perfil(x).TAG = dt.Rows(x).Item(4)
            Perfil(x).Vector = dt.Rows(x).Item("ID")
            ' Ids and image number go into Integer parameters, so a NULL in those Menus columns
            ' raises here.
            InsertarDataRow(dt.Rows(x).Item(1).ToString(), dt.Rows(x).Item(2), dt.Rows(x).Item(3), dt.Rows(x).Item(4).ToString(), dt.Rows(x).Item(5))

        Next x
    End Sub


    ' Creates the relationships between parent and child nodes. The method is recursive
    Private Sub CrearNodosDelPadre(ByVal indicePadre As Integer, ByVal nodePadre As TreeNode)
        ' Toma los hijos del Indice padre
        Dim table As New DataView(dataSetArbol.Tables("TablaArbol"))
        ' Coje el filtro de los hijos
        table.RowFilter = dataSetArbol.Tables("TablaArbol").Columns("IdentificadorPadre").ColumnName + " = " + indicePadre.ToString()
        ' coje las propiedades de el hijo
        Dim dataRowView As DataRowView
        ' Called first with parent 0 and no node for the roots, then once for each node with that
        ' node's id; parent links must form a tree rooted at 0, since a row that is its own parent
        ' recurses without end, and rows whose parent id matches no node never appear.
        Dim node As TreeNode

        For Each dataRowView In table
            node = New TreeNode()
            node.Text = dataRowView("NombreNodo").ToString().Trim()
            node.Tag = dataRowView("TAG").ToString().Trim()
            ' Both branches set the same image index from Imagen; only the 0 case also sets a
            ' state image key.
            If dataRowView("Imagen") = 0 Then
                node.ImageIndex = 0
                node.SelectedImageIndex = 0
                node.StateImageKey = 0

            Else


                node.ImageIndex = dataRowView("Imagen")
                node.SelectedImageIndex = dataRowView("Imagen")
            End If
            If nodePadre Is Nothing Then
                TreeView1.Nodes.Add(node)
            Else
                nodePadre.Nodes.Add(node)
            End If
            ' The recursion adds this node's children before the loop moves on to its next
            ' sibling.
            CrearNodosDelPadre(Int32.Parse(dataRowView("IdentificadorNodo").ToString()), node)

        Next
    End Sub

    ' Inserta las columnas y filas a la tabla en memoria
    Private Sub InsertarDataRow(ByVal column1 As String, ByVal column2 As Integer, ByVal column3 As Integer, ByVal TAG As String, ByVal Imagen As Integer)
        ' Adds one menu row to TablaArbol; the parameters are stored as they come in, and the
        ' typed columns convert them.
        Dim nuevaFila As DataRow = dataSetArbol.Tables("TablaArbol").NewRow()
        nuevaFila("NombreNodo") = column1
        nuevaFila("IdentificadorNodo") = column2
        nuevaFila("IdentificadorPadre") = column3
        nuevaFila("TAG") = TAG
        nuevaFila("Imagen") = Imagen
        dataSetArbol.Tables("TablaArbol").Rows.Add(nuevaFila)
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode <> Keys.Return Then Exit Sub
        ' Marked handled so the grid does not also act on Enter, which instead opens the current
        ' item.
        e.Handled = True
        Ver()
    End Sub

    Private Sub btnLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLote.Click
        Dim F As New frmPeps
        ' Opens the lot (PEPS) form, modeless; the button's visibility is set at Load.
        F.Show()
    End Sub

    ''' <summary>
    ''' Vector carries the Menus ID that is passed to Acceso, and TAG is compared with the tag of
    ''' the tree node that was double-clicked.
    ''' </summary>
    Private Structure Perfiles
        Public Vector As Integer
        Public TAG As String
    End Structure
End Class
