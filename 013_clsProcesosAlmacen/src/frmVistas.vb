''' <summary>
''' Lists database views whose names contain "ALM"; the caller sets VistaDefault first so that row
''' gets the pin icon.
''' </summary>
Public Class frmVistas
    Public Ok As Boolean = False
    Public VistaDefault As String
    Public Seccion As String

    Private Sub frmVistas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        CargarVistas()
    End Sub
    Private Sub CargarVistas()
        With lstNotas
            .View = View.Details
            .GridLines = True
            .FullRowSelect = True
        End With
        lstNotas.Columns.Clear()
        lstNotas.Items.Clear()

        lstNotas.Columns.Add("Descripcion", 400)
        lstNotas.SmallImageList = ImageList1

        Dim Conn As New clsConexiones.clsConexiones
        Dim dtMovto As DataTable
        Dim Conexion As New SqlClient.SqlConnection

        ' With no connection the list stays empty and no message is shown.
        If Not Conn.Conexion(Conexion) Then Exit Sub

        dtMovto = New DataTable
        dtMovto = Conn.LeerSQL("SELECT * FROM INFORMATION_SCHEMA.TABLES", Conexion)
        Conexion.Close()
        ' This counts every table and view returned, before the view and name filters.
        If dtMovto.Rows.Count = 0 Then
            Mensaje.Mensaje("No se han configurado vistar para el Modulo de Almácen (Notas).", , True)
            Exit Sub
        End If

        Dim item As ListViewItem
        Dim vReg(8) As String
        Dim vDeft As Integer = 1
        For Each rowMovto As DataRow In dtMovto.Rows
            If rowMovto!TABLE_TYPE = "VIEW" Then
                If InStr(rowMovto!TABLE_NAME, "ALM") Then
                    vReg(0) = rowMovto!TABLE_NAME
                    Dim Vaa As Integer = 0
                    ' Image 1 of ImageList1 is the pin; every other row gets image 0, the grid.
                    If VistaDefault = rowMovto!TABLE_NAME Then
                        Vaa = 1
                    End If
                    item = New ListViewItem(vReg, Vaa)
                    lstNotas.Items.Add(item)
                End If
            End If
        Next
        If lstNotas.Items.Count = 0 Then
            Mensaje.Mensaje("No se han configurado vistar para el Modulo de Almácen (Notas).", , True)
        End If
        lstNotas.Refresh()
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so the first row is selected only once, after the form has loaded.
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
    Private Sub lstNotas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNotas.DoubleClick
        Seleccionar()
    End Sub

    Private Sub lstNotas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstNotas.KeyPress
        If e.KeyChar <> Chr(13) Then Exit Sub
        ' Marks Enter as handled so the list does no further processing of it.
        e.Handled = True
        Seleccionar()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag
            Case "EJECUTAR"
                Seleccionar()
            Case "ESTABLECER"
                If lstNotas.SelectedItems.Count = 0 Then Exit Sub
                EscribirDatosIni(AppPath() & "\Vistas.ini", "DATOS", "ALMACEN", lstNotas.SelectedItems(0).SubItems(0).Text)
                Seleccionar()
                ' Read here, before CargarVistas clears the items and the selection.
                VistaDefault = lstNotas.SelectedItems(0).SubItems(0).Text
                ' Rebuilt so the pin moves to the new default.
                CargarVistas()
                MsgBox("Vista por default establecida con éxito.")
        End Select
    End Sub

    Private Sub lstNotas_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

    End Sub
End Class
