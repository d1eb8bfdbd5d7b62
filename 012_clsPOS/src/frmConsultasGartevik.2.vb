' Reads one ticket's header row from dbo.CABEZAS through the caller's connection and transaction,
' returning its date, amounts, payment form and CORTEZ flag together with a derived remaining
' balance.
Partial Public Class frmConsultasGartevik
    Inherits System.Windows.Forms.Form

    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Holds one ticket's values; every field but Saldo is copied straight from a column, while
    ''' Saldo is computed from TOTAL and PAGO.
    ''' </summary>
    Private Structure SDatosTicket
        Dim ID As Long
        Dim Fecha As Date
        Dim Total As Double
        Dim Pago As Double
        Dim Saldo As Double
        Dim FormaPago As String
        Dim CorteZ As Boolean
    End Structure
    Private Function DatosTicket(ID As Long, cls As clsConexiones.clsConexiones, cnx As SqlClient.SqlConnection, myTrans As SqlClient.SqlTransaction) As SDatosTicket
        Dim Tabla As New DataTable
        ' The query runs inside the caller's myTrans, so it sees that transaction's uncommitted
        ' changes; only the first returned row is read.
        Tabla = cls.LeerSQLAtomico("SELECT        STATUS, FECHA, TOTAL, PAGO, FORMA_PAGO, CORTEZ " & _
                                "FROM dbo.CABEZAS " & _
                                 "WHERE ID=" & ID, cnx, myTrans)


        With DatosTicket
            .ID = ID
            .Fecha = Tabla(0)("FECHA")
            .Total = Tabla(0)("TOTAL")
            .Pago = Tabla(0)("PAGO")
            ' Saldo keeps the cents, rounded to them: TOTAL 150.75 and PAGO 100 give 50.75. An
            ' overpayment of 0.5 gives -0.5 before the clamp below.
            .Saldo = Math.Round(Tabla(0)("TOTAL") - Tabla(0)("PAGO"), 2)
            .FormaPago = Tabla(0)("FORMA_PAGO")
            .CorteZ = Tabla(0)("CORTEZ")
            ' Overpayment counts as nothing owed, so Saldo never goes below zero.
            If .Saldo < 0 Then
                .Saldo = 0
            End If
        End With
    End Function

End Class
