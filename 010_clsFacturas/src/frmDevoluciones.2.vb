' Handles the cancellation and editing of return documents. Cancelling posts the grid rows to
' inventory, marks the return header as cancelled and updates the CFDI status when needed. It then
' either cancels the CxC charge or records a negative cash income, and all of these writes share
' one SQL transaction. After the commit it sends stock figures through EnviarExistenciasCloud.
' Repricing reads the selected price list for each row and recalculates it, and
' CargaComportamiento loads a document type's settings from DEF_DOCTOS into form-level fields that
' the other methods read.
Imports clsConexiones.clsConexiones
Imports clsCalculos.clsCalculos
Imports clsInventario.clsInventario
Imports clsMinv.clsMinv
Imports clsAccesos.clsAccesos
Imports clsSyncRenreRo
Imports clsCxC.clsCxC
Imports clsReportesFacturas
Imports Newtonsoft
Imports Newtonsoft.Json


Partial Public Class frmDevoluciones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups the values of one filled grid row: code, unit price, quantity, discount, IVA and IEPS
    ''' percentages, and description.
    ''' </summary>
    Private Structure RenglonLLeno
        Dim Codigo As String
        Dim Precio As Double
        Dim Cantidad As Double
        Dim PDescto As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        Dim Descripcion As String
    End Structure

    ''' <summary>
    ''' The CxC charge is looked up before the transaction opens, so a missing record can stop the
    ''' cancellation before anything is written.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        If Mensaje.Mensaje("¿Deseas cancelar la devolución?", "", True, True, True) = False Then
            Exit Sub
        End If

        Dim mID_Cargo As Long
        ' This late-bound object is used again inside the transaction to cancel the charge, so it
        ' is released only after the commit.
        Dim mMovDb As Object = Tardio("clsCxC.clsCxC")

        If AfectaCxC = True Then
            mID_Cargo = mMovDb.ValidaMovimientoCxC(txtCliente.Texto, "", txtSerie.Texto & "-" & txtFolio.Texto)
            ' An ID of 0 means no charge matched the client and "Serie-Folio" reference. If the
            ' user continues, 0 is the ID passed to CancelaMovimientoCxCAtomico.
            If mID_Cargo = 0 Then
                If MsgBox("No se encontró el registro en CxC del movimiento." & vbCr & "¿Deseas continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If

        Dim mdbc As New clsConexiones.clsConexiones
        Dim mConn As New SqlClient.SqlConnection

        If mdbc.Conexion(mConn) = False Then Exit Sub

        ' Every write below uses this transaction. If any step throws, the catch rolls all of them
        ' back, so inventory, header status and CxC change together or not at all.
        Dim mTRAN As SqlClient.SqlTransaction = mConn.BeginTransaction("COMPRA")

        Dim mMovimiento As String = ""

        Try
            If gloAfectarInventario = True Then
                Dim mInv As New clsMinv.clsMinv
                mInv.Inicializa(True, False)
                mInv.CostoPromedio = False
                mInv.UltimoCosto = False
                Dim renglon As Integer
                ' Scanning stops at the first row with an empty CANTIDAD. For example, if rows 0–2
                ' are filled and row 3 is blank, only three partidas are added, and nothing after
                ' row 3 is posted.
                For renglon = 0 To Grid.Rows.Count - 1
                    If Len(Grid(Grid.Columns("CANTIDAD").Index, renglon).Value) = 0 Then
                        Exit For
                    Else
                        ' CLng(txtFolio.Texto) throws on a non-numeric folio, and the catch turns
                        ' that into a rollback.
                        mInv.AddPartida("CM", Grid(Grid.Columns("CODIGO").Index, renglon).Value, _
                                        Grid(Grid.Columns("CANTIDAD").Index, renglon).Value, _
                                        Grid(Grid.Columns("PRECIO").Index, renglon).Value, _
                                        0, _
                                        txtFecha.Fecha, _
                                        txtCliente.Texto, _
                                        "", _
                                        txtUsuario.Texto, _
                                        "", _
                                        "C_" & Me.Concepto, _
                                        CLng(txtFolio.Texto), False, True, "MATRIZ", "", False, "", 0)
                    End If
                Next
                ' All the collected partidas are posted in one call on the same connection and
                ' transaction, so they take effect only if Commit succeeds.
                mInv.EntradaAtomica(txtFecha.Fecha, CLng(txtFolio.Texto), mConn, mTRAN, False, True)
                mInv = Nothing
            End If
            Dim STR_SQL As String

            ' Quotes in the serie are doubled so the SQL literal stays well formed, and the folio
            ' goes through CLng.
            STR_SQL = "UPDATE DEVOLUCIONES_CAB SET STATUS='C' WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO=" & CLng(txtFolio.Texto)
            mdbc.EjecutaSQLAtomico(STR_SQL, mConn, mTRAN)

            ' The button caption signals that the document has a CFDI. The comparison is exact,
            ' including the "&" accelerator.
            If btnImprimir.Text = "&Imp CFDI" Then
                STR_SQL = "UPDATE CFDI SET STATUS=0 WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO=" & CLng(txtFolio.Texto)
                mdbc.EjecutaSQLAtomico(STR_SQL, mConn, mTRAN)
            End If

            ' Without CxC, a cash ("EFECT") income of minus the total is recorded. For example, a
            ' total of 1160.00 is recorded as -1160.00 with reference "Serie-Folio".
            If AfectaCxC = True Then
                mMovimiento = mMovDb.CancelaMovimientoCxCAtomico(mID_Cargo, mConn, mTRAN, "")
            ElseIf AfectaCxC = False Then
                Dim mMovCxC As New clsFormasPago.clsIngresos
                mMovCxC.GrabaIngreso(0, "EFECT", txtTotal.Valor * (-1), txtSerie.Texto & "-" & txtFolio.Texto, txtObservaciones.Text, txtFecha.Fecha, 0, False, mConn, mTRAN)
                mMovCxC = Nothing
            End If

            mTRAN.Commit()
        Catch ex As Exception
            ' Rollback can itself throw, so it has its own handler. Either way the connection is
            ' closed, the user is told to retry, and the method exits before the success message.
            Try
                mTRAN.Rollback()
                mConn.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & "Intenta de nuevo.", "", True, False, True)
                Exit Sub
            Catch ex2 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                mConn.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & "Intenta de nuevo.", "", True, False, True)
                Exit Sub
            End Try
        End Try

        mConn.Close()

        mMovDb = Nothing

        Mensaje.Mensaje("Devolución cancelada con éxito.", "", True, False, True)
        ' Disabling the button prevents the same return from being cancelled twice from this form.
        btnCancelar.Enabled = False

        ' This runs after the commit and outside the Try, so it cannot undo the cancellation.
        Dim MSAP As New clsProcedures.clsProcedures
        MSAP.EnviarExistenciasCloud()
        MSAP = Nothing

    End Sub

    Private Sub cboPrecio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrecio.SelectedIndexChanged
        CambiaPrecios()
    End Sub

    ''' <summary>
    ''' For each row, BuscaCodigo is asked for the column named by cboPrecio.Text plus P_IVA. Item 0
    ''' is the list price, which is stored in PRECIO_LISTA.
    ''' </summary>
    Private Sub CambiaPrecios()
        Dim mdbc As New clsConexiones.clsConexiones
        Dim mConn As New SqlClient.SqlConnection
        Try

            If mdbc.Conexion(mConn) = False Then Exit Sub

            Dim renglon As Integer
            Dim CODIGO As String
            Dim drBusca As DataRow
            Dim mPrecio As Double

            ' The loop stops at the first row whose quantity is DBNull or whose code is Nothing.
            For renglon = 0 To Grid.Rows.Count - 1
                If Grid(Grid.Columns("CANTIDAD").Index, renglon).Value Is DBNull.Value Then
                    Exit For
                Else
                    CODIGO = Grid(Grid.Columns("CODIGO").Index, renglon).Value
                    If CODIGO Is Nothing Then
                        Exit For
                    End If

                    drBusca = mdbc.BuscaCodigo(CODIGO, cboPrecio.Text & ", P_IVA", mConn)

                    'Precio normal
                    mPrecio = drBusca.Item(0)

                    Grid(Grid.Columns("PRECIO_LISTA").Index, renglon).Value = mPrecio

                    ' With IVA-included prices, the net price is derived from the list price. For
                    ' example, list price 116 with P_IVA 16 gives 116 / 1.16 = 100.
                    If gloIVAINCLUIDO = True Then
                        mPrecio = mPrecio / (1 + drBusca("P_IVA") / 100)
                    End If

                    Grid(Grid.Columns("PRECIO").Index, renglon).Value = mPrecio
                    ' The discount is reset to 0, and Calculos recomputes the row from the new
                    ' price.
                    Grid(Grid.Columns("%DESCTO").Index, renglon).Value = 0

                    Calculos(renglon)
                End If
            Next

            mConn.Close()
        Catch ex As Exception
            ' Rows processed before a failure keep their new prices, because nothing here is
            ' transactional.
            mConn.Close()
            Mensaje.Mensaje("Error al cambiar los precios." & vbNewLine & ex.Message, "", True, False, True)
        End Try
    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Each column's width is saved under its own name in the DATOS section of
        ' DEVOLUCIONES.ini, which sits in the application folder.
        EscribirDatosIni(AppPath() & "\DEVOLUCIONES.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub txtFecha_Avanza() Handles txtFecha.Avanza
        txtCliente.Focus()
    End Sub

    ''' <summary>
    ''' Loads the selected document type by CLAVE and fills the serie, the folio, and the flags that
    ''' govern discounts, costs, IVA, salesperson and pricing.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        ' An empty concept returns early and keeps the current settings.
        If Concepto = "" Then Exit Sub

        Dim mdbc As New clsConexiones.clsConexiones
        Dim mConn As New SqlClient.SqlConnection
        If mdbc.Conexion(mConn) = False Then Exit Sub

        Dim STR_SQL As String

        STR_SQL = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, ULTIMO_COSTO," & _
                " CONCEPTOCXCP,  CAPTURA_VENDEDOR, CAPTURA_IVA, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CANCELABLE " & _
                " FROM DEF_DOCTOS WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'"

        Dim dt As DataTable = mdbc.LeerSQL(STR_SQL, mConn)
        ' The connection is closed straight after the read, since every value needed comes from
        ' the returned table.
        mConn.Close()

        ' Without a definition for the concept, Aceptar is disabled so no document can be saved
        ' under it.
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If

        txtUsuario.Texto = GlobalUsuario

        Dim dr As DataRow = dt.Rows(0)

        Me.Text = "[" & Concepto & "] " & dr("CONCEPTO")

        txtSerie.Texto = dr("SERIE")
        txtFolio.Texto = dr("FOLIO")

        CapturarDesctoCabeza = dr("CAPTURA_DESC_CAB")
        CapturarDesctoPartidas = dr("CAPTURA_DESC_PART")
        ConceptoCxC = dr("CONCEPTOCXCP")
        AfectaCtoPromedio = dr("COSTO_PROMEDIO")
        AfectaUltCosto = dr("ULTIMO_COSTO")
        CapturaIVA = dr("CAPTURA_IVA")
        CapturaVendedor = dr("CAPTURA_VENDEDOR")
        PRECIO_CABEZA = dr("PRECIO_CABEZA")
        MODIFICAR_PRECIOS = dr("MODIFICAR_PRECIOS")
        LISTA_PRECIOS = dr("LISTA_PRECIOS")

        lblPrecio.Enabled = PRECIO_CABEZA
        cboPrecio.Enabled = PRECIO_CABEZA
        ' LISTA_PRECIOS counts from 1 while SelectedIndex counts from 0, so list 2 selects the
        ' second entry. Changing the index raises SelectedIndexChanged, which reprices the whole
        ' grid.
        cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
        SePuedeCancelar = dr("CANCELABLE")

        lblDesctoCabeza.Visible = CapturarDesctoCabeza
        txtDescuentoGeneral.Visible = CapturarDesctoCabeza
    End Sub

    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        ' The combo index is also used to index Doctos, so Doctos must be in the same order as the
        ' combo items.
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        CargaComportamiento(Concepto)
    End Sub

    ''' <summary>
    ''' Holds the key and description of one document type. The Clave becomes the Concepto passed to
    ''' CargaComportamiento.
    ''' </summary>
    Public Structure Documentos
        Dim Clave As String
        Dim Descripcion As String
    End Structure

    Private Sub txtDoctoReferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDoctoReferencia.Load
    End Sub

    Private Sub txtDoctoReferencia_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDoctoReferencia.Resize

    End Sub

    Private Sub txtDoctoReferencia_txtLostFocus() Handles txtDoctoReferencia.txtLostFocus
        ' Leaving the reference field runs BuscaDocto for the entered document.
        BuscaDocto()
    End Sub

    Private Sub tmrAjusta_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAjusta.Tick
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub
End Class
