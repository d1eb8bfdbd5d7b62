' Saves a purchase document, resets the form for the next one and prints saved purchases. On
' accept, the header inputs are validated and a payment dialog decides credit or cash. Then one
' SQL connection and one transaction take in, in order: the folio reservation, the document header
' and detail rows, the inventory entry, the payable charge, the optional supplier update on
' inventory items and the purchase-order links. Everything is then committed together or rolled
' back. The saved document ID is kept in Me.ID, and thermal printing uses it. Limpiar restores
' AfectaCxP and proposes the next folio, and btnImprimir reloads the purchase from the database
' into an XML file for the report class.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports System.Math

Imports ClassLibrary1.Funciones
Imports clsInventario.Inventario
Imports clsCxP.CuentasXPagar
Imports clsCxP.MovimientosCxP
Imports clsProveedores.clsProveedores
Imports clsProveedores.CampoProveedor
Imports clsDocto.clsDocto
Imports clsCrearTablas.clsCrearTablas
Imports clsMinv.clsMinv
Imports clsMinv.clsMinv.Campo
Imports clsReportesCompras.Compras
Imports clsCalculos.Calculos
Imports ReportesImpresiones.clsReportesImpresiones
Imports clsTermica80.clsTermica
Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks run in this order: document, supplier, at least one line, then reference. Each failed
    ''' check shows a message and exits before any database work starts.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If cboDocumento.SelectedIndex = -1 Then
            Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            cboDocumento.Focus()
            Exit Sub
        End If

        If Len(Me.txtNombreProveedor.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un proveedor valido.", "", True, False, True)
            Me.txtProveedor.Enfoca()
            Exit Sub
        End If

        If Grid.Rows.Count = 0 Then
            Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
            Exit Sub
        End If

        If Trim(Me.txtReferencia.Texto) = "" Then
            ' When gloREFERENCIACxP is set, the supplier reference is mandatory. Otherwise the
            ' user can confirm and save without it.
            If gloREFERENCIACxP Then
                Mensaje.Mensaje("No has especificado la referencia del Proveedor y es obligatoria para poder realizar el cargo a CxP.", "", True, False, True)
                Me.txtReferencia.Enfoca()
                Exit Sub
            Else
                If Mensaje.Mensaje("No has especificado la referencia del proveedor", "¿Deseas continuar?", True, True, True) = False Then
                    Me.txtReferencia.Enfoca()
                    Exit Sub
                End If
            End If

        End If

        ' REVISAMOS SI LA COMPRA AFECTA A LA CUENTAS X PAGAR
        Dim TipoCredito As String
        ' Only when the purchase may affect payables does the payment dialog decide between credit
        ' and cash. Choosing neither abandons the save without touching the database.
        If Me.AfectaCxP Then
            ' SOLICITAMOS BANCO, CHEQUE Y CUENTA SI ES A CONTADO
            Dim frmF As New frmFormaPago
            frmF.CreditoPermitido = Me.AfectaCxP
            frmF.Total = Me.txtTotal.Valor
            frmF.lblDocumento.Text = Me.cboDocumento.Text
            frmF.ShowDialog()

            ' Credit keeps AfectaCxP True, and cash turns it False. This value then decides the
            ' header balance fields, whether CreaCargo runs and whether lblAfectoCxP is shown.
            If frmF.Credito = True Then
                Me.AfectaCxP = True
                TipoCredito = "CREDITO"
            ElseIf frmF.Contado = True Then
                Me.AfectaCxP = False
                TipoCredito = "CONTADO"
            ElseIf Not frmF.Contado And Not frmF.Credito Then
                Exit Sub
            End If
            frmF = Nothing
        Else
            Me.AfectaCxP = False
            TipoCredito = "CONTADO"
        End If

        ' SE CREA UN OBJETO CONEXION
        Dim cc As New clsConexiones.clsConexiones()
        Dim cnl As New SqlConnection
        ' ABRIMOS LA CONEXION
        If cc.Conexion(cnl) = False Then
            Exit Sub
        End If
        Dim Trans As SqlTransaction
        ' Every write below is given this same transaction. It is committed only after the last
        ' step, and the Catch rolls it back.
        Trans = cnl.BeginTransaction("COMPRA")

        ' The folio typed by the user is kept here so that, after the commit, the user can be told
        ' if the reserved folio differs from it.
        Dim Folio As Long = Val(Me.txtFolio.Texto)
        Dim r As String = ""
        Try
            ' FOLIO 
            Dim folioC As Long
            ' The folio is reserved inside the transaction, starting from the typed value. The
            ' returned number is written back to txtFolio, so the header, the inventory movements
            ' and the final message all use it.
            folioC = cc.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.COMPRAS, Me.Concepto, CInt(Me.txtFolio.Texto), cnl, Trans)
            Me.txtFolio.Texto = folioC

            ' CREAMOS EL OBJETO MINV
            Dim p As New clsMinv.clsMinv
            ' p collects one movement per grid row and writes nothing until EntradaAtomica is
            ' called later in the same transaction.
            p.Inicializa(True, False)
            p.CostoPromedio = Me.AfectaCtoPromedio
            p.UltimoCosto = Me.AfectaUltCosto
            ' SUMAMOS LOS CODIGOS A MINV
            Dim r2 As Integer
            For r2 = 0 To Me.Grid.Rows.Count - 1
                Dim UnitarioAAfectar As Double
                UnitarioAAfectar = CDbl(Me.Grid.Item(Grid.Columns("COSTO").Index, r2).Value)
                Dim Desc As Double
                Desc = CDbl(Me.Grid.Item(Grid.Columns("%DESCTO").Index, r2).Value)
                ' Each movement uses the unit cost net of the line discount. For example, a cost
                ' of 100 with a 10% discount gives 100 * (1 - 0.10) = 90.
                UnitarioAAfectar = UnitarioAAfectar * (1 - (Desc / 100))
                p.AddPartida("CM", CStr(Me.Grid.Item(Grid.Columns("CODIGO").Index, r2).Value),
                             CDbl(Me.Grid.Item(Grid.Columns("CANTIDAD").Index, r2).Value), UnitarioAAfectar, 0, CDate(txtFecha.Fecha.ToString), "", Me.txtProveedor.Texto, Me.txtUsuario.Texto, "", Me.Concepto, CLng(Me.txtFolio.Texto), True, False, "", "", False, "", 0)
            Next

            ' CREAMOS LAS TAPLAS
            Dim tablas As New clsCrearTablas.clsCrearTablas()
            Dim CabezaDocto As DataTable
            ' The header table gets its schema from ComprasCabeza, and exactly one row is added to
            ' it.
            CabezaDocto = tablas.ComprasCabeza(False)
            Dim R_Cabeza As DataRow
            R_Cabeza = CabezaDocto.NewRow

            R_Cabeza("REFERENCIA_PROV") = Me.txtReferencia.Texto
            ' TIPO stores only the first character of the elaboration combo text.
            R_Cabeza("TIPO") = Mid(Me.cboElaboracion.Text, 1, 1)
            R_Cabeza("FECHA") = Me.txtFecha.Fecha.ToString
            R_Cabeza("FECHAV") = txtFechaVencimiento.Fecha.ToString
            R_Cabeza("DOCUMENTO") = Concepto
            R_Cabeza("SERIE") = Me.txtSerie.Texto
            R_Cabeza("FOLIO") = Me.txtFolio.Texto
            R_Cabeza("USUARIO") = Me.txtUsuario.Texto
            R_Cabeza("STATUS") = "A"
            ' REFERENCIA joins serie and folio, so serie "A" and folio 16 give "A-16".
            R_Cabeza("REFERENCIA") = Me.txtSerie.Texto & "-" & Me.txtFolio.Texto
            R_Cabeza("AFECTA_CXP") = Me.AfectaCxP
            R_Cabeza("PROVEEDOR") = Me.txtProveedor.Texto
            R_Cabeza("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            R_Cabeza("DESCUENTO_PORC") = txtDescuentoGeneral.Valor
            R_Cabeza("DESCUENTO_MONTO") = txtDescuento.Valor
            R_Cabeza("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            R_Cabeza("IVA") = txtIVA.Valor
            R_Cabeza("IEPS") = txtIEPS.Valor
            R_Cabeza("TOTAL") = txtTotal.Valor

            ' A credit purchase starts with the whole total as both the charge and the open
            ' balance. A cash purchase stores zeros and is marked as already settled.
            If Me.AfectaCxP = True Then
                R_Cabeza("CARGOS") = txtTotal.Valor
                R_Cabeza("ABONOS") = 0
                R_Cabeza("SALDO") = txtTotal.Valor
                R_Cabeza("SALDADO") = False
            Else
                R_Cabeza("CARGOS") = 0
                R_Cabeza("ABONOS") = 0
                R_Cabeza("SALDO") = 0
                R_Cabeza("SALDADO") = True
            End If
            R_Cabeza("OBSERVACIONES") = Me.txtObservaciones.Text
            CabezaDocto.Rows.Add(R_Cabeza)

            ' CREAMOS LAS TABLAS PARTIDAS DEL DOCUMENTO
            Dim PartidasDocto As DataTable
            PartidasDocto = tablas.ComprasPart(False)
            ' AÑADIMOS PARTIDAS
            Dim R_Partida As DataRow
            Dim Cantidad As Double
            Dim Costo As Double
            Dim r3 As Integer
            ' One detail row is added per grid line, numbered from 1. Quantity is read with Val
            ' here, while the movement loop above uses CDbl.
            For r3 = 0 To Me.Grid.Rows.Count - 1
                Cantidad = Val(Me.Grid.Item(Me.Grid.Columns("CANTIDAD").Index, r3).Value)
                Costo = CDbl(Me.Grid.Item(Grid.Columns("COSTO").Index, r3).Value)
                R_Partida = PartidasDocto.NewRow
                R_Partida("IDDOCTO") = 0
                R_Partida("NUM_PARTIDA") = r3 + 1
                R_Partida("CODIGO") = Me.Grid.Item(Grid.Columns("CODIGO").Index, r3).Value
                R_Partida("UMEDIDA") = Me.Grid.Item(Grid.Columns("UMED").Index, r3).Value
                R_Partida("CANTIDAD") = Cantidad
                R_Partida("COSTO") = Costo
                ' Uses the same discount formula as the inventory movements, so the document and
                ' inventory costs agree.
                R_Partida("COSTO_CON_DESC") = Costo * (1 - (Me.Grid.Item("%DESCTO", r3).Value / 100))
                R_Partida("IVA_PORC") = Val(Me.Grid.Item(Grid.Columns("%IVA").Index, r3).Value)
                R_Partida("IEPS_PORC") = Val(Me.Grid.Item(Grid.Columns("%IEPS").Index, r3).Value)
                R_Partida("DESCUENTO_PORC") = Me.Grid.Item(Grid.Columns("%DESCTO").Index, r3).Value
                R_Partida("DESCUENTO_TOTAL") = Me.Grid.Item(Grid.Columns("DESCUENTO").Index, r3).Value
                R_Partida("IVA") = Me.Grid.Item("IVA", r3).Value
                R_Partida("IEPS") = Me.Grid.Item("IEPS", r3).Value
                R_Partida("SUBTOTAL_ANTES_DESC") = Me.Grid.Item(Grid.Columns("SUBTOTAL").Index, r3).Value
                ' Net line subtotal is subtotal minus the line discount; a subtotal of 200 with a
                ' discount of 20 is stored as 180.
                R_Partida("SUBTOTAL_DESP_DESC") = Me.Grid.Item(Grid.Columns("SUBTOTAL").Index, r3).Value - Me.Grid.Item(Grid.Columns("DESCUENTO").Index, r3).Value
                R_Partida("TOTAL") = Me.Grid.Item(Grid.Columns("TOTAL").Index, r3).Value
                R_Partida("DEVOLUCIONES") = 0
                PartidasDocto.Rows.Add(R_Partida)
            Next

            ' VAMOS A GRABAR LAS TABLAS EN LA BASE DE DATOS DE FORMA ATÓMICA
            Dim d As New clsDocto.clsDocto
            ' The document is written first, and its ID is kept in Me.ID for later printing. The
            ' inventory entry then uses the same date and the reserved folio.
            Me.ID = d.GrabaDoctoAtomico(CabezaDocto, PartidasDocto, "COMPRAS", cnl, Trans)
            p.EntradaAtomica(CDate(txtFecha.Fecha.ToString), CLng(Me.txtFolio.Texto), cnl, Trans, True, False)

            '- C  U  E  N  T  A  S      P  O  R      P  A  G  A  R -
            If Me.AfectaCxP = True Then
                ' CreaCargo reports its outcome as text, and only the exact success text counts.
                ' Any other text is shown, the transaction is undone and the connection is closed.
                r = CreaCargo(cnl, Trans)
                If r <> "Movimiento creado con éxito" Then
                    Mensaje.Mensaje(r, "", True, False, True)
                    Trans.Rollback()
                    cnl.Close()
                    Exit Sub
                End If
            End If

            ' S E   A C T U A L I Z A   A U T O M A T I C A M E T E   E L   P R O V E E D O R   E N    I N V E N T A R I O
            Dim sSQL As String
            ' When chkProveedor is checked, every item code in the grid gets this supplier in
            ' INVENTARIO. Single quotes are doubled so the values stay valid SQL literals.
            If Me.chkProveedor.Checked = True Then
                Dim r4 As Integer
                For r4 = 0 To Me.Grid.Rows.Count - 1
                    sSQL = "UPDATE INVENTARIO SET PROVEEDOR='" & Replace(Me.txtProveedor.Texto, "'", "''") & "' WHERE CODIGO='" & Replace(Convert.ToString(Me.Grid.Item("CODIGO", r4).Value), "'", "''") & "'"
                    cc.EjecutaSQLAtomico(sSQL, cnl, Trans)
                Next
            End If

            ' A C T U A L I Z A M O S   A R R I Y E R O   L O S   E N L A C E S   C O N   O R D E N E S   D E   C O M P R A
            If ExisteColumna("ID") = True Then
                ' Ejecutar transacción
                Dim cmd7 As New SqlClient.SqlCommand
                Dim r1 As Integer
                For r1 = 0 To Me.Grid.Rows.Count - 1
                    Dim CanRec As Double
                    CanRec = Val(Me.Grid.Item(Me.Grid.Columns("CANTIDAD").Index, r1).Value)
                    Dim Desc As String = Me.Grid.Item(Me.Grid.Columns("DESCRIPCION").Index, r1).Value
                    If CanRec = 0 Or Desc = "" Then
                        Exit For
                    End If

                    ' Only lines with a non-null, positive ID are linked to a purchase-order line.
                    If Me.Grid.Item(Me.Grid.Columns("ID").Index, r1).Value IsNot DBNull.Value Then
                        Dim ID As Long = Val(Me.Grid.Item(Me.Grid.Columns("ID").Index, r1).Value)
                        If ID > 0 Then
                            ActualizaPartida(cnl, Trans, ID, CStr(Me.Grid.Item("CODIGO", r1).Value), CDbl(Me.Grid.Item("CANTIDAD", r1).Value))
                        End If
                    End If

                Next
            End If

            ' S I  T O D O   S A LIO   B I E N       C O M M I T  --------------------------------------
            Trans.Commit()

        Catch ex As Exception
            ' Any failure in the steps above rolls back everything. If the rollback itself throws,
            ' the inner handler still closes the connection and reports that second error.
            Try
                Trans.Rollback()
                cnl.Close()
                Mensaje.Mensaje("Error al registrar el documento." + vbNewLine + ex.Message, "", True, False, True)
                Exit Sub
            Catch ex3 As Exception
                cnl.Close()
                Mensaje.Mensaje("Error al registrar el documento." + vbNewLine + ex3.Message, ex3.Message, True, False, True)
                Console.WriteLine("Rollback Exception Type: {0}", ex3.GetType())
                Console.WriteLine("  Message: {0}", ex3.Message)
                Exit Sub
            End Try
        End Try

        ' Reached only after a successful commit.
        cnl.Close()

        ' Shows the final payment choice, so a purchase changed to cash hides the label.
        Me.lblAfectoCxP.Visible = Me.AfectaCxP

        ' V E R I F I C A   C A M B I O   D E   F O L I O -----------------------------------------------------------
        Dim CambioFolio As String = ""
        ' If the user typed 15 but 16 was reserved, the success message says the folio changed to
        ' 16.
        If Folio <> Val(Me.txtFolio.Texto) Then
            CambioFolio = "Por actualización el Folio a cambiado a " + Me.txtFolio.Texto + "."
        End If
        ' M E N S A J E   F I N A L   -------------------------------------------------------------------------------
        Mensaje.Mensaje("Compra registrada con éxito.", CambioFolio, True, False, True)

        If Me.AfectaCxP = True Then
            If Not r = "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Error al registrar el cargo", "", True, False, True)
            End If
        End If

        ' C O M P R U E B A   A R C H . I N I
        If System.IO.File.Exists(AppPath() + "\Lote.ini") Then
            System.IO.File.Delete(AppPath() + "\Lote.ini")
        End If

        ' After a save the form becomes read-only: new, print and pricing stay available, and the
        ' grid can no longer be edited by the user.
        Me.lblF9.Visible = True
        Me.btnNuevo.Enabled = True
        Me.btnImprimir.Enabled = True

        Me.btnAceptar.Enabled = False
        Me.txtProveedor.Enabled = False
        Me.txtFecha.Enabled = False
        Me.btnPreciar.Visible = True
        Me.txtDoctoReferencia.Enabled = False
        txtReferencia.Enabled = False
        Me.cboElaboracion.Enabled = False
        Me.txtDiasCredito.Enabled = False
        Me.txtDescuentoGeneral.Enabled = False
        Me.cboDocumento.Enabled = False
        btnExcel.Enabled = False

        Me.lblCodigo.Enabled = False
        Me.txtCodigo.Enabled = False
        Me.lblCantidad.Enabled = False
        Me.txtCantidad.Enabled = False
        Me.lblCosto.Enabled = False
        Me.txtCosto.Enabled = False
        Me.lblPDescto.Enabled = False
        Me.txtPDescto.Enabled = False
        chkIVA.Enabled = False
        chkDescuento.Enabled = False

        txtObservaciones.Enabled = False
        Me.btnPreciar.Visible = True
        With Me.Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

    End Sub

    ''' <summary>
    ''' Runs inside the caller's transaction, so a failure here undoes the whole purchase. The
    ''' received quantity is added to ENLAZADOS of the order line and subtracted from PENDXRECIBIR
    ''' of the item. For example, receiving 5 turns ENLAZADOS 10 into 15 and PENDXRECIBIR 8 into 3.
    ''' </summary>
    Private Sub ActualizaPartida(ByVal cnl As SqlClient.SqlConnection, ByVal Trans As SqlClient.SqlTransaction, ByVal ID As Long, ByVal Codigo As String, ByVal Cantidad As Double)
        Dim cmd4 As SqlCommand
        Dim cadSQL4 As String

        ' O R D E N E S -----------------------------------------------------------------------------
        Dim Arch As String = "ORDENES"
        cmd4 = New SqlCommand
        cadSQL4 = "Update " + Arch + "_part set ENLAZADOS=ENLAZADOS +  @CANTIDAD where ID= @ID"
        cmd4 = New SqlCommand(cadSQL4, cnl)
        cmd4.Parameters.AddWithValue("@CANTIDAD", Cantidad)
        cmd4.Parameters.AddWithValue("@ID", ID)
        cmd4.Transaction = Trans
        cmd4.ExecuteNonQuery()

        ' PENDXRECIBIR -----------------------------------------------------------------------------
        cadSQL4 = "Update INVENTARIO SET PENDXRECIBIR = PENDXRECIBIR - @CANTIDAD where Codigo= @CODIGO"
        cmd4 = New SqlCommand(cadSQL4, cnl)
        cmd4.Parameters.AddWithValue("@CANTIDAD", Cantidad)
        ' A Nothing code is sent as DBNull, and in SQL a comparison with NULL matches no row, so
        ' no inventory row is changed.
        cmd4.Parameters.AddWithValue("@CODIGO", If(Codigo, CObj(DBNull.Value)))
        cmd4.Transaction = Trans
        cmd4.ExecuteNonQuery()

    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Resets every input for a new purchase. The folio shown is only a proposal (current + 1, e.g.
    ''' 16 becomes 17), because the real folio is reserved again when saving.
    ''' </summary>
    Private Sub Limpiar()
        ' M A N I P U L A C I O N   D E   F R M
        strTipo = ""
        Me.lblDiasCredito.Visible = False
        Me.txtDiasCredito.Visible = False
        Me.lblFechaVencimiento.Visible = False
        Me.txtFechaVencimiento.Visible = False
        Me.btnImprimir.Enabled = False

        Me.lblAfectoCxP.Visible = False
        Me.txtProveedor.Texto = ""
        Me.txtProveedor.Enabled = True
        Me.txtFecha.Fecha = DameFecha()
        Me.txtFecha.Enabled = True
        Me.txtFechaVencimiento.Texto = ""
        Me.txtDoctoReferencia.Enabled = True

        Me.cboElaboracion.Enabled = True
        Me.txtObservaciones.Enabled = True


        Me.cboDocumento.Enabled = True
        Me.txtDescuentoGeneral.Enabled = True

        Me.btnProveedor.Enabled = False
        Me.txtDiasCredito.Enabled = True

        Me.lblCodigo.Enabled = True
        Me.txtCodigo.Enabled = True
        Me.lblCantidad.Enabled = True
        Me.txtCantidad.Enabled = True
        Me.lblCosto.Enabled = True
        Me.txtCosto.Enabled = True
        Me.lblPDescto.Enabled = True
        Me.txtPDescto.Enabled = True
        Me.txtDescuento.Valor = 0 ' monto del descuento
        Me.txtDescuentoGeneral.Enabled = False

        Me.txtArticulos.Texto = ""
        Me.txtPartidas.Texto = ""
        Me.lblF9.Visible = False
        '   BORRAR TODAS LLAS LINEAS DEL GRID

        With Me.Grid
            ' The data source is removed before the rows are cleared, because a bound DataGridView
            ' does not allow Rows.Clear. ColumnasGrid then rebuilds the columns.
            .DataSource = Nothing
            .Rows.Clear()
            ColumnasGrid()
        End With


        ' Restores the payables setting, because choosing cash on the previous save set AfectaCxP
        ' to False.
        Me.AfectaCxP = Me.auxAfectaCxP
        Me.txtSubTotal.Valor = 0
        Me.txtDescuento.Valor = 0
        Me.txtIVA.Valor = 0
        Me.txtIEPS.Valor = 0
        Me.txtTotal.Valor = 0
        Me.txtDoctoReferencia.Texto = ""
        Me.txtDoctoReferencia.Enabled = True

        Me.txtObservaciones.Text = ""
        Me.txtReferencia.Texto = ""
        txtReferencia.Enabled = True
        btnExcel.Enabled = True

        ' Val reads a non-numeric folio as 0, so the proposal becomes 1.
        Me.txtFolio.Texto = CStr(Val(Me.txtFolio.Texto) + 1)
        Me.txtNombreProveedor.Texto = ""

        Me.btnNuevo.Enabled = False
        Me.btnAceptar.Enabled = True


        Me.txtDiasCredito.Texto = ""
        Me.cboDocumento.Enabled = True
        Me.cboElaboracion.Enabled = True

        Me.txtIVAP.Enabled = False
        Me.txtIEPSP.Enabled = False
        Me.chkIVA.Enabled = True
        Me.chkDescuento.Enabled = True
        Me.txtObservaciones.Enabled = True
        Me.btnPreciar.Visible = False

        Me.txtProveedor.Enfoca()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Prints on the thermal printer using Me.ID, which is set by the last save or by the document
    ''' lookup in btnImprimir.
    ''' </summary>
    Private Sub ImprimirCompra()
        Dim t As New clsTermica80.clsTermica()
        t.ImprimeCompra(Me.ID)

    End Sub

    ''' <summary>
    ''' If the dialog is cancelled, nothing happens. The MINI type prints the current Me.ID
    ''' directly. Any other format looks the document up by folio, serie and document, exports it to
    ''' XML and passes it to the report class with the chosen format.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        '   SE SELECCIONA TIPO DE IMPRESION 
        Dim frm As New frmImprimir
        frm.TDocto = frmImprimir.tipoDocumento.Compras
        frm.ShowDialog()

        If frm.Ok = False Then
            frm = Nothing
            Exit Sub

        End If

        If frm.Tipo = "MINI" Then
            ImprimirCompra()
            Exit Sub
        End If
        '   SE OBTIENE FORMATO 
        Dim Formato As String = frm.Formato
        frm = Nothing

        Me.Cursor = Cursors.WaitCursor

        '  CONEXION A LA BASE 
        Dim cc As New clsConexiones.clsConexiones
        Dim cnl As New SqlConnection
        If cc.Conexion(cnl) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim ds As New DataSet
        Dim dr As DataRow
        ' Folio goes through Val and CLng, so only a number enters the SQL. Serie and document
        ' have their quotes doubled.
        Dim FolioSQL As String = CStr(CLng(Val(txtFolio.Texto)))
        Dim SerieSQL As String = Replace(txtSerie.Texto, "'", "''")
        Dim DoctoSQL As String = Replace(Concepto, "'", "''")
        '   SQL PARA GRID 
        Dim sSQL As String = "SELECT     dbo.COMPRAS_CAB.*, dbo.PROVEEDORES.*  FROM dbo.COMPRAS_CAB INNER JOIN " _
        & " dbo.PROVEEDORES ON dbo.COMPRAS_CAB.PROVEEDOR = dbo.PROVEEDORES.CLAVE " _
        & " WHERE dbo.COMPRAS_CAB.FOLIO = " + FolioSQL + " AND dbo.COMPRAS_CAB.SERIE = '" + SerieSQL + "' AND dbo.COMPRAS_CAB.DOCUMENTO = '" + DoctoSQL + "'"

        '   OBTNER ID DE DOCTO PARA ABRIR LA PARTIDAS
        Dim dt As New DataTable
        Try
            dt = cc.LeerSQL("SELECT ID FROM COMPRAS_CAB WHERE FOLIO = " + FolioSQL + " AND SERIE = '" + SerieSQL + "' AND DOCUMENTO = '" + DoctoSQL + "'", cnl)
            ' ElementAtOrDefault returns Nothing when no header matches, which ends the print with
            ' a message. The Finally block still closes the connection.
            dr = dt.AsEnumerable().ElementAtOrDefault(0)
            If dr Is Nothing Then
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("No se encontró el documento.", "", True, False, True)
                Exit Sub
            End If
            Me.ID = dr("ID")
            dt = Nothing

            '  CONCATENAR SELECT DE PARTIDAS
            sSQL = sSQL + ";SELECT     dbo.COMPRAS_PART.*, dbo.INVENTARIO.*  FROM   dbo.COMPRAS_PART INNER JOIN " _
            & " dbo.INVENTARIO ON dbo.COMPRAS_PART.CODIGO = dbo.INVENTARIO.CODIGO " _
            & " WHERE dbo.COMPRAS_PART.IDDOCTO = " & CStr(Me.ID)

            Dim da As New SqlDataAdapter(sSQL, cnl)
            da.Fill(ds)
            ds.Tables(0).TableName = "CABEZA"
            ds.Tables(1).TableName = "PARTIDAS"
        Finally
            cnl.Close()
        End Try
        ' directorio
        Dim strArchivo As String
        strArchivo = AppPath()
        ' The file goes to an XML folder at the root of the application's drive; AppPath "C:\App"
        ' gives "C:\XML\Compra.xml". The schema is written with the data.
        strArchivo = System.IO.Path.GetPathRoot(AppPath()) + "XML\Compra.xml"

        ds.WriteXml(strArchivo, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default


        Dim reporte As New ReportesImpresiones.clsReportesImpresiones
        reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Arvhivo
        reporte.Titulo = "Impresión de compra"
        reporte.Periodo = ""
        reporte.SeleccionFormato(Formato, strArchivo)
        reporte = Nothing

    End Sub


    ''' <summary>
    ''' The shortcuts act only when the code box is empty after ActualizaDato, so that typed codes
    ''' are not lost. F4 edits the currently selected row, Up moves to the last grid row, and Add
    ''' and Subtract change the last row's quantity and then recalculate it.
    ''' </summary>
    Private Sub txtCodigo_KeyPush(ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyPush
        ' modificar cantidad en la ultima partida o ultima añadida
        Dim r1, r2, r3, r4 As Integer

        If e.KeyCode = Keys.F1 Then

        ElseIf e.KeyCode = Keys.F4 Then
            e.Handled = True
            If Me.Grid.Rows.Count = 0 Then Exit Sub
            Me.txtCodigo.ActualizaDato()
            ' EXISTE PARTIDA
            If Len(Me.txtCodigo.Texto) > 0 Then Exit Sub
            r1 = Me.Grid.Rows.Count - 1
            r2 = Me.Grid.Columns("CANTIDAD").Index
            EditarPartida(Me.Grid.CurrentRow.Index)


        ElseIf e.KeyCode = Keys.Up Then
            If Me.Grid.Rows.Count > 0 Then
                Me.Grid.Focus()
                Me.Grid.Rows(Me.Grid.Rows.Count - 1).Selected = True
            End If


        ElseIf e.KeyCode = Keys.Add Then
            e.Handled = True
            If Me.Grid.Rows.Count = 0 Then Exit Sub
            Me.txtCodigo.ActualizaDato()
            ' EXISTE PARTIDA
            If Len(Me.txtCodigo.Texto) > 0 Then Exit Sub
            r3 = Me.Grid.Rows.Count - 1
            r4 = Me.Grid.Columns("CANTIDAD").Index
            ' Adds one to the last line's quantity (3 becomes 4), then Calculos recomputes that
            ' line.
            Me.Grid.Item(r4, r3).Value = Me.Grid.Item(r4, r3).Value + 1

            Me.Calculos(r3, True)
            Me.Mensajito("Añadido a ultima partida")
            Me.tmrLimpiar.Enabled = True


        ElseIf e.KeyCode = Keys.Subtract Then
            If Me.Grid.Rows.Count = 0 Then Exit Sub
            Me.txtCodigo.ActualizaDato()
            ' EXISTE PARTIDA
            If Len(Me.txtCodigo.Texto) > 0 Then Exit Sub
            r3 = Me.Grid.Rows.Count - 1
            r4 = Me.Grid.Columns("CANTIDAD").Index
            ' Subtract never lowers a quantity below 1, so a line with 1 stays unchanged.
            If Me.Grid.Item(r4, r3).Value > 1 Then
                Me.Grid.Item(r4, r3).Value = Me.Grid.Item(r4, r3).Value - 1
                Me.Calculos(r3, True)
                Me.Mensajito("Restado a ultima partida")
            End If
            Me.tmrLimpiar.Enabled = True

        ElseIf e.KeyCode = Keys.F2 And (e.Modifiers = Keys.Control) Then
            Beep()


        End If
    End Sub


    Private Sub txtCodigo_txtGotFocus() Handles txtCodigo.txtGotFocus
        Me.Borde.Width = 124
        ' Places the highlight border 8 pixels left of and 23 pixels above the code box, 124
        ' pixels wide.
        Me.Borde.Location = New Point(Me.txtCodigo.Left - 8, Me.txtCodigo.Top - 23)
        Me.Borde.Visible = True
    End Sub
    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        Me.Borde.Visible = False

    End Sub

    Private Sub txtFecha_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFecha.Load
        ' Sends a TAB as soon as the date control loads, moving focus past it.
        SendKeys.Send("{TAB}")

    End Sub

End Class
