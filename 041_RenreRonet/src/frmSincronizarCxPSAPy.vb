' Downloads a branch's payables movements into a grid, then replays them locally and reports back
' the IDs that went through. The two buttons share the field ds: btnObtener fills it and
' btnProcesar reads its first table, so a download must come first, and btnProcesar is enabled
' only when the grid got rows.
Imports System.Data

'La abre frmMenuSincronizacionSAPy: baja de la nube los movimientos de CxP de la sucursal,
'los crea en esta empresa y los salda allá, como frmSincronizarCxCSAPy con los de CxC.
Public Class frmSincronizarCxPSAPy
    Dim ds As DataSet

    Private Sub btnObtener_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnObtener.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim cnnSS As New clsSyncRenreRo.clsSyncRenreRo
            ds = cnnSS.DescargaMovsCxP(txtSucursal.Text)
            grid.DataSource = ds.Tables(0)
            btnProcesar.Enabled = grid.Rows.Count > 0
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    'Como Procesar de CxC: crea aquí cada movimiento bajado (o cancela el de STATUS C) en una transacción y salda
    'en la nube solo los que quedaron.
    Private Sub btnProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcesar.Click
        Dim cnn As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        If Not cnn.Conexion(cnx) Then Exit Sub
        ' Every atomic CxP call below gets this same connection and transaction, so all rows are
        ' committed or rolled back together.
        Dim transs As SqlClient.SqlTransaction = cnx.BeginTransaction()
        Dim cxp As New clsCxP.clsCxP
        Dim strMensaje As String
        Dim dtProcesado As New DataTable("PROCESADOS")
        dtProcesado.Columns.Add("ID")
        Try
        For Each R As DataRow In ds.Tables(0).Rows
            ' A cancellation first looks up the local movement by supplier, reference and
            ' document; an ID of 0 or less leaves the message empty, so that row is not reported.
            If R("STATUS") = "C" Then
                Dim IdCancelacion As Long = cxp.ValidaMovimientoCXPAtomico(R("PROVEEDOR"), cnx, transs, R("REFERENCIA"), R("DOCUMENTO"))
                strMensaje = If(IdCancelacion > 0, cxp.CancelaMovimientoCXPAtomico(IdCancelacion, cnx, transs), "")
            Else
                ' The amount is CARGO when TCARGO is True, else ABONO; for example TCARGO True
                ' with CARGO 500 posts 500.
                strMensaje = cxp.CreaMovimientoCXPAtomico(cnx, transs, R("CONCEPTO"), R("USUARIO"), R("PROVEEDOR"), CDate(R("FECHA")).Date, CDate(R("FECHA_VENC")).Date, True, If(R("TCARGO") = True, R("CARGO"), R("ABONO")), R("REFERENCIA"), R("DOCUMENTO"), "", 0, False, True, "A", 0, False, R("EMPRESA"), R("SUCURSAL"), True)
            End If
            ' Only these two exact texts count as success; any other text keeps that row's ID out
            ' of PROCESADOS.
            If strMensaje = "Movimiento creado con éxito" Or strMensaje = "Movimiento cancelado con éxito." Then dtProcesado.Rows.Add(R("ID"))
        Next
        Catch ex As Exception
            ' Any exception undoes every movement made so far in this run, and nothing is reported
            ' to the cloud.
            transs.Rollback()
            cnx.Close()
            MsgBox(ex.Message)
            Exit Sub
        End Try
        Dim dsProcesados As New DataSet
        dsProcesados.Tables.Add(dtProcesado)
        Dim cnnSS As New clsSyncRenreRo.clsSyncRenreRo
        ' The cloud is told which IDs were processed before the local transaction is committed.
        cnnSS.SaldaDetallesCxP(dsProcesados)
        transs.Commit()
        cnx.Close()
        btnProcesar.Enabled = False
        Mensaje.Mensaje("Creación de movimientos de CxP realizada con éxito.", "", True, False, True)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub frmSincronizarCxPSAPy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtSucursal.Text = SUCURSAL
    End Sub
End Class
