' Sends one receivable charge and one payable charge from branch MATRIZ to the cloud service and
' checks that another branch receives them. Ejecuta runs raw SQL on the test database, binding @F
' to a single fixed date used for both FECHA and FECHA_VENC. The receivable is read back directly
' with DescargaMovsCxC. The payable is received into a second test database through the CxP sync
' screen's Obtener and Procesar buttons, and then a download as a third branch must come back
' empty.
Imports System.Data.SqlClient
Imports Xunit

''' <summary>A receivable or payable charge goes up to the cloud and another branch downloads it (payables: into a second company, through the CxP sync screen).</summary>
Public Class MovimientosTests
    Inherits Nube

    Private Sub Ejecuta(ByVal Sql As String)
        Using Cn As New SqlConnection(Cadena)
            Cn.Open()
            Using Cmd As New SqlCommand(Sql, Cn)
                ' @F is added to every statement, including the supplier insert that has no such
                ' placeholder; SQL Server accepts the extra parameter.
                Cmd.Parameters.AddWithValue("@F", New Date(2026, 3, 4))
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CargoCxC_SubeYLoBajaOtraSucursal()
        Ejecuta("INSERT INTO CXC (FECHA, FECHA_VENC, USUARIO, CONCEPTO, FOLIO_CONCEPTO, CLIENTE, REFERENCIA, DOCUMENTO, CARGO, STATUS, TCARGO, SINCRONIZADO, DESCARGADO, SUCURSAL, EMPRESA, MOVIMIENTO) " &
                "VALUES (@F, @F, 'ADMIN', 'FAC', 7, 'MOSTR', 'NUBE-77', 'NUBE-77', 150, 'A', 1, 0, 0, 'MATRIZ', 'MI EMPRESA', 150)")
        EscribeIni("Conf.ini", "DATOS", "SUCURSAL", "MATRIZ")
        Dim Sync As New Global.clsSyncRenreRo.clsSyncRenreRo
        ' Success is recognised by the [01] prefix of Mensaje, after which the row's SINCRONIZADO
        ' must be set.
        Assert.StartsWith("[01]", Sync.EnviaCargoCxC("NUBE-77").Mensaje)
        Assert.True(CBool(Escalar("SELECT SINCRONIZADO FROM CXC WHERE REFERENCIA='NUBE-77'")))
        ' Single fails if reference NUBE-77 is missing from the download or comes back more than
        ' once.
        Dim Bajado As DataRow = Sync.DescargaMovsCxC("SUCURSAL2", 10, True, False).Tables(0).Select("REFERENCIA='NUBE-77'").Single()
        Assert.Equal(150.0, CDbl(Bajado("CARGO")))
    End Sub

    <Fact>
    Public Sub CargoCxP_SubeYLaOtraEmpresaLoCreaYLoSalda()
        Ejecuta("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, SINCRONIZADO) VALUES ('PCXP', 'Harinas del Norte', 1)")
        Ejecuta("INSERT INTO CXP (FECHA, FECHA_VENC, USUARIO, CONCEPTO, FOLIO_CONCEPTO, PROVEEDOR, REFERENCIA, DOCUMENTO, CARGO, STATUS, TCARGO, SINCRONIZADO, DESCARGADO, SUCURSAL, EMPRESA, MOVIMIENTO) " &
                "VALUES (@F, @F, 'ADMIN', 'COM', 3, 'PCXP', 'NUBE-88', 'F-88', 90, 'A', 1, 0, 0, 'MATRIZ', 'MI EMPRESA', 90)")
        EscribeIni("Conf.ini", "DATOS", "SUCURSAL", "MATRIZ")
        Assert.Equal("Movimiento creado con éxito", New Global.clsSyncRenreRo.clsSyncRenreRo().EnviaCargoCxP("NUBE-88").Mensaje)
        Assert.True(CBool(Escalar("SELECT SINCRONIZADO FROM CXP WHERE REFERENCIA='NUBE-88'")))

        ' A second company database; the same supplier PCXP is created there so the received
        ' charge matches an existing supplier.
        Dim Otra As New BaseDePrueba
        Otra.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, SINCRONIZADO) VALUES ('PCXP', 'Harinas del Norte', 1)")
        Dim Recibe As New RenreRo.net.frmSincronizarCxPSAPy
        Recibe.Show()
        Recibe.Controls.Find("txtSucursal", True)(0).Text = "SUCURSAL2"
        DirectCast(Recibe.Controls.Find("btnObtener", True)(0), Button).PerformClick()
        Dim Rejilla = DirectCast(Recibe.Controls.Find("grid", True)(0), DataGridView)
        Assert.Equal("NUBE-88", Rejilla.Rows(0).Cells("REFERENCIA").Value.ToString())
        ' Processing shows messages that CerrandoMensajes closes; afterwards the charge of 90 must
        ' exist in the second database under PCXP.
        CerrandoMensajes(Sub() DirectCast(Recibe.Controls.Find("btnProcesar", True)(0), Button).PerformClick())
        Assert.Equal(90.0, CDbl(Otra.Escalar("SELECT CARGO FROM CXP WHERE REFERENCIA='NUBE-88' AND PROVEEDOR='PCXP'")))
        ' Once the charge has been processed, a download as branch SUCURSAL3 must return no rows.
        Assert.Equal(0, New Global.clsSyncRenreRo.clsSyncRenreRo().DescargaMovsCxP("SUCURSAL3").Tables(0).Rows.Count)
    End Sub
End Class
