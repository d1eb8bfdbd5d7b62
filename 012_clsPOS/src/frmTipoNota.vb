' Lists the POS sale document types from DEF_DOCTOS and returns the chosen one's CLAVE to the
' caller. Load fills the list once, and Timer1 then selects the first row and gives the list
' focus. The accept button, a double-click and Enter all go through Seleccionar, which sets Tipo
' and Ok only when a row is selected. Callers should read Tipo only when Ok is True.
Imports System.Data.SqlClient
Public Class frmTipoNota
    Public Tipo As String
    ''' <summary>
    ''' Ok stays False when the form is closed by btnCerrar or without a selection.
    ''' </summary>
    Public Ok As Boolean = False
    Private Sub frmTipoNota_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With lstNotas
            .View = View.Details
            .GridLines = True
            .FullRowSelect = True
            .Columns.Add("Tipo", 70)
            .Columns.Add("Descripcion", 250)
            .SmallImageList = ImageList1
        End With

        Dim oData As New clsConexiones.clsConexiones
        Dim Sqlcnn As New SqlConnection

        ' If the connection fails, the list keeps its columns but no rows.
        If oData.Conexion(Sqlcnn) = False Then
            Exit Sub
        End If
        Dim Tabla As New DataTable
        ' The DEVPOS key is excluded, and rows appear in FOLIO order.
        Tabla = oData.LeerSQL("SELECT * FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='POS' AND CLAVE<>'DEVPOS' ORDER BY FOLIO", Sqlcnn)
        Sqlcnn.Close()

        If Tabla.Rows.Count = 0 Then
            Mensaje.Mensaje("No se han configurado documentos para el Punto de Venta (Notas).", , True)
            Exit Sub
        End If

        ' Only the first two entries are filled, for the Tipo and Descripcion columns; each item
        ' uses image 1 of ImageList1.
        Dim Items(8) As String
        For Each Row As DataRow In Tabla.Rows
            Items(0) = Row("CLAVE")
            Items(1) = Row("CONCEPTO")

            Dim item As New ListViewItem(Items, 1)
            lstNotas.Items.Add(item)
        Next
        With lstNotas
            .View = View.Details
            .GridLines = True
            .FullRowSelect = True
        End With

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer turns itself off so the first row is selected only once.
        Timer1.Enabled = False
        If lstNotas.Items.Count > 0 Then
            lstNotas.Items(0).Selected = True
        End If
        lstNotas.Focus()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Seleccionar()
    End Sub
    Private Sub Seleccionar()
        If lstNotas.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Me.Tipo = lstNotas.SelectedItems(0).SubItems(0).Text
        Me.Ok = True
        Me.Close()
    End Sub
    Private Sub lstNotas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNotas.DoubleClick
        Seleccionar()
    End Sub

    Private Sub lstNotas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstNotas.KeyPress
        ' Enter accepts like a double-click; setting Handled stops further handling of the key.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub lstNotas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
End Class
