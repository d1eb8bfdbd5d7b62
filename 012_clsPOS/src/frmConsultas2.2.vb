Partial Public Class frmConsultas2
    Inherits System.Windows.Forms.Form

    Private WithEvents cellTextBox As System.Windows.Forms.DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' Plantilla para leer datos del ticket, usar : DatosTicket().Pago
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <param name="cls"></param>
    ''' <param name="cnx"></param>
    ''' <param name="myTrans"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DatosTicket(ByVal ID As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection, ByVal myTrans As SqlClient.SqlTransaction) As SDatosTicket
        Dim dtTmp As New DataTable
        ' Runs on the caller's connection and transaction, so it sees rows that transaction has
        ' written but not yet committed. ID is a Long, so only a number goes into the text.
        dtTmp = cls.LeerSQLAtomico("SELECT        STATUS, FECHA, TOTAL, PAGO, FORMA_PAGO, CORTEZ FROM dbo.CABEZAS WHERE ID=" & ID, cnx, myTrans)
        DatosTicket.ID = ID
        ' The ticket must exist: with no matching row, dtTmp(0) throws instead of returning an
        ' empty result.
        DatosTicket.Fecha = dtTmp(0)("FECHA")
        DatosTicket.Total = dtTmp(0)("TOTAL")
        DatosTicket.Pago = dtTmp(0)("PAGO")
        ' The balance keeps its cents, e.g. TOTAL 100.75 and PAGO 50 give a balance of 50.75. A
        ' negative difference keeps its cents too, e.g. 50 - 100.75 = -50.75.
        DatosTicket.Saldo = Math.Round(CDbl(dtTmp(0)("TOTAL") - dtTmp(0)("PAGO")), 2)
        DatosTicket.FormaPago = dtTmp(0)("FORMA_PAGO")
        DatosTicket.CorteZ = dtTmp(0)("CORTEZ")
        ' An overpayment, where PAGO exceeds TOTAL, is reported as a zero balance rather than a
        ' negative one, so Saldo is never below zero.
        If DatosTicket.Saldo < 0 Then DatosTicket.Saldo = 0
        Return DatosTicket
    End Function

End Class
