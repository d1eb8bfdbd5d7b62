' Lists the database views that belong to one sales document family and lets the user make one of
' them the default. The caller sets tipoDoctos and VistaDefault before the form loads. On load,
' CargarVistas reads the whole schema catalog through clsConexiones, filters it by the family's
' name code and marks the default view with the second image. The toolbar's set-default action
' writes the chosen name to Vistas.ini, copies it into the matching frmLstFacturas field, and
' reloads the list so the marker moves to the new view.
Imports System.Data
Imports System.Data.SqlClient

Public Class frmVistas

    ''' <summary>
    ''' Chooses the name code and the window title. If it is left at 0, no branch matches and
    ''' TipoDoc stays empty; because InStr with an empty search string returns 1, every view is then
    ''' listed.
    ''' </summary>
    Public tipoDoctos As famVentas

    Public Ok As Boolean = False

    ''' <summary>
    ''' Compared with each view name during loading; the view that matches gets image index 1
    ''' instead of 0.
    ''' </summary>
    Public VistaDefault As String

    Public Seccion As String

    Private Sub frmVistas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargarVistas()
    End Sub

    Private Sub CargarVistas()

        With lstNotas
            .View = View.Details

            .GridLines = True
            .FullRowSelect = True

        End With

        ' Clearing both columns and items lets CargarVistas run again after a new default is set
        ' without adding a second column or duplicate rows.
        lstNotas.Columns.Clear()
        lstNotas.Items.Clear()
        lstNotas.Columns.Add("Descripcion", 400)

        lstNotas.SmallImageList = ImageList1

        Dim objConexion As New clsConexiones.clsConexiones
        Dim objCnx As New SqlClient.SqlConnection
        Dim item1 As ListViewItem

        ' If the connection fails, the form stays open with an empty list and no message.
        If objConexion.Conexion(objCnx) = False Then
            Exit Sub

        Else
            Dim Tablas As New DataTable
            Tablas = objConexion.LeerSQL("SELECT * FROM INFORMATION_SCHEMA.TABLES", objCnx)

            ' The connection is closed right after the read because the rest of the method works
            ' only on the returned DataTable.
            objCnx.Close()

            ' This only catches a database with no tables at all; if no view matches, the check
            ' after the loop shows it.
            If Tablas.Rows.Count = 0 Then
                modFacturas.Mensaje.Mensaje("No se han configurado documentos para el Punto de Venta (Notas).", "", True, False, True)
                Exit Sub
            End If

            ' Only index 0 is filled, with the view name, and the list has a single column, so
            ' only that text is shown.
            Dim Elementos(8) As String
            Dim i As Integer
            Dim TipoDoc As String = ""

            If tipoDoctos = famVentas.Facturas Then
                Text = "VISTAS DE FACTURAS DISPONIBLES"
                TipoDoc = "FACT"

            ElseIf tipoDoctos = famVentas.Remisiones Then
                TipoDoc = "REM"
                Text = "VISTAS DE REMISIONES DISPONIBLES"

            ElseIf tipoDoctos = famVentas.Pedidos Then
                TipoDoc = "PED"
                Text = "VISTAS DE PEDIDOS DISPONIBLES"

            ElseIf tipoDoctos = famVentas.Cotizaciones Then
                TipoDoc = "COT"
                Text = "VISTAS DE COTIZACIONES DISPONIBLES"

            ElseIf tipoDoctos = famVentas.Devoluciones Then
                TipoDoc = "DEVFACT"
                Text = "VISTAS DE DEVOLUCIONES DISPONIBLES"

            End If

            ' Counts from 1, so each row is read at i - 1.
            For i = 1 To Tablas.Rows.Count
                Dim oDataRow As DataRow = Tablas.Rows(i - 1)


                ' INFORMATION_SCHEMA.TABLES reports base tables as "BASE TABLE", so only views
                ' pass this test.
                If oDataRow("TABLE_TYPE") = "VIEW" Then
                    ' The code may appear anywhere in the view name. InStr returns its 1-based
                    ' position or 0. Return views also contain "FACT", so they are kept out of
                    ' the invoice list.
                    If InStr(oDataRow("TABLE_NAME"), TipoDoc) <> 0 AndAlso Not (TipoDoc = "FACT" AndAlso InStr(oDataRow("TABLE_NAME"), "DEVFACT") <> 0) Then
                        Elementos(0) = oDataRow("TABLE_NAME")
                        Dim Imgen As Integer = 0
                        If VistaDefault = oDataRow("TABLE_NAME") Then
                            Imgen = 1
                        End If

                        item1 = New ListViewItem(Elementos, Imgen)
                        lstNotas.Items.Add(item1)
                    End If

                End If

            Next
            ' Also shown when tables exist but no view matches the code, for example "REM" when
            ' the database has only invoice views.
            If lstNotas.Items.Count = 0 Then
                modFacturas.Mensaje.Mensaje("No se han configurado documentos para el Punto de Venta (Notas).", "", True, False, True)
            End If
            lstNotas.Refresh()

        End If

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Disables itself first so it acts only once. It then selects the first row and focuses the
    ''' list so the keyboard works without a click.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        If lstNotas.Items.Count = 0 Then Exit Sub
        lstNotas.Items(0).Selected = True
        lstNotas.Focus()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Seleccionar()
    End Sub

    Private Sub Seleccionar()
        If lstNotas.SelectedItems.Count = 0 Then Exit Sub

    End Sub

    Private Sub lstNotas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Seleccionar()
    End Sub

    Private Sub lstNotas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Dispatches on the button's Tag text, so a tag renamed in the designer no longer reaches its
    ''' branch.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag
            Case "EJECUTAR"
                Seleccionar()
            Case "ESTABLECER"
                If lstNotas.SelectedItems.Count = 0 Then Exit Sub

                If tipoDoctos = famVentas.Facturas Then
                    ' Each family keeps its own key under section DATOS in Vistas.ini, in the
                    ' folder AppPath returns, for example FACTURAS set to the chosen view name.
                    EscribirDatosIni(AppPath() + "\Vistas.ini", "DATOS", "FACTURAS", lstNotas.SelectedItems(0).SubItems(0).Text)
                    frmLstFacturas.strVistaFacturas = lstNotas.SelectedItems(0).SubItems(0).Text

                ElseIf tipoDoctos = famVentas.Remisiones Then
                    EscribirDatosIni(AppPath() + "\Vistas.ini", "DATOS", "REMISIONES", lstNotas.SelectedItems(0).SubItems(0).Text)
                    frmLstFacturas.strVistaRemisiones = lstNotas.SelectedItems(0).SubItems(0).Text

                ElseIf tipoDoctos = famVentas.Pedidos Then
                    EscribirDatosIni(AppPath() + "\Vistas.ini", "DATOS", "PEDIDOS", lstNotas.SelectedItems(0).SubItems(0).Text)
                    frmLstFacturas.strVistaPedidos = lstNotas.SelectedItems(0).SubItems(0).Text

                ElseIf tipoDoctos = famVentas.Cotizaciones Then
                    EscribirDatosIni(AppPath() + "\Vistas.ini", "DATOS", "COTIZACIONES", lstNotas.SelectedItems(0).SubItems(0).Text)
                    frmLstFacturas.strVistaCotizaciones = lstNotas.SelectedItems(0).SubItems(0).Text

                ElseIf tipoDoctos = famVentas.Devoluciones Then
                    EscribirDatosIni(AppPath() + "\Vistas.ini", "DATOS", "DEVOLUCIONES", lstNotas.SelectedItems(0).SubItems(0).Text)
                    frmLstFacturas.strVistaDevoluciones = lstNotas.SelectedItems(0).SubItems(0).Text

                End If

                Seleccionar()
                ' The name is read before CargarVistas clears the items. Swapping these two lines
                ' would leave no selected item to read, and the access would fail.
                VistaDefault = lstNotas.SelectedItems(0).SubItems(0).Text
                CargarVistas()

                MsgBox("Vista por default establecida con éxito.")


        End Select


    End Sub

    Private Sub lstNotas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Explicit values start at 1, so an unset tipoDoctos, which is 0, matches no member and takes
    ''' none of the branches above.
    ''' </summary>
    Enum famVentas As System.Int32
        Facturas = 1
        Remisiones = 2
        Devoluciones = 3
        Pedidos = 4
        Cotizaciones = 5

    End Enum
End Class
