' Shows the salespeople from the VENDEDORES table, sorted by name, in a list so the user can pick
' one and return its key. Load fills the list. A timer then preselects the first row. Accept, a
' double-click or Enter all call Regresar, which stores the chosen key in Clave, sets Ok and
' closes the form.
Imports clsConexiones
Imports System.Data.SqlClient


Public Class frmAyudaVendedores
    ''' <summary>
    ''' Set True only when a row is chosen, so callers should check it before reading Clave.
    ''' </summary>
    Public Ok As Boolean
    Public Clave As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmAyudaVendedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim I As Integer

        With lstNotas
            .View = View.Details
            .GridLines = True
            .FullRowSelect = True
            ' The first column holds each CLAVE and the second holds each NOMBRE, filled from
            ' Articulos(0) and Articulos(1) below.
            .Columns.Add("Tipo", 70)
            .Columns.Add("Descripcion", 250)

            Dim c As New clsConexiones.clsConexiones
            Dim cn As New SqlConnection

            ' If the connection fails, the form still opens with headers but no rows.
            If Not c.Conexion(cn) Then Exit Sub

            Dim Dt As New DataTable

            Dt = c.LeerSQL("SELECT CLAVE, NOMBRE FROM VENDEDORES ORDER BY NOMBRE", cn)
            cn.Close()

            If Dt.Rows.Count = 0 Then
                Call modCxC.Mensaje.Mensaje("No se han configurado Vendedores.", "", True, False, True)
                Exit Sub
            End If

            Dim Articulos(8) As String
            I = 1

            For Each row As DataRow In Dt.Rows
                Articulos(0) = row("CLAVE")
                Articulos(1) = row("NOMBRE")
                Dim lvlArticulos As New ListViewItem(Articulos, 0)
                lstNotas.Items.Add(lvlArticulos)
            Next

        End With
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Regresar()
    End Sub

    Private Sub Regresar()
        Clave = ""
        ' With no selection the form stays open, Clave is left empty and Ok is not changed.
        If lstNotas.SelectedItems.Count = 0 Then Exit Sub

        ' SubItems(0) is the first column, which holds the CLAVE.
        Clave = lstNotas.SelectedItems(0).SubItems(0).Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub tmrPosicionar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        ' While the list is empty the timer keeps ticking and Accept stays disabled. Once rows
        ' exist, it stops after selecting the first row.
        If lstNotas.Items.Count = 0 Then
            btnAceptar.Enabled = False
            Exit Sub
        End If

        tmrPosicionar.Enabled = False
        lstNotas.Items(0).Selected = True
        lstNotas.Focus()
    End Sub

    Private Sub lstNotas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNotas.DoubleClick
        Regresar()
    End Sub

    Private Sub lstNotas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstNotas.KeyPress
        ' Enter confirms just like Accept, and setting Handled keeps the key from being processed
        ' further.
        If e.KeyChar = vbCr Then
            e.Handled = True
            Regresar()
        End If
    End Sub

End Class
