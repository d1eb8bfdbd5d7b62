' Consultar fills the shared FolioIni, FolioFin and Total fields, which Aceptar copies into the
' cut row; Aceptar runs Consultar again first. Condicion and Comando give every query and update
' the same date, till and IDCORTEZ=0 filter. Because of that shared filter, the rows stamped are
' the same ones the sums read, STATUS aside. Caja must be set in Load before the first query runs.
Imports System.Data.SqlClient

''' <summary>
''' The default cash cut (neither QUANOLIA nor ALTALIX in Conf.ini). It shows, for the date and this till
''' (Conf.ini [DATOS] CAJA), the sales (CABEZAS STATUS A, P, F) and cash movements (INGRESOS_EGRESOS other
''' than the sales' own EFECT rows) not yet in a cut. Aceptar records the Z cut: one CORTEZ row of TIPO 'Z'
''' with the folios and the net amount, then stamps those sales and movements with its ID.
''' </summary>
Public Class frmCorteZ

    Public Ok As Boolean

    ''' <summary>
    ''' Read once in Load. A missing key gives the default 1, and Val of a text such as "2A" gives
    ''' 2.
    ''' </summary>
    Private Caja As Integer
    Private FolioIni As Integer, FolioFin As Integer
    Private Total As Double

    ''' <summary>
    ''' The leading space lets the text follow AND or WHERE directly.
    ''' </summary>
    Private Function Condicion() As String
        Return " FECHA=@Fecha AND CAJA=@Caja AND IDCORTEZ=0"
    End Function

    Private Function Comando(ByVal Sql As String, ByVal Cnn As SqlConnection) As SqlCommand
        Dim Cmd As New SqlCommand(Sql, Cnn)
        Cmd.Parameters.AddWithValue("@Fecha", Format(dtpFecha.Value, "yyyyMMdd"))
        Cmd.Parameters.AddWithValue("@Caja", Caja)
        Return Cmd
    End Function

    Private Sub Consultar()
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        Dim Dt As New DataTable
        ' The aggregate always returns one row: with no matching sales, COUNT gives 0 and MIN, MAX
        ' and SUM give null, which are mapped to 0 below.
        Dim Da As New SqlDataAdapter(Comando("SELECT COUNT(*), MIN(FOLIO), MAX(FOLIO), SUM(TOTAL) FROM CABEZAS WHERE STATUS IN('A','P','F') AND" & Condicion(), Cnn))
        Da.Fill(Dt)
        Dim Ventas As Double = If(IsDBNull(Dt(0)(3)), 0, CDbl(Dt(0)(3)))
        FolioIni = If(IsDBNull(Dt(0)(1)), 0, CInt(Dt(0)(1)))
        FolioFin = If(IsDBNull(Dt(0)(2)), 0, CInt(Dt(0)(2)))
        lblNotas.Text = CStr(Dt(0)(0))
        ' EFECT is excluded only from incomes; withdrawals of any concept are counted.
        Dim Ingresos As Object = Comando("SELECT SUM(IMPORTE) FROM INGRESOS_EGRESOS WHERE TIPO='I' AND CONCEPTO<>'EFECT' AND STATUS<>'C' AND" & Condicion(), Cnn).ExecuteScalar()
        Dim Egresos As Object = Comando("SELECT SUM(IMPORTE) FROM INGRESOS_EGRESOS WHERE TIPO='E' AND STATUS<>'C' AND" & Condicion(), Cnn).ExecuteScalar()
        Cnn.Close()
        Dim TotalIngresos As Double = If(IsDBNull(Ingresos), 0, CDbl(Ingresos))
        ' Abs makes a withdrawal subtract whether it was stored negative or positive. For example,
        ' sales of 1,000, incomes of 100 and a withdrawal stored as -150 give 1,000 + 100 - 150 =
        ' 950.
        Dim TotalEgresos As Double = If(IsDBNull(Egresos), 0, Math.Abs(CDbl(Egresos)))
        Total = Ventas + TotalIngresos - TotalEgresos
        lblVentas.Text = Format(Ventas, "#,##0.00")
        lblIngresos.Text = Format(TotalIngresos, "#,##0.00")
        lblEgresos.Text = Format(TotalEgresos, "#,##0.00")
        lblTotal.Text = Format(Total, "#,##0.00")
    End Sub

    Private Sub frmCorteZ_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Caja = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", "1"))
        dtpFecha.Value = Date.Today
        Consultar()
    End Sub

    Private Sub dtpFecha_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFecha.ValueChanged
        ' Queries only while the form is visible; Load makes the first call itself.
        If Me.Visible Then Consultar()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Consultar()
        Dim Tabla As DataTable = New clsCrearTablas.clsCrearTablas().TablaCorteZ()
        Dim Renglon As DataRow = Tabla.NewRow
        Renglon("FECHA") = dtpFecha.Value.Date
        Renglon("HORA") = Date.Now
        Renglon("USUARIO") = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "")
        Renglon("CAJA") = Caja
        Renglon("FOLIOINI") = FolioIni
        Renglon("FOLIOFIN") = FolioFin
        Renglon("TIPO") = "Z"
        Renglon("MONTO") = Total
        Tabla.Rows.Add(Renglon)
        ' When GrabarCorteZ returns 0 the method stops here, before anything is stamped.
        If New clsNotas().GrabarCorteZ(Tabla) = 0 Then Exit Sub

        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        ' The highest Z cut ID for this date and till is taken as the row just saved.
        Dim IDCorte As Object = Comando("SELECT MAX(ID) FROM CORTEZ WHERE TIPO='Z' AND FECHA=@Fecha AND CAJA=@Caja", Cnn).ExecuteScalar()
        ' Both tables are updated with the Condicion filter, and CABEZAS also gets CORTEZ=1.
        ' Unlike the sales sum, this update matches CABEZAS rows of any STATUS.
        For Each NombreTabla As String In {"CABEZAS", "INGRESOS_EGRESOS"}
            Dim Cmd As SqlCommand = Comando("UPDATE " & NombreTabla & " SET IDCORTEZ=@IDCorte" & If(NombreTabla = "CABEZAS", ", CORTEZ=1", "") & " WHERE" & Condicion(), Cnn)
            Cmd.Parameters.AddWithValue("@IDCorte", IDCorte)
            Cmd.ExecuteNonQuery()
        Next
        Cnn.Close()
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
