' Lets the user pick one of five price tiers for an inventory item. The caller sets Codigo,
' Descripcion and the current Precio, then shows the form. On load, the item's five prices are
' read from INVENTARIO by code, cached in fields and written onto five buttons. Each price button
' copies its tier into Precio, sets Ok to True and closes the form. The close button sets Ok to
' False instead.
Imports System.Data
Imports System.Data.SqlClient
Imports clsConexiones
Imports clsCalculos
Imports clsMensaje
Imports clsProcedures


Public Class frmPrecios

    ''' <summary>
    ''' Codigo, Descripcion and Precio are inputs set before loading; after closing, Precio holds
    ''' the chosen tier and Ok tells whether a tier was picked.
    ''' </summary>
    Public Codigo As String
    Public Descripcion As String
    Public Precio As Double
    Public Ok As Boolean

    ''' <summary>
    ''' The tiers are cached at load so each click handler can return its price without another
    ''' query.
    ''' </summary>
    Dim Precio1 As Double
    Dim Precio2 As Double
    Dim Precio3 As Double
    Dim Precio4 As Double
    Dim Precio5 As Double


    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Precio is left as the caller passed it, so the caller should check Ok before using it.
        Ok = False
        Me.Close()
    End Sub

    Private Sub frmPrecios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblDescripcion.Text = Descripcion
        lblPrecio.Text = Format(Precio, "#,##0.00")

        Dim SQL As String
        Dim Cn As New SqlConnection
        Dim Co As New clsConexiones.clsConexiones
        Co.Conexion(Cn)
        Dim Dt As New DataTable

        ' Single quotes in the code are doubled so the value stays inside the SQL literal; for
        ' example, A'B is sent as 'A''B'.
        SQL = "SELECT DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5  FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'"
        Dt = Co.LeerSQL(SQL, Cn)

        Precio1 = Dt(0)("PRECIO1")
        Precio2 = Dt(0)("PRECIO2")
        Precio3 = Dt(0)("PRECIO3")
        Precio4 = Dt(0)("PRECIO4")
        Precio5 = Dt(0)("PRECIO5")

        btnPrecio1.Text = Format(Precio1, "#,##0.00")
        btnPrecio2.Text = Format(Precio2, "#,##0.00")
        btnPrecio3.Text = Format(Precio3, "#,##0.00")
        btnPrecio4.Text = Format(Precio4, "#,##0.00")
        btnPrecio5.Text = Format(Precio5, "#,##0.00")

        ' The tier 1 button always stays visible, while tiers 2 to 5 are hidden when their price
        ' is zero.
        If Precio2 = 0 Then btnPrecio2.Visible = False
        If Precio3 = 0 Then btnPrecio3.Visible = False
        If Precio4 = 0 Then btnPrecio4.Visible = False
        If Precio5 = 0 Then btnPrecio5.Visible = False

    End Sub

    Private Sub btnPrecio1_Click(sender As Object, e As EventArgs) Handles btnPrecio1.Click
        Precio = Precio1
        Ok = True
        Me.Close()
    End Sub
    Private Sub btnPrecio2_Click(sender As Object, e As EventArgs) Handles btnPrecio2.Click
        Precio = Precio2
        Ok = True
        Me.Close()
    End Sub
    Private Sub btnPrecio3_Click(sender As Object, e As EventArgs) Handles btnPrecio3.Click
        Precio = Precio3
        Ok = True
        Me.Close()
    End Sub
    Private Sub btnPrecio4_Click(sender As Object, e As EventArgs) Handles btnPrecio4.Click
        Precio = Precio4
        Ok = True
        Me.Close()
    End Sub
    Private Sub btnPrecio5_Click(sender As Object, e As EventArgs) Handles btnPrecio5.Click
        Precio = Precio5
        Ok = True
        Me.Close()
    End Sub
End Class
