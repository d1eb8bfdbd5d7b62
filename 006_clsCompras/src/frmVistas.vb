' Lists the database views whose names contain a marker for the chosen purchase document family,
' and lets the user set one as the default listing view. The caller sets tipoDoctos and
' VistaDefault before showing the form. Load calls CargarVistas, which reads
' INFORMATION_SCHEMA.TABLES and fills lstNotas, marking the current default with image 1. The
' ESTABLECER toolbar button saves the selection to Vistas.ini and to frmLstCompras, then reloads
' the list so the marker moves.
Imports System.Data.SqlClient
Public Class frmVistas
    Public Enum famCompras
        OrdenesCompra = 1
        Compras = 2
        DevCompra = 3
    End Enum
    Public Ok As Boolean = False
    Public VistaDefault As String
    ''' <summary>
    ''' Picks both the name marker used in CargarVistas and the INI key written by the toolbar
    ''' handler.
    ''' </summary>
    Public tipoDoctos As famCompras

    Private Sub frmVistas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargarVistas()

    End Sub
    Private Sub CargarVistas()
        With lstNotas
            .View = View.Details
            .GridLines = True
            .FullRowSelect = True

        End With
        ' Clearing columns and items lets CargarVistas run again after ESTABLECER without
        ' duplicating rows.
        lstNotas.Columns.Clear()
        lstNotas.Items.Clear()

        lstNotas.Columns.Add("Descripcion", 400)

        lstNotas.SmallImageList = ImageList1

        Dim cnn As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection

        If cnn.Conexion(cn) = False Then
            Exit Sub
        End If

        Dim dt As New DataTable
        ' Every table and view of the connected database comes back; the loop below keeps only
        ' views. The connection can close at once because the rows are already in dt.
        dt = cnn.LeerSQL("SELECT * FROM INFORMATION_SCHEMA.TABLES", cn)
        cn.Close()

        If dt.Rows.Count = 0 Then
            modCompras.Mensaje.Mensaje("No se han configurado documentos para el Punto de Venta (Notas).", "", True, False, True)
            Exit Sub
        End If

        ' Only element 0 is set, so each item carries just the view name in the single column.
        Dim Colum(8) As String
        Dim S As String = ""

        If tipoDoctos = famCompras.Compras Then
            S = "COMP"
        ElseIf tipoDoctos = famCompras.OrdenesCompra Then
            S = "ORDEN"
        ElseIf tipoDoctos = famCompras.DevCompra Then
            S = "DEVCMPA"
        End If

        Dim it As Integer = 1
        For Each renglon As DataRow In dt.Rows

            If renglon("TABLE_TYPE") = "VIEW" Then
                ' InStr returns the 1-based position of S, or 0 when S is absent, so a view
                ' qualifies if S appears anywhere in its name. For example, with S = "ORDEN", a
                ' view named VW_ORDEN_PEND gives 4 and is listed.
                If InStr(renglon("TABLE_NAME"), S) Then
                    Colum(0) = renglon("TABLE_NAME")
                    Dim i As Integer = 0
                    ' Image index 1 marks the saved default; every other view uses index 0.
                    If VistaDefault = renglon("TABLE_NAME") Then
                        i = 1
                    End If
                    Dim x As New ListViewItem(Colum, i)
                    lstNotas.Items.Add(x)

                End If
            End If
        Next
        ' Same message as the empty-schema case, shown when views exist but none carries the
        ' marker.
        If lstNotas.Items.Count = 0 Then
            modCompras.Mensaje.Mensaje("No se han configurado documentos para el Punto de Venta (Notas).", "", True, False, True)
        End If

        lstNotas.Refresh()

    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling first makes the tick act once: it selects the first row and focuses the list
        ' so the keyboard works at once.
        Timer1.Enabled = False

        If lstNotas.Items.Count = 0 Then
            Exit Sub
        End If
        lstNotas.Items(0).Selected = True
        lstNotas.Focus()
    End Sub
    Private Sub Seleccionar()

        If lstNotas.SelectedItems.Count = 0 Then
            Exit Sub
        End If

    End Sub

    Private Sub lstNotas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNotas.DoubleClick
        Seleccionar()
    End Sub

    Private Sub lstNotas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstNotas.KeyPress
        ' Chr(13) is Enter; marking it handled stops further processing of the key.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag
            Case "EJECUTAR"
                Seleccionar()

            Case "ESTABLECER"

                ' Each family writes its own key under DATOS in Vistas.ini and updates the
                ' matching field on frmLstCompras, so the choice applies now and on later runs.
                If lstNotas.SelectedItems.Count = 0 Then
                    Exit Sub
                End If
                If tipoDoctos = famCompras.Compras Then
                    modCompras.EscribirDatosIni(modCompras.AppPath & "\Vistas.ini", "DATOS", "COMPRAS", lstNotas.SelectedItems(0).SubItems(0).Text)
                    frmLstCompras.strVistaCompras = lstNotas.SelectedItems(0).SubItems(0).Text
                ElseIf tipoDoctos = famCompras.DevCompra Then
                    modCompras.EscribirDatosIni(modCompras.AppPath & "\Vistas.ini", "DATOS", "DEVOLUCIONESCOMPRA", lstNotas.SelectedItems(0).SubItems(0).Text)
                    frmLstCompras.strVistaDevoluciones = lstNotas.SelectedItems(0).SubItems(0).Text
                ElseIf tipoDoctos = famCompras.OrdenesCompra Then
                    modCompras.EscribirDatosIni(modCompras.AppPath & "\Vistas.ini", "DATOS", "ORDENCOMPRAS", lstNotas.SelectedItems(0).SubItems(0).Text)
                    frmLstCompras.strVistaOrdenes = lstNotas.SelectedItems(0).SubItems(0).Text
                End If

                Seleccionar()
                ' The name is read before CargarVistas, because reloading clears the items and
                ' with them the selection.
                VistaDefault = lstNotas.SelectedItems(0).SubItems(0).Text
                CargarVistas()
                MsgBox("Vista por default establecida con éxito.")
        End Select

    End Sub

    Private Sub lstNotas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNotas.SelectedIndexChanged

    End Sub
End Class
