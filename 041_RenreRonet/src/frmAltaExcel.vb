Imports System.Data.SqlClient
''' <summary>
''' Loads a catalogue (customers, suppliers or products) from the first sheet of an Excel book. The
''' first row names the columns; those that the table has are written, the others are passed over.
''' A row is written only when its key is filled and not yet in the table; the reading stops at the
''' first row whose key is empty. frmClientes, frmProveedores and frmInventario are its three uses.
''' </summary>
Public Class frmAltaExcel
    Private Tabla As String
    Private Clave As String

    Public Sub New(ByVal Tabla As String, ByVal Clave As String)
        InitializeComponent()
        Me.Tabla = Tabla
        Me.Clave = Clave
    End Sub

    Private Sub btnArchivo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnArchivo.Click
        Dim Archivo As New OpenFileDialog
        Archivo.Filter = "Archivos de Excel (*.xlsx)|*.xlsx"
        If Archivo.ShowDialog = Windows.Forms.DialogResult.OK Then txtArchivo.Text = Archivo.FileName
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Not IO.File.Exists(txtArchivo.Text) Then
            MsgBox("Selecciona el archivo de Excel.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim Altas As Integer = Importar(txtArchivo.Text)
        Me.Cursor = Cursors.Default
        MsgBox(Altas & " registros dados de alta en " & Tabla & ".", MsgBoxStyle.Information)
    End Sub

    ''' <summary>Writes the new rows of the book into the table and gives how many.</summary>
    Public Function Importar(ByVal Archivo As String) As Integer
        Dim Excel As New Microsoft.Office.Interop.Excel.Application
        Dim Hoja = Excel.Workbooks.Open(Archivo).Worksheets(1)
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexion.Conexion(Cnn) Then Return 0
        Dim Columnas As DataColumnCollection = Conexion.LeerSQL("SELECT * FROM " & Tabla & " WHERE 1=0", Cnn).Columns

        ' Column number in the book of each column of the table it names.
        Dim Campos As New Dictionary(Of String, Integer)
        Dim c As Integer = 1
        Do While Convert.ToString(Hoja.Cells(1, c).Value) <> ""
            Dim Nombre As String = UCase(Trim(Convert.ToString(Hoja.Cells(1, c).Value)))
            If Columnas.Contains(Nombre) AndAlso Not Columnas(Nombre).AutoIncrement Then Campos(Nombre) = c
            c += 1
        Loop
        If Not Campos.ContainsKey(Clave) Then
            Cnn.Close()
            MsgBox("El archivo no tiene la columna " & Clave & ".", MsgBoxStyle.Exclamation)
            Return 0
        End If

        Dim Altas As Integer = 0
        Dim r As Integer = 2
        Do While Trim(Convert.ToString(Hoja.Cells(r, Campos(Clave)).Value)) <> ""
            Dim Existe As New SqlCommand("SELECT COUNT(*) FROM " & Tabla & " WHERE " & Clave & "=@Clave", Cnn)
            Existe.Parameters.AddWithValue("@Clave", Trim(Convert.ToString(Hoja.Cells(r, Campos(Clave)).Value)))
            If CInt(Existe.ExecuteScalar()) = 0 Then
                Dim Alta As New SqlCommand("INSERT INTO " & Tabla & " (" & String.Join(", ", Campos.Keys) & ") VALUES (@" & String.Join(", @", Campos.Keys) & ")", Cnn)
                For Each Campo As KeyValuePair(Of String, Integer) In Campos
                    Dim Valor As Object = Hoja.Cells(r, Campo.Value).Value
                    If Campo.Key = Clave Then Valor = Trim(Convert.ToString(Valor))
                    Alta.Parameters.AddWithValue("@" & Campo.Key, If(Valor Is Nothing, DBNull.Value, Valor))
                Next
                Alta.ExecuteNonQuery()
                Altas += 1
            End If
            r += 1
        Loop
        Cnn.Close()
        Return Altas
    End Function

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class

''' <summary>Customers from Excel (frmHerramientas, frmTools2018).</summary>
Public Class frmClientes
    Inherits frmAltaExcel
    Public Sub New()
        MyBase.New("CLIENTES", "CLAVE")
        Me.Text = "Alta de Clientes desde Excel"
    End Sub
End Class

''' <summary>Suppliers from Excel (frmHerramientas, frmTools2018).</summary>
Public Class frmProveedores
    Inherits frmAltaExcel
    Public Sub New()
        MyBase.New("PROVEEDORES", "CLAVE")
        Me.Text = "Alta de Proveedores desde Excel"
    End Sub
End Class

''' <summary>Products from Excel (frmHerramientas).</summary>
Public Class frmInventario
    Inherits frmAltaExcel
    Public Sub New()
        MyBase.New("INVENTARIO", "CODIGO")
        Me.Text = "Alta de Inventario desde Excel"
    End Sub
End Class
