' Lists the database views whose names contain "CLIE" and passes the chosen view name to
' frmCatClientes.LlenadoFiltroX. Loading reads INFORMATION_SCHEMA.TABLES and filters it here,
' marking the view equal to VistaDefault with image index 1. A view is chosen by double-click,
' Enter or the EJECUTAR toolbar button. ESTABLECER also saves the name to Vistas.ini under the key
' held in Seccion, then reloads the list, so callers set VistaDefault and Seccion before showing
' the form.
Imports clsClientes.modClientes
Imports clsProcedures.clsCRUD
Imports clsClientes.VariablesGlobales
Imports clsConexiones

Public Class frmVistas
    Public Ok As Boolean = False
    Public VistaDefault As String
    Public Seccion As String

    Private Sub frmVistas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargarVistas()
    End Sub

    Private Sub CargarVistas()
        ' Only element 0 is filled; it becomes the item text, the one visible column.
        Dim Vista(8) As String
        Dim I As Integer
        Dim X1 As Integer = 0
        Dim DefaultXML As String
        Dim Cadena As String

        With Me.lstNotas
            .View = View.Details
            .GridLines = True
            .FullRowSelect = True
        End With

        ' Clearing columns and items lets ESTABLECER call this again without duplicating rows.
        Me.lstNotas.Columns.Clear()
        Me.lstNotas.Items.Clear()

        lstNotas.Columns.Add("Descripcion", 400)
        lstNotas.SmallImageList = ImageList1

        Dim con As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        ' On a failed connection the list stays empty and no message is shown.
        If con.Conexion(cn) = False Then Exit Sub
        Dim dr As DataRow
        Dim dt As DataTable = New DataTable
        ' Every table and view in the database comes back; the loop below keeps only views.
        dt = con.LeerSQL("SELECT * FROM INFORMATION_SCHEMA.TABLES", cn)
        cn.Close()

        ' This fires only when the database has no tables at all. If there are tables but no
        ' matching views, the check after the loop shows it.
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se han configurado documentos para el Punto de Venta (Notas).", "", True)
            Exit Sub
        End If

        Dim L As ListViewItem

        For Each dr In dt.Rows
            If dr("TABLE_TYPE") = "VIEW" Then
                ' InStr returns a 1-based position or 0, so a name with CLIE anywhere passes, e.g.
                ' VW_CLIENTES matches at position 4.
                If InStr(dr("TABLE_NAME"), "CLIE") Then
                    Vista(0) = dr("TABLE_NAME")
                    X1 = 0
                    ' X1 picks the image, 1 only for the row whose name equals VistaDefault.
                    If VistaDefault = dr("TABLE_NAME") Then X1 = 1
                    L = New ListViewItem(Vista, X1)
                    Me.lstNotas.Items.Add(L)
                End If
            End If
        Next
        If lstNotas.Items.Count = 0 Then
            Mensaje.Mensaje("No se han configurado documentos para el Punto de Venta (Notas).", "", True)
        End If

        lstNotas.Refresh()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Turning the timer off first makes this run once per enable.
        Timer1.Enabled = False

        If lstNotas.Items.Count = 0 Then Exit Sub
        ' Pre-selecting the first row lets Enter choose it at once.
        lstNotas.Items(0).Selected = True
        lstNotas.Focus()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Seleccionar()
    End Sub

    Private Sub Seleccionar()
        If lstNotas.SelectedItems.Count = 0 Then Exit Sub

        ' The first column holds the view name.
        frmCatClientes.LlenadoFiltroX(lstNotas.SelectedItems(0).SubItems(0).Text)
    End Sub

    Private Sub lstNotas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNotas.DoubleClick
        Seleccionar()
    End Sub

    Private Sub lstNotas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstNotas.KeyPress
        ' Chr(13) is Enter; Handled stops the control's default key processing.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' A button whose Tag matches neither case does nothing.
        Select Case e.Button.Tag
            Case "EJECUTAR"
                Seleccionar()
            Case "ESTABLECER"
                If lstNotas.SelectedItems.Count = 0 Then Exit Sub
                EscribirDatosIni(AppPath() & "\Vistas.ini", "DATOS", Seccion, lstNotas.SelectedItems(0).SubItems(0).Text)
                Seleccionar()
                ' The name must be read before CargarVistas clears the list, since afterwards
                ' nothing is selected.
                Me.VistaDefault = lstNotas.SelectedItems(0).SubItems(0).Text
                CargarVistas()
                MsgBox("Vista por default establecida con éxito.", MsgBoxStyle.OkOnly)
        End Select
    End Sub

    Private Sub lstNotas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNotas.SelectedIndexChanged

    End Sub
End Class
