' Runs when the form loads. A flag read from Conf.ini shows or hides five buttons together. Open
' notes in CABEZAS then mark tables and bar spots as occupied, and the theme is applied last. Both
' note queries share one connection.
Imports System.Data.SqlClient
Imports System.Math
Imports clsConexiones.clsConexiones


Partial Public Class frmMesas2
    Inherits System.Windows.Forms.Form

    Private Sub StatusMesas()

        Dim CONN As SqlConnection
        Dim Con As New clsConexiones.clsConexiones
        Con.Conexion(CONN)
        Try
        Dim R As DataRow
        Dim T As New DataTable
        ' Rows with FORMA_PAGO 'M' are table notes. Their SUCURSAL value indexes Mesas directly,
        ' so it must fall within that array's bounds.
        T = Con.LeerSQL("SELECT ID, SUCURSAL, OBSERVACIONES FROM CABEZAS WHERE STATUS='M' AND FORMA_PAGO='M'", CONN)
        For Each R In T.Rows
            Mesas(R.Item("SUCURSAL")).IDNota = R.Item("ID")
            Mesas(R.Item("SUCURSAL")).Ocupada = True
            Mesas(R.Item("SUCURSAL")).Observaciones = R.Item("Observaciones").ToString()
            OcuparMesa(R.Item("SUCURSAL"), R.Item("Observaciones").ToString())
        Next

        ' Rows with FORMA_PAGO 'B' fill Barra the same way, reusing T and the still-open
        ' connection.
        T = Con.LeerSQL("SELECT ID, SUCURSAL, OBSERVACIONES FROM CABEZAS WHERE STATUS='M' AND FORMA_PAGO='B'", CONN)
        For Each R In T.Rows
            Barra(R.Item("SUCURSAL")).IDNota = R.Item("ID")
            Barra(R.Item("SUCURSAL")).Ocupada = True
            Barra(R.Item("SUCURSAL")).Observaciones = R.Item("Observaciones").ToString()
            OcuparBarra(R.Item("SUCURSAL"), R.Item("Observaciones").ToString())
        Next

        Finally
        ' Closed after both queries finish, or as soon as either pass fails.
        CONN.Close()
        End Try

    End Sub

    Private Sub frmMesas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The final False is the fallback value handed to ObtenerDatosIni for this key.
        Dim btnPagarComanda As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDAPAGAR", False)

        btnVenta.Visible = btnPagarComanda
        btnRetiroSimple.Visible = btnPagarComanda
        btnCorteY.Visible = btnPagarComanda
        btnAbreCajon.Visible = btnPagarComanda
        btnConsulta.Visible = btnPagarComanda

        StatusMesas()
        CargaTema()

    End Sub

End Class
