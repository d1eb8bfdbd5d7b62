' Shows or hides the sales and cash buttons from a Conf.ini flag on load, then restores table and
' bar occupancy from open notes in CABEZAS. Rows with STATUS 'M' and FORMA_PAGO 'M' fill the Mesas
' slots, and those with 'B' fill the Barra slots. SUCURSAL is the slot index, and each slot gets
' its note ID, occupied flag and remarks before OcuparMesa or OcuparBarra is called.
Partial Public Class frmMesas
    Inherits System.Windows.Forms.Form

    Private Sub StatusMesas()
        Dim conA As SqlClient.SqlConnection
        Dim Conexion As New clsConexiones.clsConexiones
        Conexion.Conexion(conA)
        Try

        Dim Renglon As DataRow
        Dim Tabla As DataTable

        Tabla = New DataTable
        Tabla = Conexion.LeerSQL("SELECT ID, SUCURSAL, OBSERVACIONES FROM CABEZAS WHERE STATUS='M' AND FORMA_PAGO='M'", conA)

        For Each Renglon In Tabla.Rows
            ' SUCURSAL is used directly as the array index, so a value outside the Mesas bounds
            ' throws an exception.
            Mesas(CInt(Renglon("SUCURSAL"))).IDNota = CLng(Renglon("ID"))
            Mesas(CInt(Renglon("SUCURSAL"))).Ocupada = True
            ' A DBNull OBSERVACIONES value is read as an empty string.
            Mesas(CInt(Renglon("SUCURSAL"))).Observaciones = Renglon("OBSERVACIONES").ToString()
            OcuparMesa(CInt(Renglon("SUCURSAL")), Renglon("OBSERVACIONES").ToString())
        Next

        Tabla = Conexion.LeerSQL("SELECT ID, SUCURSAL, OBSERVACIONES FROM CABEZAS WHERE STATUS='M' AND FORMA_PAGO='B'", conA)

        For Each Renglon In Tabla.Rows
            Barra(CInt(Renglon("SUCURSAL"))).IDNota = CLng(Renglon("ID"))
            Barra(CInt(Renglon("SUCURSAL"))).Ocupada = True
            Barra(CInt(Renglon("SUCURSAL"))).Observaciones = Renglon("OBSERVACIONES").ToString()
            OcuparBarra(CInt(Renglon("SUCURSAL")), Renglon("OBSERVACIONES").ToString())
        Next

        Finally
            ' This runs even when a query or loop step throws, so the connection is closed on
            ' every exit from the Try block.
            conA.Close()
        End Try
    End Sub

    Private Sub frmMesas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Vendedor As Boolean
        Vendedor = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDAPAGAR", CStr(False)))

        btnVenta.Visible = Vendedor
        btnRetiroSimple.Visible = Vendedor
        btnCorteY.Visible = Vendedor
        btnAbreCajon.Visible = Vendedor
        btnConsulta.Visible = Vendedor

        StatusMesas()
    End Sub

End Class
