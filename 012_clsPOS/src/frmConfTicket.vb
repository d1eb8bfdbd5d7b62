Imports System.Data.SqlClient

''' <summary>
''' The ticket format of each POS document (DEF_DOCTOS FAMILIA 'POS'): the path kept in Ticket.ini under
''' [TICKET] with the document's CLAVE, which the sales screens read to print. Aceptar writes every row.
''' </summary>
Public Class frmConfTicket

    Public Ok As Boolean

    Private Fichero As String = AppPath() & "\Ticket.ini"

    Private Sub frmConfTicket_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        Dim Da As New SqlDataAdapter("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE FAMILIA=@Familia ORDER BY FOLIO", Cnn)
        Da.SelectCommand.Parameters.AddWithValue("@Familia", "POS")
        Dim Dt As New DataTable
        Da.Fill(Dt)
        Cnn.Close()
        Dt.Columns.Add("FORMATO")
        For Each R As DataRow In Dt.Rows
            R("FORMATO") = ObtenerDatosIni(Fichero, "TICKET", R("CLAVE").ToString, "")
        Next
        Grid.DataSource = Dt
        Grid.Columns("CLAVE").ReadOnly = True
        Grid.Columns("CONCEPTO").ReadOnly = True
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Grid.EndEdit()
        For Each R As DataGridViewRow In Grid.Rows
            EscribirDatosIni(Fichero, "TICKET", R.Cells("CLAVE").Value.ToString, R.Cells("FORMATO").Value.ToString)
        Next
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
