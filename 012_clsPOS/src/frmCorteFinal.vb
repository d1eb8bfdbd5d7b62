' Consultar fills the shared FolioIni, FolioFin and Pendiente fields, which Aceptar copies into
' the new cut row. Aceptar calls Consultar again first, so the row matches the date currently in
' the picker. Every query gets its @Fecha from Comando, which reads the date picker. After saving,
' Aceptar finds the new cut's ID and writes it into the pending rows.
Imports System.Data.SqlClient

''' <summary>
''' The last cut of the day, for every till: it lists the date's cuts already in CORTEZ and adds what is still
''' out of any cut (sales STATUS A, P, F and movements other than EFECT). Aceptar records that remainder as a
''' CORTEZ row of TIPO 'Z' and CAJA 0 and stamps those sales and movements with its ID.
''' </summary>
Public Class frmCorteFinal

    Public Ok As Boolean

    ''' <summary>
    ''' Set by Consultar from the lowest and highest pending sale folio, or 0 when there is none.
    ''' </summary>
    Private FolioIni As Integer, FolioFin As Integer
    Private Pendiente As Double

    Private Function Comando(ByVal Sql As String, ByVal Cnn As SqlConnection) As SqlCommand
        Dim Cmd As New SqlCommand(Sql, Cnn)
        Cmd.Parameters.AddWithValue("@Fecha", Format(dtpFecha.Value, "yyyyMMdd"))
        Return Cmd
    End Function

    Private Sub Consultar()
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        Dim Cortes As New DataTable
        Call New SqlDataAdapter(Comando("SELECT ID, HORA, TIPO, CAJA, USUARIO, FOLIOINI, FOLIOFIN, MONTO FROM CORTEZ WHERE FECHA=@Fecha ORDER BY ID", Cnn)).Fill(Cortes)
        Dim Ventas As New DataTable
        Call New SqlDataAdapter(Comando("SELECT MIN(FOLIO), MAX(FOLIO), SUM(TOTAL) FROM CABEZAS WHERE STATUS IN('A','P','F') AND FECHA=@Fecha AND IDCORTEZ=0", Cnn)).Fill(Ventas)
        ' A withdrawal (TIPO 'E') counts negative whatever sign it was stored with: an E row of 50
        ' or of -50 both add -50. Cancelled rows (STATUS 'C') are left out.
        Dim Movimientos As Object = Comando("SELECT SUM(CASE WHEN TIPO='E' THEN -ABS(IMPORTE) ELSE IMPORTE END) FROM INGRESOS_EGRESOS WHERE CONCEPTO<>'EFECT' AND STATUS<>'C' AND FECHA=@Fecha AND IDCORTEZ=0", Cnn).ExecuteScalar()
        Cnn.Close()
        FolioIni = If(IsDBNull(Ventas(0)(0)), 0, CInt(Ventas(0)(0)))
        FolioFin = If(IsDBNull(Ventas(0)(1)), 0, CInt(Ventas(0)(1)))
        ' Pending is sales plus net movements: sales of 1,000 with a withdrawal of 200 give 800. A
        ' null sum, meaning no rows, counts as 0.
        Pendiente = If(IsDBNull(Ventas(0)(2)), 0, CDbl(Ventas(0)(2))) + If(IsDBNull(Movimientos), 0, CDbl(Movimientos))
        Dim Total As Double = Pendiente
        ' The label adds only the date's earlier Z cuts, not cuts of other types: a Z cut of 500
        ' plus 800 pending shows 1,300.
        For Each R As DataRow In Cortes.Rows
            If R("TIPO").ToString = "Z" Then Total += CDbl(R("MONTO"))
        Next
        Grid.DataSource = Cortes
        lblTotal.Text = Format(Total, "#,##0.00")
    End Sub

    Private Sub frmCorteFinal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        dtpFecha.Value = Date.Today
        Consultar()
    End Sub

    Private Sub dtpFecha_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFecha.ValueChanged
        ' Queries only while the form is visible; Load makes the first call itself.
        If Me.Visible Then Consultar()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Recomputes the shared fields so the saved row reflects the data as it stands now, not
        ' what the screen showed earlier.
        Consultar()
        Dim Tabla As DataTable = New clsCrearTablas.clsCrearTablas().TablaCorteZ()
        Dim Renglon As DataRow = Tabla.NewRow
        Renglon("FECHA") = dtpFecha.Value.Date
        Renglon("HORA") = Date.Now
        Renglon("USUARIO") = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "")
        Renglon("CAJA") = 0
        Renglon("FOLIOINI") = FolioIni
        Renglon("FOLIOFIN") = FolioFin
        Renglon("TIPO") = "Z"
        Renglon("MONTO") = Pendiente
        Tabla.Rows.Add(Renglon)
        ' When GrabarCorteZ returns 0 the method stops here, before any sale or movement is
        ' stamped.
        If New clsNotas().GrabarCorteZ(Tabla) = 0 Then Exit Sub

        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        ' The highest Z cut ID for this date with CAJA 0 is taken as the row just written.
        Dim IDCorte As Object = Comando("SELECT MAX(ID) FROM CORTEZ WHERE TIPO='Z' AND FECHA=@Fecha AND CAJA=0", Cnn).ExecuteScalar()
        ' Stamps every sale of the date still at IDCORTEZ 0, for any till and with no STATUS
        ' filter, and sets CORTEZ to 1.
        Dim Cmd As SqlCommand = Comando("UPDATE CABEZAS SET CORTEZ=1, IDCORTEZ=@IDCorte WHERE FECHA=@Fecha AND IDCORTEZ=0", Cnn)
        Cmd.Parameters.AddWithValue("@IDCorte", IDCorte)
        Cmd.ExecuteNonQuery()
        ' Stamps every movement of the date still at IDCORTEZ 0, whatever its concept or STATUS.
        Cmd = Comando("UPDATE INGRESOS_EGRESOS SET IDCORTEZ=@IDCorte WHERE FECHA=@Fecha AND IDCORTEZ=0", Cnn)
        Cmd.Parameters.AddWithValue("@IDCorte", IDCorte)
        Cmd.ExecuteNonQuery()
        Cnn.Close()
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
