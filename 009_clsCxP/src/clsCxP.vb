' Records, validates, edits and cancels supplier accounts-payable movements in the CXP table and
' keeps the matching balances in Proveedores, COMPRAS_CAB and the reference's head row in line.
' Every operation first loads a concept from CONCEPTOS_CXP into the shared fields Cargo, Abono,
' Docto_Previo and Folio. Those flags then pick one of four branches, so the concept lookup must
' run before any branch test. Methods ending in Atomico run their commands on the caller's open
' connection and transaction and never close it. The other methods open and close their own
' connection. Outcomes are coded in a local motivo, turned into text in Mensaje, and the remaining
' methods only open forms.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Public Class clsCxP

    ''' <summary>
    ''' ID of the CXP row found by the most recent validation. It is stored as soon as the row is
    ''' found, and returned only when no check raised a motivo above 1.
    ''' </summary>
    Dim globalIDCancelacion As Long

    ''' <summary>
    ''' Cargo, Abono and Docto_Previo are loaded from the CARGO, ABONO and REQUIERE_PREVIO columns
    ''' of a concept. Each If/ElseIf chain tests Cargo first, so a concept with both flags set takes
    ''' a Cargo branch. The lookups do not reset them when the concept is missing, so they keep the
    ''' previous lookup's values on the same instance.
    ''' </summary>
    Private Cargo As Boolean
    Private Abono As Boolean
    Private Docto_Previo As Boolean

    ''' <summary>
    ''' Scratch table and row shared by several methods. Visual Basic names are case-insensitive, so
    ''' a local Dr or dr declared inside a method hides this field, and that method's unqualified dr
    ''' means the local.
    ''' </summary>
    Private dt As DataTable
    Private dr As DataRow
    ''' <summary>
    ''' auxMensaje backs Mensaje and holds the text for the last outcome. auxOK backs Ok.
    ''' </summary>
    Private auxMensaje As String
    Private auxOK As Boolean
    ''' <summary>
    ''' Concept FOLIO from the last lookup. It is written into FOLIO_CONCEPTO of a new movement
    ''' before the concept's folio is incremented in the database. Methods that declare their own
    ''' Folio hide this field.
    ''' </summary>
    Private Folio As Long

    ''' <summary>
    ''' Among the methods here, only CreaMovimientoCXPAtomico writes it. It sets False before the
    ''' checks and True only after the movement and all balance updates have been written.
    ''' </summary>
    Public Property Ok() As Boolean
        Get
            Return auxOK
        End Get
        Set(ByVal value As Boolean)
            auxOK = value
        End Set
    End Property

    ''' <summary>
    ''' Read after any validate, create, cancel or modify call to get the text of its outcome. It
    ''' also carries the success text.
    ''' </summary>
    Public Property Mensaje() As String
        Get
            Return auxMensaje
        End Get
        Set(ByVal value As String)
            auxMensaje = value
        End Set
    End Property

    ''' <summary>
    ''' Doubles each apostrophe so the value can sit inside a single-quoted SQL literal, for example
    ''' AB'C becomes AB''C. Every text value concatenated into SQL in this class goes through here.
    ''' </summary>
    Private Function SQLTexto(ByVal Valor As String) As String
        Return Replace(Valor, "'", "''")
    End Function

    ''' <summary>
    ''' Loads the concept flags and folio through a connection of its own, not through any caller's
    ''' transaction. The non-atomic validations use it, and so does ValidaMovimientoCXPAtomico.
    ''' </summary>
    Private Sub DatosConcepto(ByVal Concepto As String)
        Dim SQL As String
        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection

        ' The table is read in full and the connection closed before the row is inspected, so dt
        ' stays usable after the close.
        Con.Conexion(cnn)
        dt = Con.LeerSQL("SELECT * FROM CONCEPTOS_CXP WHERE CONCEPTO=" & Chr(39) & SQLTexto(Concepto) & Chr(39), cnn)
        cnn.Close()
        ' Only the first matching concept row is used. With no match, the four fields keep their
        ' earlier values.
        If dt.Rows.Count > 0 Then
            dr = dt.Rows(0)
            ' Implicit conversions from the column values. A DBNull in any of these columns raises
            ' an InvalidCastException.
            Cargo = dr("CARGO")
            Abono = dr("ABONO")
            Docto_Previo = dr("REQUIERE_PREVIO")
            Folio = dr("FOLIO")
        End If
        Con = Nothing
    End Sub

    ''' <summary>
    ''' Same lookup as DatosConcepto, but run on the caller's connection and transaction, so it sees
    ''' rows the transaction has written but not yet committed.
    ''' </summary>
    Private Sub DatosConceptoAtomico(ByVal Concepto As String, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction)
        Dim SQL As String
        Dim cmdConcepto As SqlCommand
        Dim drdConcepto As SqlDataReader

        SQL = "SELECT * FROM CONCEPTOS_CXP WHERE CONCEPTO=" & Chr(39) & SQLTexto(Concepto) & Chr(39)

        cmdConcepto = New SqlCommand(SQL, cnl)
        cmdConcepto.Transaction = Trans

        ' A SqlConnection allows only one open reader unless multiple active result sets are
        ' enabled. The reader is therefore closed on every path before the caller runs its next
        ' command on cnl.
        drdConcepto = cmdConcepto.ExecuteReader
        drdConcepto.Read()
        ' HasRows reports whether the query returned any row at all. When it did not, the flags
        ' keep their earlier values.
        If drdConcepto.HasRows Then
            Cargo = drdConcepto("CARGO")
            Abono = drdConcepto("ABONO")
            Docto_Previo = drdConcepto("REQUIERE_PREVIO")
            Folio = drdConcepto("FOLIO")
            drdConcepto.Close()
        End If
        drdConcepto.Close()
    End Sub

    ''' <summary>
    ''' Shown modelessly, so this returns at once while the list stays open.
    ''' </summary>
    Public Sub ListadoCxP()
        Dim fLista As New frmListadoCxP
        fLista.Show()
    End Sub

    ''' <summary>
    ''' "CXPBATCH" opens the batch load and "ANALISIS" the analysis of the supplier Proveedor; any
    ''' other tag, "EXD" included, does nothing.
    ''' </summary>
    Public Sub Procesos(ByVal TAG As String, Optional ByVal Proveedor As String = "")
        Select Case TAG
            Case "CXPBATCH"
                Dim fBatch As New frmCargaBatch

                ' ShowDialog blocks until the batch form is closed.
                fBatch.ShowDialog()
                fBatch = Nothing
            Case "ANALISIS"
                Dim fAnalisis As New frmDetalleAnalisis
                fAnalisis.Proveedor = Proveedor
                fAnalisis.txtCliente.Texto = Proveedor
                ' Show is modeless, so the analysis form stays open after Procesos returns.
                fAnalisis.Show()
            Case "EXD"
        End Select
    End Sub

    ''' <summary>
    ''' Opens the movement detail for one reference and supplier modally.
    ''' </summary>
    Public Sub DetalleMovimientos(ByVal Referencia As String, ByVal Proveedor As String)
        Dim frmMovs As New frmDetalleMovs

        frmMovs.Proveedor = Proveedor
        frmMovs.Referencia = Referencia
        frmMovs.ShowDialog()
        frmMovs = Nothing
    End Sub

    ''' <summary>
    ''' Returns the reference chosen in the form only when the form reports Ok. Otherwise execution
    ''' falls off the end, and a String function with no Return yields Nothing.
    ''' </summary>
    Public Function ReferenciasCXP(ByVal Proveedor As String) As String
        Dim fRef As New frmReferenciasCxP

        fRef.PROVEEDOR = Proveedor
        fRef.txtProveedor.Texto = Proveedor
        fRef.ShowDialog()
        If fRef.Ok = True Then
            Return fRef.Referencia
        End If
        fRef = Nothing
    End Function

    ''' <summary>
    ''' Passes the row ID and sets NC on the edit form before showing it modally.
    ''' </summary>
    Public Sub ModificarCXP(ID As Long)
        Dim frmModificar As New frmModificarCxP

        frmModificar.ID = ID
        frmModificar.NC = True

        frmModificar.ShowDialog()
        frmModificar = Nothing
    End Sub

    ''' <summary>
    ''' Decides whether an existing CXP movement may be cancelled. It finds the row by supplier plus
    ''' document, and also by reference when one is given, then loads the row's concept and runs
    ''' that concept's branch checks. It returns the row ID when no check fails. Otherwise it shows
    ''' the message and returns 0.
    ''' </summary>
    Public Function ValidaMovimientoCXP(ByVal Proveedor As String, Optional ByVal Referencia As String = "", Optional ByVal Documento As String = "") As Long
        Dim SQL As String
        Dim MontoRest As Double
        Dim motivo As Integer
        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim Concepto As String
        Dim Dr As DataRow
        Dim dtx As DataTable
        Dim ID As Long
        Dim Monto As Double
        Dim IDcancelar As Long
        Dim strIDcancelacion As String
        IDcancelar = 0

        ' If no connection is obtained the function exits with its default Long, 0.
        If Con.Conexion(cnn) = False Then
            Exit Function
        End If
        dtx = New DataTable

        ' When Documento is empty neither query runs, so dtx stays the empty table created above
        ' and motivo becomes 9.
        If Len(Referencia) > 0 And Len(Documento) > 0 Then
            dtx = Con.LeerSQL("SELECT ID, CONCEPTO FROM CXP WHERE Proveedor=" & Chr(39) & SQLTexto(Proveedor) & Chr(39) & " and Referencia=" & Chr(39) & SQLTexto(Referencia) & Chr(39) _
                              & " and Documento=" & Chr(39) & SQLTexto(Documento) & Chr(39), cnn)
        ElseIf Len(Referencia) = 0 And Len(Documento) > 0 Then
            dtx = Con.LeerSQL("SELECT ID, CONCEPTO, REFERENCIA FROM CXP WHERE Proveedor=" & Chr(39) & SQLTexto(Proveedor) & Chr(39) _
                                & " and Documento=" & Chr(39) & SQLTexto(Documento) & Chr(39), cnn)
        End If

        ' For example, a supplier with no row for the given document yields 9. The message box
        ' then reports that the record was not found, and 0 is returned.
        If dtx.Rows.Count = 0 Then
            motivo = 9
        Else
            ' Only the first matching row is examined. This dr is the local Dr declared above, not
            ' the field.
            dr = dtx.Rows(0)

            ID = dr("ID")
            globalIDCancelacion = ID
            Concepto = dr("CONCEPTO")
            ' The reference comes from the row only when the caller left it empty. That is exactly
            ' the case where the second query, the one that selects REFERENCIA, has run.
            If Len(Referencia) = 0 Then
                Referencia = dr("REFERENCIA")
            End If

            dtx = Nothing

            ' Flags come from the stored movement's concept, not from anything the caller passes.
            Call DatosConcepto(Concepto)

            If Docto_Previo = False Then
            End If

            ' A charge that is itself a head document can be cancelled only if it is not already
            ' cancelled (STATUS C gives 7) and carries no payments (ABONO above 0 gives 8).
            If Cargo And Not Docto_Previo Then
                dt = Con.LeerSQL("SELECT STATUS, CARGO, ABONO, SALDO FROM CXP WHERE ID=" & CStr(ID), cnn)
                dr = dt.Rows(0)
                If dr("STATUS") = "C" Then
                    motivo = 7
                Else
                    If dr("ABONO") > 0 Then
                        motivo = 8
                    End If
                End If
            ElseIf Cargo And Docto_Previo Then
                ' Looks up the active head row of the reference with no supplier filter, so the
                ' supplier is compared with the head row's Proveedor further down, giving 6 on a
                ' mismatch.
                dt = Con.LeerSQL("SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'", cnn)
                If dt.Rows.Count = 0 Then
                    motivo = 3
                ElseIf dt.Rows.Count > 0 Then
                    dr = dt.Rows(0)
                    ' A settled head row (SALDADO true) stops the cancellation with motivo 4.
                    If dr("SALDADO") = True Then
                        motivo = 4
                    Else
                        If Monto > dr("SALDO") Then
                            MontoRest = dr("SALDO")
                            motivo = 5
                        Else
                            If Proveedor <> dr("Proveedor") Then
                                motivo = 6
                            End If
                        End If
                    End If
                Else
                End If
            ElseIf Abono And Docto_Previo Then
                ' This query also filters by supplier, so any head row it returns already belongs
                ' to Proveedor.
                dt = Con.LeerSQL("SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'" & " AND PROVEEDOR=" & Chr(39) & SQLTexto(Proveedor) & Chr(39), cnn)
                If dt.Rows.Count = 0 Then
                    motivo = 3
                ElseIf dt.Rows.Count > 0 Then
                    dr = dt.Rows(0)
                    ' In this method a settled head row sets no motivo on the payment path.
                    If dr("SALDADO") = True Then
                    Else
                        If Monto > dr("SALDO") Then
                            MontoRest = dr("SALDO")
                            motivo = 5
                        Else
                            If Proveedor <> dr("Proveedor") Then
                                motivo = 6
                            End If
                        End If
                    End If
                Else
                End If
            ElseIf Abono And Not Docto_Previo Then
                ' A payment that is itself a head document is blocked when it is cancelled (7) or
                ' when charges were posted against it (8).
                dt = Con.LeerSQL("SELECT STATUS, CARGO, ABONO, SALDO FROM CXP WHERE ID=" & CStr(ID), cnn)
                dr = dt.Rows(0)
                If dr("STATUS") = "C" Then
                    motivo = 7
                Else
                    If dr("CARGO") > 0 Then
                        motivo = 8
                    End If
                End If
            End If
        End If
        ' The connection is closed before the message box, so no connection is held open while the
        ' dialog waits.
        cnn.Close()

        ' This method sets only codes 3 to 9. Codes 1 and 2 exist so that every method shares one
        ' message table.
        Select Case motivo
            Case 1
                auxMensaje = "Movimiento creado con éxito"
            Case 2
                auxMensaje = "Ya existe ese número de referencia."
            Case 3
                auxMensaje = "No se encontro la referencia para agregarle el abono"
            Case 4
                auxMensaje = "El documento ya se encuentra saldado y no se le puede agregar el abono"
            Case 5
                auxMensaje = "El abono a aplicar es mayor que el saldo del documento (Saldo del documento " & MontoRest.ToString("#,##0.00") & ")"
            Case 6
                auxMensaje = "El Proveedor que se especifico en el abono no es el mismo que del cargo"
            Case 7
                auxMensaje = "El documento ya se cancelado."
            Case 8
                auxMensaje = "El documento cuenta con movimientos, primero se deben cancelar los movimientos"
            Case 9
                auxMensaje = "No se encontro el registro del movimiento en la Base de Datos"
        End Select

        ' A motivo of 0 or 1 counts as success and returns the stored ID. Any other value shows
        ' the reference and message and returns 0.
        If motivo > 1 Then
            MsgBox("Referencia: " & Referencia & vbNewLine & auxMensaje, MsgBoxStyle.Information)
            IDcancelar = 0
        Else
            IDcancelar = globalIDCancelacion
        End If

        Return IDcancelar

    End Function

    ''' <summary>
    ''' Same checks as ValidaMovimientoCXP, but the CXP reads run inside the caller's transaction.
    ''' The concept still comes from DatosConcepto over its own connection. cnl is never closed
    ''' here, because the caller owns it.
    ''' </summary>
    Public Function ValidaMovimientoCXPAtomico(ByVal Proveedor As String, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction,
                                               Optional ByVal Referencia As String = "", Optional ByVal Documento As String = "") As Long
        Dim SQL As String
        Dim MontoRest As Double
        Dim motivo As Integer
        Dim Con As New clsConexiones.clsConexiones
        Dim Concepto As String
        Dim Dr As DataRow
        Dim dtx As DataTable
        Dim ID As Long
        Dim Monto As Double
        Dim IDcancelar As Long
        Dim strIDcancelacion As String
        IDcancelar = 0

        dtx = New DataTable

        ' Same two lookup shapes as the non-atomic version. With an empty Documento nothing is
        ' read and motivo becomes 9.
        If Len(Referencia) > 0 And Len(Documento) > 0 Then
            dtx = Con.LeerSQLAtomico("SELECT ID, CONCEPTO FROM CXP WHERE Proveedor=" & Chr(39) & SQLTexto(Proveedor) & Chr(39) & " and Referencia=" & Chr(39) & SQLTexto(Referencia) & Chr(39) _
                              & " and Documento=" & Chr(39) & SQLTexto(Documento) & Chr(39), cnl, Trans)
        ElseIf Len(Referencia) = 0 And Len(Documento) > 0 Then
            dtx = Con.LeerSQLAtomico("SELECT ID, CONCEPTO, REFERENCIA FROM CXP WHERE Proveedor=" & Chr(39) & SQLTexto(Proveedor) & Chr(39) _
                                & " and Documento=" & Chr(39) & SQLTexto(Documento) & Chr(39), cnl, Trans)
        End If

        ' Records the ID in globalIDCancelacion before any rule is checked.
        If dtx.Rows.Count = 0 Then
            motivo = 9
        Else
            ' Dr is the local row. The branch checks below write Me.dr, the shared field,
            ' explicitly.
            Dr = dtx.Rows(0)

            ID = Dr("ID")
            globalIDCancelacion = ID
            Concepto = Dr("CONCEPTO")
            If Len(Referencia) = 0 Then
                Referencia = Dr("REFERENCIA")
            End If

            dtx = Nothing

            Call DatosConcepto(Concepto)

            If Docto_Previo = False Then
            End If

            If Cargo And Not Docto_Previo Then
                dt = Con.LeerSQLAtomico("SELECT STATUS, CARGO, ABONO, SALDO FROM CXP WHERE ID=" & CStr(ID), cnl, Trans)
                ' Me.dr targets the class field because the local Dr hides the unqualified name.
                Me.dr = dt.Rows(0)
                If Me.dr("STATUS") = "C" Then
                    motivo = 7
                Else
                    If Me.dr("ABONO") > 0 Then
                        motivo = 8
                    End If
                End If
            ElseIf Cargo And Docto_Previo Then
                dt = Con.LeerSQLAtomico("SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'", cnl, Trans)
                If dt.Rows.Count = 0 Then
                    motivo = 3
                ElseIf dt.Rows.Count > 0 Then
                    Me.dr = dt.Rows(0)
                    If Me.dr("SALDADO") = True Then
                        motivo = 4
                    Else
                        If Monto > Me.dr("SALDO") Then
                            MontoRest = Me.dr("SALDO")
                            motivo = 5
                        Else
                            If Proveedor <> Me.dr("Proveedor") Then
                                motivo = 6
                            End If
                        End If
                    End If
                Else
                End If
            ElseIf Abono And Docto_Previo Then
                ' Unlike the non-atomic version, this query has no supplier filter, so the
                ' supplier check at 6 can trigger here.
                dt = Con.LeerSQLAtomico("SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'", cnl, Trans)
                If dt.Rows.Count = 0 Then
                    motivo = 3
                ElseIf dt.Rows.Count > 0 Then
                    Me.dr = dt.Rows(0)
                    ' Here a settled head row does block the payment path with motivo 4.
                    If Me.dr("SALDADO") = True Then
                        motivo = 4
                    Else
                        If Monto > Me.dr("SALDO") Then
                            MontoRest = Me.dr("SALDO")
                            motivo = 5
                        Else
                            If Proveedor <> Me.dr("Proveedor") Then
                                motivo = 6
                            End If
                        End If
                    End If
                Else
                End If
            ElseIf Abono And Not Docto_Previo Then 'Se va a cancelar el abono
                dt = Con.LeerSQLAtomico("SELECT STATUS, CARGO, ABONO, SALDO FROM CXP WHERE ID=" & CStr(ID), cnl, Trans)
                Me.dr = dt.Rows(0)
                If Me.dr("STATUS") = "C" Then
                    motivo = 7
                Else
                    If Me.dr("CARGO") > 0 Then
                        motivo = 8
                    End If
                End If
            End If
        End If

        Select Case motivo
            Case 1
                auxMensaje = "Movimiento creado con éxito"
            Case 2
                auxMensaje = "Ya existe ese número de referencia."
            Case 3
                auxMensaje = "No se encontro la referencia para agregarle el abono"
            Case 4
                auxMensaje = "El documento ya se encuentra saldado y no se le puede agregar el abono"
            Case 5
                auxMensaje = "El abono a aplicar es mayor que el saldo del documento (Saldo del documento " & MontoRest.ToString("#,##0.00") & ")"
            Case 6
                auxMensaje = "El Proveedor que se especifico en el abono no es el mismo que del cargo"
            Case 7
                auxMensaje = "El documento ya se cancelado."
            Case 8
                auxMensaje = "El documento cuenta con movimientos, primero se deben cancelar los movimientos"
            Case 9
                auxMensaje = "No se encontro el registro del movimiento en la Base de Datos"
        End Select

        ' On failure the message is shown and the function returns 0.
        If motivo > 1 Then
            MsgBox("Referencia: " & Referencia & vbNewLine & auxMensaje, MsgBoxStyle.Information)
            IDcancelar = 0
            ' Passes the failure text to EscribirDatosIni under section DATOS, key MENSAJECXP, for
            ' the Conf.ini file beside the application, so it can be read after the transaction
            ' ends.
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MENSAJECXP", auxMensaje)
        Else
            IDcancelar = globalIDCancelacion
        End If

        Return IDcancelar

    End Function

    ''' <summary>
    ''' Checks a batch of references for one concept before posting. Referencias must hold
    ''' REFERENCIA and MONTO columns. It returns True unless some row raises a motivo above 1, in
    ''' which case it shows that row's reference and message and returns False.
    ''' </summary>
    Public Function ValidaMovimientoS(ByVal ConceptoCXP As String, ByVal Proveedor As String, ByVal Referencias As DataTable) As Boolean
        Dim SQL As String
        Dim MontoRest As Double
        Dim motivo As Integer
        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim Concepto As String
        Dim Dr As DataRow
        Dim dtx As DataTable
        Dim ID As Long
        Dim Monto As Double
        Dim Referencia As String
        ' The return value starts as True, so the early exit on a failed connection also returns
        ' True.
        ValidaMovimientoS = True

        If Con.Conexion(cnn) = False Then
            Exit Function
        End If

        'Valida las el tipo de Documento
        Call DatosConcepto(ConceptoCXP)

        If Docto_Previo = False Then
        End If

        ' Rows are checked in order, and the loop stops at the first failing one. motivo is never
        ' reset inside the loop, but that exit means any value above 1 always belongs to the
        ' current row.
        For Each Dr In Referencias.Rows
            Referencia = Dr("REFERENCIA")
            Monto = Dr("MONTO")
            ' A new head charge must not reuse a reference that already has an active head row.
            ' Such a reference gives 2.
            If Cargo And Not Docto_Previo Then
                dt = Con.LeerSQL("SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'", cnn)
                If dt.Rows.Count > 0 Then
                    motivo = 2
                Else
                End If
            ElseIf Cargo And Docto_Previo Then
                ' On this path and on the payment path without a prior document the head row is
                ' only read, and no motivo is set.
                dt = Con.LeerSQL("SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'", cnn)
            ElseIf Abono And Docto_Previo Then
                dt = Con.LeerSQL("SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'", cnn)
                ' A payment against a prior document needs an active head row for the reference
                ' (otherwise 3) that is not settled (otherwise 4).
                If dt.Rows.Count = 0 Then
                    motivo = 3
                ElseIf dt.Rows.Count > 0 Then
                    Dr = dt.Rows(0)
                    If Dr("SALDADO") = True Then
                        motivo = 4
                    Else
                        ' For example, a head SALDO of 1,000.00 and a row MONTO of 1,200 give 5,
                        ' and the message shows the balance as 1,000.00.
                        If Monto > Dr("SALDO") Then
                            MontoRest = Dr("SALDO")
                            motivo = 5
                        Else
                            If Proveedor <> Dr("Proveedor") Then
                                motivo = 6
                            End If
                        End If
                    End If
                Else
                End If
            ElseIf Abono And Not Docto_Previo Then
                dt = Con.LeerSQL("SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'", cnn)
            End If
            If motivo > 1 Then Exit For
        Next

        ' Closed before the message box so the dialog does not hold the connection.
        cnn.Close()

        Select Case motivo
            Case 1
                auxMensaje = "Movimiento creado con éxito"
            Case 2
                auxMensaje = "Ya existe ese número de referencia."
            Case 3
                auxMensaje = "No se encontro la referencia para agregarle el abono"
            Case 4
                auxMensaje = "El documento ya se encuentra saldado y no se le puede agregar el abono"
            Case 5
                auxMensaje = "El abono a aplicar es mayor que el saldo del documento (Saldo del documento " & MontoRest.ToString("#,##0.00") & ")"
            Case 6
                auxMensaje = "El Proveedor que se especifico en el abono no es el mismo que del cargo"
        End Select

        ' Only codes 2 to 6 can arise here. Each of them shows the failing reference and makes the
        ' result False.
        If motivo > 1 Then
            MsgBox("Referencia: " & Referencia & vbNewLine & auxMensaje, MsgBoxStyle.Information)
            ValidaMovimientoS = False
        End If
    End Function

    ''' <summary>
    ''' Cancels one movement inside the caller's transaction. It zeroes the row, marks it STATUS C
    ''' and keeps the original amount in Observaciones. It then reverses the row's effect on the
    ''' supplier balance, on COMPRAS_CAB and, when the concept needs a prior document, on the head
    ''' row. The ID must exist: with no row, reading the columns throws.
    ''' </summary>
    Public Function CancelaMovimientoCXPAtomico(ByVal ID As Long, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As String
        Dim motivo As Integer = 0
        Dim Cancelar As Boolean
        Dim Con As clsConexiones.clsConexiones
        Dim SQL As String
        Dim cmdMovimiento As SqlCommand
        Dim Concepto As String
        Dim Referencia As String
        Dim Documento As String
        Dim Folio As Long
        Dim Monto_Orginal_Cargo As Double
        Dim Monto_Orginal_Abono As Double
        Dim Proveedor As String

        Dim dt As DataTable
        Dim SaldoInicial As Double
        Dim sqlMonto As String
        Dim Saldo As Double
        Dim drdMovimiento As SqlDataReader

        SQL = "SELECT Proveedor, Concepto, Referencia, Documento, Bonificacion, Folio_Concepto, Cargo, Abono,  Saldo FROM CXP WHERE ID=" & ID

        cmdMovimiento = New SqlCommand(SQL, cnl)
        cmdMovimiento.Transaction = Trans

        ' Reads the movement's own stored data. The concept, reference and amounts used below all
        ' come from this row.
        drdMovimiento = cmdMovimiento.ExecuteReader
        drdMovimiento.Read()

        Concepto = drdMovimiento("Concepto")
        Referencia = drdMovimiento("Referencia")
        Documento = drdMovimiento("Documento")
        Folio = drdMovimiento("Folio_Concepto")
        Monto_Orginal_Cargo = drdMovimiento("CARGO")
        Monto_Orginal_Abono = drdMovimiento("ABONO")
        Saldo = drdMovimiento("SALDO")
        Proveedor = drdMovimiento("Proveedor")

        ' Closed before DatosConceptoAtomico opens its own reader on the same connection.
        drdMovimiento.Close()

        ' Loads the flags for the stored concept so the reversal mirrors how the movement was
        ' created.
        Call DatosConceptoAtomico(Concepto, cnl, Trans)

        If Cancelar = True Then
            Abono = True
            Docto_Previo = False
        End If

        Con = New clsConexiones.clsConexiones
        ' A head charge: its whole original charge is taken back out of the supplier balance and
        ' the purchase header.
        If Cargo And Not Docto_Previo Then
            SQL = "Update CXP set Cargo=0, Abono=0, Saldo=0, Movimiento=0,  Status='C', Sincronizado=0, Observaciones='" & "Monto Original:" & Monto_Orginal_Cargo.ToString("#,##0.00") & "' where ID=" & ID
            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
            SQL = "UPDATE Proveedores SET SALDO=SALDO - " & Monto_Orginal_Cargo & " WHERE CLAVE=" & Chr(39) & SQLTexto(Proveedor) & Chr(39)
            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
            SQL = "UPDATE COMPRAS_CAB SET SALDO=SALDO - " & Monto_Orginal_Cargo & " WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39)
            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
        ElseIf Cargo And Docto_Previo Then
            ' A charge posted against a prior document also changes the head row. SALDADO is
            ' worked out from the head balance after removing the charge. For example, a head
            ' SALDO of 500 and a charge of 500 give 0, so SALDADO=1.
            dt = Con.LeerSQLAtomico("SELECT SALDO FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " AND CABEZA=1 AND Proveedor='" & SQLTexto(Proveedor) & "'", cnl, Trans)
            Saldo = dt(0)(0)
            If Saldo - Monto_Orginal_Cargo = 0 Then
                sqlMonto = ", SALDADO=1 "
            Else
                sqlMonto = ", SALDADO=0 "
            End If

            ' The detail row is zeroed first, then the head row's CARGO and SALDO are reduced by
            ' the same amount.
            SQL = "Update CXP set Cargo=0, Abono=0, Saldo=0, Movimiento=0, Status='C', Sincronizado=0, Observaciones='" & "Monto Original:" & Monto_Orginal_Cargo.ToString("#,##0.00") & "' where ID=" & ID
            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
            SQL = "Update CXP set Cargo=Cargo - " & Monto_Orginal_Cargo & ", SALDO=SALDO - " & Monto_Orginal_Cargo _
                & sqlMonto & " WHERE REFERENCIA='" & SQLTexto(Referencia) & "' AND CABEZA=1 AND Proveedor='" & SQLTexto(Proveedor) & "'"

            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
            SQL = "UPDATE Proveedores SET SALDO=SALDO - " & Monto_Orginal_Cargo & " WHERE CLAVE=" & Chr(39) & SQLTexto(Proveedor) & Chr(39)
            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
            SQL = "UPDATE COMPRAS_CAB SET SALDO=SALDO - " & Monto_Orginal_Cargo & ", CARGOS=CARGOS- " & Monto_Orginal_Cargo _
                    & sqlMonto & " WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39)

            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
        ElseIf Abono And Not Docto_Previo Then
            ' A head payment is reversed by adding its original amount back to the supplier and
            ' purchase header balances.
            SQL = "Update CXP set Cargo=0, Abono=0, Saldo=0, Status='C', Movimiento=0, Sincronizado=0, Observaciones='" & "Monto Original:" & Monto_Orginal_Abono.ToString("#,##0.00") & "' where ID=" & ID
            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
            SQL = "UPDATE Proveedores SET SALDO=SALDO + " & Monto_Orginal_Abono & " WHERE CLAVE=" & Chr(39) & SQLTexto(Proveedor) & Chr(39)
            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
            SQL = "UPDATE COMPRAS_CAB SET SALDO=SALDO + " & Monto_Orginal_Abono & " WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39)
            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
        ElseIf Abono And Docto_Previo Then
            dt = Con.LeerSQLAtomico("SELECT SALDO FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " AND CABEZA=1 AND Proveedor='" & SQLTexto(Proveedor) & "'", cnl, Trans)
            Saldo = dt(0)(0)
            ' Head balances carry payments as negatives. For example, a head SALDO of -200 plus a
            ' reversed payment of 200 gives 0, so SALDADO=1.
            If Saldo + Monto_Orginal_Abono = 0 Then
                sqlMonto = ", SALDADO=1 "
            Else
                sqlMonto = ", SALDADO=0 "
            End If

            SQL = "Update CXP set Cargo=0, Abono=0, Saldo=0, Status='C', Sincronizado=0,  Movimiento=0, Observaciones='" & "Monto Original:" & Monto_Orginal_Abono.ToString("#,##0.00") & "' where ID=" & ID
            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
            SQL = "Update CXP set Abono=Abono - " & Monto_Orginal_Abono & ", SALDO=SALDO + " & Monto_Orginal_Abono _
                & sqlMonto & " WHERE REFERENCIA='" & SQLTexto(Referencia) & "' AND CABEZA=1 AND Proveedor='" & SQLTexto(Proveedor) & "'"
            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
            SQL = "UPDATE Proveedores SET SALDO=SALDO + " & Monto_Orginal_Abono & " WHERE CLAVE=" & Chr(39) & SQLTexto(Proveedor) & Chr(39)
            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
            SQL = "UPDATE COMPRAS_CAB SET SALDO=SALDO + " & Monto_Orginal_Abono & ", ABONOS=ABONOS- " & Monto_Orginal_Abono _
                    & " WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39)
            Con.EjecutaSQLAtomico(SQL, cnl, Trans)
        End If


        ' motivo is set to 1 unconditionally, so every path that reaches here returns the success
        ' text. That text is also left in Mensaje.
        motivo = 1
        Select Case motivo
            Case 1
                auxMensaje = "Movimiento cancelado con éxito."
            Case 2
                auxMensaje = "No se encontro el movimiento."
            Case 3
                auxMensaje = "El documento de cabeza tiene hijos activos."
        End Select

        Return auxMensaje

    End Function

    ''' <summary>
    ''' Crea un movimiento dentro de la CXP
    ''' </summary>
    Public Function CreaMovimientoCXPAtomico(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal ConceptoCXP As String, ByVal Usuario As String, ByVal Proveedor As String, ByVal Fecha As Date,
                                       ByVal FechaVenc As Date, ByVal Generado As Boolean, ByVal Monto As Double, ByVal Referencia As String, Optional ByVal Documento As String = "",
                                       Optional ByVal Observaciones As String = "", Optional ByVal DiasCredito As Integer = 0, Optional Sincronizado As Boolean = False, Optional Descargado As Boolean = False,
                                       Optional Status As String = "A", Optional Iva As Double = 0, Optional ByVal EsBonificacion As Boolean = False, Optional strEmpresa As String = "", Optional strSucursal As String = "",
                                       Optional EsNube As Boolean = False) As String
        ' An empty concept returns the message before Ok is touched, so Ok keeps whatever value it
        ' had before the call.
        If ConceptoCXP = "" Then
            CreaMovimientoCXPAtomico = "No se ha especificado el cocepto para el movimiento."
            MsgBox("No se ha especificado el cocepto para el movimiento.")
            Exit Function
        End If

        Dim motivo As Integer = 0
        ' Ok stays False on every early return below and becomes True only after all writes
        ' succeed.
        auxOK = False
        Dim msg As New clsMensaje.clsMensaje

        If Docto_Previo = False Then
        End If

        Dim Con As New clsConexiones.clsConexiones


        If EsBonificacion = True Then
            ' Loads the flags and Folio inside the transaction, so the folio read here is the one
            ' incremented later in the same transaction.
            DatosConceptoAtomico(ConceptoCXP, cnl, Trans)
        Else
            DatosConceptoAtomico(ConceptoCXP, cnl, Trans)
        End If

        ' A concept row with neither CARGO nor ABONO set, or no concept row at all while the
        ' fields are still False, stops creation with nothing written.
        If Cargo = False And Abono = False Then
            CreaMovimientoCXPAtomico = "No se ha configurado el concepto " & ConceptoCXP & "."
            msg.Mensaje("No se ha configurado el concepto " & ConceptoCXP & ".", "", True, False, True)
            Exit Function
        Else
            Dim Monto_Orginal_Cargo As Double
            Dim Monto_Orginal_Abono As Double
            Dim SaldoInicial As Double
            Dim sqlMonto As String
            Dim dtx As New DataTable
            Dim Saldo As Double
            Dim motivoPlus As String
            Dim MontoRest As Double

            ' Before any write, each branch checks the reference. A new head charge may not
            ' duplicate an active head row of the same reference and supplier (2).
            If Cargo And Not Docto_Previo Then
                Dim SQL As String
                SQL = "SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'" & " and Proveedor=" & Chr(39) & SQLTexto(Proveedor) & Chr(39)
                Dim cmdDoctoPrevio As New SqlCommand(SQL, cnl)
                cmdDoctoPrevio.Transaction = Trans
                Dim drdDoctoPrevio As SqlDataReader
                drdDoctoPrevio = cmdDoctoPrevio.ExecuteReader
                drdDoctoPrevio.Read()

                If drdDoctoPrevio.HasRows = True Then
                    drdDoctoPrevio.Close()
                    motivo = 2
                    ' GoTo skips every insert and update. Only the message is set, and Ok stays
                    ' False.
                    GoTo motivomensaje
                Else
                    drdDoctoPrevio.Close()
                End If
            ElseIf Cargo And Docto_Previo Then
                Dim SQL As String
                ' A charge against a prior document needs an active head row for the reference
                ' from any supplier; otherwise code 7.
                SQL = "SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'"
                Dim cmdDoctoPrevio As New SqlCommand(SQL, cnl)
                cmdDoctoPrevio.Transaction = Trans
                Dim drdDoctoPrevio As SqlDataReader
                drdDoctoPrevio = cmdDoctoPrevio.ExecuteReader
                drdDoctoPrevio.Read()
                ' HasRows reflects the whole result, so the earlier Read does not change this
                ' test.
                If drdDoctoPrevio.HasRows = False Then
                    drdDoctoPrevio.Close()
                    motivo = 7
                    GoTo motivomensaje
                Else
                    drdDoctoPrevio.Close()
                End If
            ElseIf Abono And Docto_Previo Then
                Dim SQL As String
                ' A payment against a prior document needs the reference's active head row for
                ' this supplier; otherwise code 3.
                SQL = "SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'" & " and Proveedor=" & Chr(39) & SQLTexto(Proveedor) & Chr(39)
                Dim cmdDoctoPrevio As New SqlCommand(SQL, cnl)
                cmdDoctoPrevio.Transaction = Trans
                Dim drdDoctoPrevio As SqlDataReader
                drdDoctoPrevio = cmdDoctoPrevio.ExecuteReader
                drdDoctoPrevio.Read()

                If drdDoctoPrevio.HasRows = False Then
                    drdDoctoPrevio.Close()
                    motivo = 3
                    GoTo motivomensaje
                Else
                    ' The new payment takes the head row's SUCURSAL, and that value replaces any
                    ' strSucursal the caller passed.
                    strSucursal = drdDoctoPrevio("SUCURSAL")
                    If Proveedor <> drdDoctoPrevio("Proveedor") Then
                    Else
                        If drdDoctoPrevio("SALDADO") = True Then
                        Else
                            If Monto > drdDoctoPrevio("SALDO") Then
                            End If
                        End If
                    End If
                    drdDoctoPrevio.Close()
                End If
            ElseIf Abono And Not Docto_Previo Then
                Dim SQL As String
                ' A new head payment may not duplicate an active head row with the same reference
                ' and document (2).
                SQL = "SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and DOCUMENTO=" & Chr(39) & SQLTexto(Documento) & Chr(39) & " and CABEZA=1 and status='A'"
                Dim cmdDoctoPrevio As New SqlCommand(SQL, cnl)
                cmdDoctoPrevio.Transaction = Trans
                Dim drdDoctoPrevio As SqlDataReader
                drdDoctoPrevio = cmdDoctoPrevio.ExecuteReader
                drdDoctoPrevio.Read()
                If drdDoctoPrevio.HasRows Then
                    drdDoctoPrevio.Close()
                    motivo = 2
                    GoTo motivomensaje
                Else
                    drdDoctoPrevio.Close()
                End If
            End If



            Dim ID As Long
            Dim SQLx As String
            ' TablaCxP supplies an empty table shaped like CXP. The single new row is built in the
            ' shared dt and dr fields.
            Dim Tablas As New clsCrearTablas.clsCrearTablas

            dt = Tablas.TablaCxP()
            ' Common columns are set here. The branch below sets the amounts and whether the row
            ' is a head (CABEZA) or a detail (DETALLE) row.
            dr = dt.NewRow

            dr("USUARIO") = Usuario
            dr("CONCEPTO") = ConceptoCXP
            dr("FOLIO_CONCEPTO") = Folio
            dr("Proveedor") = Proveedor
            dr("OBSERVACIONES") = Observaciones
            dr("FECHA") = Fecha
            dr("SALDADO") = False
            dr("TANTICIPO") = False
            dr("IVA") = Iva

            ' Head rows carry their own SALDO. Detail rows keep SALDO 0 and instead change the
            ' head row of the same reference.
            If Cargo And Not Docto_Previo Then        'Monto de cargo no requiere docto previo
                dr("MOVIMIENTO") = Monto
                dr("FECHA_VENC") = FechaVenc
                dr("DIAS_CARTERA") = 0
                dr("CABEZA") = True
                dr("DETALLE") = False
                dr("REFERENCIA") = Referencia
                dr("DOCUMENTO") = Documento
                dr("CARGO") = Monto
                dr("ABONO") = 0
                dr("SALDO") = Monto
                ' Supplier balance rises by the charge, for example 1,500 gives SALDO + 1500.
                SQLx = "UPDATE Proveedores SET SALDO = SALDO + " & Monto & " WHERE CLAVE=" & Chr(39) & SQLTexto(Proveedor) & Chr(39)
                Con.EjecutaSQLAtomico(SQLx, cnl, Trans)
                ' sqlMonto is unassigned on this path, and & treats Nothing as an empty string, so
                ' no SALDADO clause is added.
                SQLx = "Update COMPRAS_CAB set SALDO=SALDO + " & Monto & ", Cargos = Cargos + " & Monto & (sqlMonto) & " where REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " AND PROVEEDOR=" & Chr(39) & SQLTexto(Proveedor) & Chr(39)
                Con.EjecutaSQLAtomico(SQLx, cnl, Trans)

            ElseIf Cargo And Docto_Previo Then        'Monto de cargo con docto previo para repartir saldo
                ' A detail charge records the amount in CARGO and MOVIMIENTO, and its effect lands
                ' on the head row found next.
                dr("MOVIMIENTO") = Monto
                dr("FECHA_VENC") = FechaVenc
                dr("DIAS_CARTERA") = 0
                dr("CABEZA") = False
                dr("DETALLE") = True
                dr("REFERENCIA") = Referencia
                dr("DOCUMENTO") = Documento
                dr("CARGO") = Monto
                dr("ABONO") = 0
                dr("SALDO") = 0
                SQLx = "SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'"
                dtx = Con.LeerSQLAtomico(SQLx, cnl, Trans)
                If dtx.Rows.Count > 0 Then
                    ID = dtx(0)("ID")
                    Dim monto1 As Double
                    ' The head balance after the charge is rounded to one decimal before the zero
                    ' test. For example, a SALDO of -120.03 plus 120 gives -0.03, which rounds to
                    ' 0, so the head becomes SALDADO=1.
                    monto1 = Math.Round(dtx(0)("SALDO") + Monto, 1)
                    If monto1 = 0 Then
                        sqlMonto = ", SALDADO=1"
                    Else
                        sqlMonto = ", SALDADO=0"
                    End If

                    SQLx = "UPDATE Proveedores SET SALDO = SALDO + " & Monto & " WHERE CLAVE=" & Chr(39) & SQLTexto(Proveedor) & Chr(39)
                    Con.EjecutaSQLAtomico(SQLx, cnl, Trans)
                    ' The supplier, the head row and COMPRAS_CAB all grow by the same Monto. When
                    ' no head row is found, none of them change, but the detail row is still
                    ' inserted.
                    SQLx = "Update CXP set Saldo = Saldo + " & Monto & ", Cargo = Cargo + " & Monto & (sqlMonto) & " Where ID=" & ID
                    Con.EjecutaSQLAtomico(SQLx, cnl, Trans)
                    SQLx = "Update COMPRAS_CAB set SALDO=SALDO + " & Monto & ", Cargos = Cargos + " & Monto & (sqlMonto) & " where REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39)
                    Con.EjecutaSQLAtomico(SQLx, cnl, Trans)
                End If

            ElseIf Abono And Docto_Previo Then        'Monto de abono con docto previo para restar saldo
                Dim monto1 As Double
                ' Payments are stored with a negative MOVIMIENTO and a positive ABONO.
                dr("MOVIMIENTO") = -(Monto)
                dr("CABEZA") = False
                dr("DETALLE") = True
                dr("CARGO") = 0
                dr("ABONO") = Monto
                dr("SALDO") = 0
                dr("FECHA_VENC") = FechaVenc
                dr("REFERENCIA") = Referencia
                dr("DOCUMENTO") = Documento

                ' Only a movement created with status A changes balances. Any other status inserts
                ' the detail row and leaves the head row, supplier and COMPRAS_CAB untouched.
                If Status = "A" Then
                    SQLx = "SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'" & " AND PROVEEDOR=" & Chr(39) & SQLTexto(Proveedor) & Chr(39)
                    dtx = Con.LeerSQLAtomico(SQLx, cnl, Trans)
                    If dtx.Rows.Count > 0 Then
                        ID = dtx(0)("ID")
                        ' For example, a head SALDO of 1,000 and a payment of 400 give 600, so
                        ' SALDADO=0. The head then has SALDO 600 and ABONO raised by 400.
                        monto1 = Math.Round(dtx(0)("SALDO") - Monto, 1)
                        If monto1 = 0 Then
                            sqlMonto = ", SALDADO=1"
                        Else
                            sqlMonto = ", SALDADO=0"
                        End If

                        SQLx = "UPDATE Proveedores SET SALDO = SALDO - " & Monto & " WHERE CLAVE=" & Chr(39) & SQLTexto(Proveedor) & Chr(39)
                        Con.EjecutaSQLAtomico(SQLx, cnl, Trans)
                        SQLx = "Update CXP set Saldo = Saldo - " & Monto & ", Abono = Abono + " & Monto & (sqlMonto) & " Where ID=" & ID
                        Con.EjecutaSQLAtomico(SQLx, cnl, Trans)
                        SQLx = "Update COMPRAS_CAB set SALDO=SALDO - " & Monto & ", ABONOS=ABONOS + " & Monto & (sqlMonto) & " where REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39)
                        Con.EjecutaSQLAtomico(SQLx, cnl, Trans)
                    End If
                End If
            ElseIf Abono And Not Docto_Previo Then     'Monto de abono sin docto previo para restar al saldo
                ' A payment without a prior document becomes its own head row with a negative
                ' balance. Only the supplier balance is adjusted, not COMPRAS_CAB.
                dr("MOVIMIENTO") = -(Monto)
                dr("CABEZA") = True
                dr("DETALLE") = False
                dr("REFERENCIA") = Referencia
                dr("DOCUMENTO") = Documento
                dr("CARGO") = 0
                dr("ABONO") = Monto
                dr("SALDO") = -(Monto)
                dr("FECHA_VENC") = FechaVenc
                SQLx = "UPDATE Proveedores SET SALDO = SALDO - " & Monto & " WHERE CLAVE=" & Chr(39) & SQLTexto(Proveedor) & Chr(39)
                Con.EjecutaSQLAtomico(SQLx, cnl, Trans)
            End If
            ' TCARGO and TABONO keep the concept's flags on the row itself.
            dr("GENERADO") = Generado
            dr("TCARGO") = Cargo
            dr("TABONO") = Abono
            dr("STATUS") = Status
            dr("SINCRONIZADO") = Sincronizado
            dr("DESCARGADO") = Descargado

            ' An empty strEmpresa falls back to EMPRESA, and an empty strSucursal to SUCURSAL.
            If strEmpresa = "" Then
                dr("EMPRESA") = EMPRESA
            Else
                dr("EMPRESA") = strEmpresa
            End If

            If strSucursal = "" Then
                dr("SUCURSAL") = SUCURSAL
            Else
                dr("SUCURSAL") = strSucursal
            End If


            ' Adding the row to dt must come before GrabarAtomica, which receives the whole table.
            dt.Rows.Add(dr)

            Dim ConGrabar As New clsConexiones.clsConexiones
            ' Writes the new row into CXP on the same connection and transaction as every update
            ' above.
            Call ConGrabar.GrabarAtomica("CXP", dt, cnl, Trans)

            'Actualizar el folio del concepto
            SQLx = "UPDATE CONCEPTOS_CXP SET FOLIO=FOLIO+1 WHERE CONCEPTO=" & Chr(39) & SQLTexto(ConceptoCXP) & Chr(39)
            ' The folio is incremented only after the insert, so the next movement of this concept
            ' reads the next number.
            Con.EjecutaSQLAtomico(SQLx, cnl, Trans)

            Dim dtShow As DataTable
            dtShow = New DataTable
            ' Recomputes the supplier balance as the sum of SALDO over its active head rows and
            ' overwrites the incremental changes made above. InvariantCulture keeps a dot as the
            ' decimal separator in the SQL text.
            dtShow = Con.LeerSQLAtomico("SELECT  SUM(SALDO) AS SALDOTE  FROM dbo.CXP  WHERE CABEZA=1 AND STATUS='A' AND PROVEEDOR=" & Chr(39) & SQLTexto(Proveedor) & Chr(39), cnl, Trans)
            Con.EjecutaSQLAtomico("Update Proveedores set saldo= " & Convert.ToString(dtShow(0)("SALDOTE"), System.Globalization.CultureInfo.InvariantCulture) & " WHERE CLAVE=" & Chr(39) & SQLTexto(Proveedor) & Chr(39), cnl, Trans)

            ' Reached only when every write above has run.
            motivo = 1
            auxOK = True

' Both the success path and every GoTo from the checks land here to set the message.
motivomensaje:
            Select Case motivo
                Case 1
                    auxMensaje = "Movimiento creado con éxito"
                Case 2
                    auxMensaje = "Ya existe ese número de referencia."
                Case 3
                    auxMensaje = "No se encontro la referencia para agregarle el abono"
                Case 4
                    auxMensaje = "El documento ya se encuentra saldado y no se le puede agregar el abono"
                Case 5
                    auxMensaje = "El abono a aplicar es mayor que el saldo del documento (Saldo del documento " & MontoRest.ToString("#,##0.00") & ")"
                Case 6
                    auxMensaje = "El Proveedor que se especifico en el abono no es el mismo que del cargo"
                Case 7
                    auxMensaje = "No se encontro la referencia para agregarle el cargo"
            End Select
            Return auxMensaje
        End If
    End Function

    ''' <summary>
    ''' Adds Monto to the supplier's SALDO, so a negative Monto subtracts. The command carries no
    ''' transaction. It returns the number of rows affected, or the Integer default 0 after showing
    ''' the error text.
    ''' </summary>
    Private Function AfectaSaldoProveedor(ByVal Proveedor As String, ByVal Monto As Double, ByVal cnl As SqlConnection) As Integer
        Dim SQL As String
        Dim cmdActualizaProveedor As SqlCommand
        SQL = "Update Proveedores set Saldo=Saldo + " & Monto.ToString() & " where Clave=" & "'" & SQLTexto(Proveedor) & "'"
        cmdActualizaProveedor = New SqlCommand(SQL, cnl)
        Try
            AfectaSaldoProveedor = cmdActualizaProveedor.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Modifica un movimiento ya generado dentro de la CXP
    ''' </summary>
    Public Function ModificaMovimientoCXPAtomico(ByVal cnl As SqlConnection, ByVal trans As SqlTransaction, ByVal ID As Long, ByVal ConceptoCXP As String, ByVal Fecha As Date, ByVal Fecha_Venc As Date, ByVal Monto As Double, ByVal Referencia As String, ByVal Documento As String,
                                              Optional ByVal Observaciones As String = "", Optional ByVal IVA As Double = 0) As String
        ' Adjusts an existing movement to a new amount inside the caller's transaction. The
        ' difference between the stored and new amount is applied to the row, the supplier,
        ' COMPRAS_CAB and, for detail rows, the head row.
        Dim motivo As Integer = 0
        Dim Con As New clsConexiones.clsConexiones
        Dim Cancelar As Boolean
        Dim cmdMovimiento As SqlCommand
        Dim Concepto As String
        Dim Folio As Long
        Dim Monto_Orginal_Cargo As Double
        Dim Monto_Orginal_Abono As Double
        Dim dt As DataTable
        Dim SQL As String
        Dim dr As DataRow
        Dim saldo_Inicial As Double
        Dim Saldo As Double
        Dim Monto_Restar As Double
        Dim Proveedor As String
        Dim sqlMonto As String
        Dim msjPlus As String
        Dim drdMovimiento As SqlDataReader
        ' The stored row is read first. Its concept, reference and document replace the values the
        ' caller passed, so the edit cannot move a row to another concept, reference or document.
        SQL = "SELECT Proveedor, Concepto, Referencia, Documento, Bonificacion, Folio_Concepto, Cargo, Abono, Saldo FROM CXP WHERE ID=" & CStr(ID)
        cmdMovimiento = New SqlCommand(SQL, cnl)
        cmdMovimiento.Transaction = trans
        drdMovimiento = cmdMovimiento.ExecuteReader
        drdMovimiento.Read()

        ConceptoCXP = drdMovimiento("Concepto")
        Referencia = drdMovimiento("Referencia")
        Documento = drdMovimiento("Documento")
        Folio = drdMovimiento("Folio_Concepto")
        Monto_Orginal_Cargo = drdMovimiento("CARGO")
        Monto_Orginal_Abono = drdMovimiento("ABONO")
        Saldo = drdMovimiento("SALDO")
        Proveedor = drdMovimiento("Proveedor")
        drdMovimiento.Close()
        ' Flags come from the stored concept, so the branch matches how the row was created.
        Call DatosConceptoAtomico(ConceptoCXP, cnl, trans)


        If Cargo And Not Docto_Previo Then
            ' Monto_Restar is the reduction. For example, a stored charge of 1,000 edited to 800
            ' gives 200: the row SALDO drops from 1,000 to 800, and the supplier balance and
            ' COMPRAS_CAB SALDO and CARGOS each drop by 200.
            Monto_Restar = Monto_Orginal_Cargo - Monto
            If Saldo - Monto_Restar = 0 Then
                sqlMonto = ", SALDADO=1 "
            Else
                sqlMonto = ", SALDADO=0 "
            End If

            ' yyyyMMdd is read the same way by SQL Server whatever the session's date-language
            ' setting.
            Dim strMonto As String = Format(Fecha, "yyyyMMdd")
            Dim strMonto1 As String = Format(Fecha_Venc, "yyyyMMdd")
            SQL = "Update CXP set Cargo = " & Monto & ", Movimiento=" & Monto & ", Saldo= Saldo - " _
                & Monto_Restar & ", Documento='" & SQLTexto(Documento) & "', Iva= " & IVA & ", Fecha='" & strMonto & "' , Fecha_venc='" & strMonto1 & "', Observaciones='" & SQLTexto(Observaciones) & "', Sincronizado=0 Where ID=" & ID
            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            SQL = "Update Proveedores set  SALDO=SALDO - " & Monto_Restar & " WHERE CLAVE='" & SQLTexto(Proveedor) & "'"
            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            SQL = "Update COMPRAS_CAB set SALDO=SALDO - " & Monto_Restar & ", CARGOS=CARGOS - " & Monto_Restar & (sqlMonto) & " where REFERENCIA='" & SQLTexto(Referencia) & "'"
            Con.EjecutaSQLAtomico(SQL, cnl, trans)

            ModificaMovimientoCXPAtomico = 1
            GoTo motivomensaje
        ElseIf Cargo And Docto_Previo Then
            ' For a detail charge the detail row's own SALDO is not touched. Its reduction goes to
            ' the head row and to COMPRAS_CAB.
            dt = Con.LeerSQLAtomico("SELECT SALDO  FROM CXP WHERE REFERENCIA='" & SQLTexto(Referencia) & "' AND CABEZA=1 AND Proveedor='" & SQLTexto(Proveedor) & "'", cnl, trans)
            Saldo = dt(0)(0)
            Monto_Restar = Monto_Orginal_Cargo - Monto
            If Saldo - Monto_Restar = 0 Then
                sqlMonto = ", SALDADO=1 "
            Else
                sqlMonto = ", SALDADO=0 "
            End If

            Dim strMonto As String = Format(Fecha, "yyyyMMdd")
            Dim strMonto1 As String = Format(Fecha_Venc, "yyyyMMdd")
            SQL = "Update CXP set Cargo = " & Monto & ", Movimiento=" & Monto & ", Documento='" & SQLTexto(Documento) & "', Iva= " & IVA & ", Fecha='" & strMonto & "' , Fecha_venc='" & strMonto1 & "', Observaciones='" & SQLTexto(Observaciones) & "', Sincronizado=0 Where ID=" & ID
            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            SQL = "Update Proveedores set  SALDO=SALDO - " & Monto_Restar & " WHERE CLAVE='" & SQLTexto(Proveedor) & "'"
            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            ' The head row of the same reference and supplier loses the same Monto_Restar from
            ' both SALDO and CARGO.
            SQL = "Update CXP set SALDO=SALDO - " & Monto_Restar & ", CARGO=CARGO - " & Monto_Restar & " where REFERENCIA='" & SQLTexto(Referencia) & "'  and cabeza=1 and Proveedor='" & SQLTexto(Proveedor) & "'"
            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            SQL = "Update COMPRAS_CAB set SALDO=SALDO - " & Monto_Restar & ", CARGOS=CARGOS - " & Monto_Restar & (sqlMonto) & " where REFERENCIA='" & SQLTexto(Referencia) & "'"
            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            ModificaMovimientoCXPAtomico = 1
            GoTo motivomensaje
        ElseIf Abono And Not Docto_Previo Then
            ' Payments lower balances, so a smaller payment raises them back. For example, 300
            ' edited to 250 gives 50: the row SALDO goes from -300 to -250 and the supplier
            ' balance rises by 50.
            Monto_Restar = Monto_Orginal_Abono - Monto
            If Saldo + Monto_Restar = 0 Then
                sqlMonto = ", SALDADO=1 "
            Else
                sqlMonto = ", SALDADO=0 "
            End If

            Dim strMonto As String = Format(Fecha, "yyyyMMdd")
            Dim strMonto1 As String = Format(Fecha_Venc, "yyyyMMdd")
            ' MOVIMIENTO is kept negative for payments, matching how CreaMovimientoCXPAtomico
            ' stores them.
            SQL = "Update CXP set Abono = " & Monto & ", Movimiento=" & -(Monto) & ", Saldo= Saldo + " & Monto_Restar & ",Documento='" & SQLTexto(Documento) & "', Iva= " & IVA & ", Fecha='" & strMonto & "' , Fecha_venc='" & strMonto1 & "', Observaciones='" & SQLTexto(Observaciones) & "', Sincronizado=0 Where ID=" & ID
            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            SQL = "Update Proveedores set SALDO=SALDO + " & Monto_Restar & " WHERE CLAVE='" & SQLTexto(Proveedor) & "'"
            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            SQL = "Update COMPRAS_CAB set SALDO=SALDO + " & Monto_Restar & ", ABONOS=ABONOS - " & Monto_Restar & (sqlMonto) & " where REFERENCIA='" & SQLTexto(Referencia) & "'"
            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            ModificaMovimientoCXPAtomico = 1
            GoTo motivomensaje
        ElseIf Abono And Docto_Previo Then
            ' For a payment against a prior document, the head row takes the difference in SALDO
            ' and ABONO, and SALDADO is set from its new balance.
            dt = Con.LeerSQLAtomico("SELECT SALDO FROM CXP WHERE REFERENCIA='" & SQLTexto(Referencia) & "' AND CABEZA=1 AND Proveedor='" & SQLTexto(Proveedor) & "'", cnl, trans)
            Saldo = dt(0)(0)
            Monto_Restar = Monto_Orginal_Abono - Monto
            If Saldo + Monto_Restar = 0 Then
                sqlMonto = ", SALDADO=1 "
            Else
                sqlMonto = ", SALDADO=0 "
            End If

            Dim strMonto As String = Format(Fecha, "yyyyMMdd")
            Dim strMonto1 As String = Format(Fecha_Venc, "yyyyMMdd")

            SQL = "Update CXP set Abono = " & Monto & ", Movimiento=" & -(Monto) & ",Documento='" & SQLTexto(Documento) & "', Iva= " & IVA & ", Fecha='" & strMonto & "' , Fecha_venc='" & strMonto1 & "', Observaciones='" & SQLTexto(Observaciones) & "', Sincronizado=0 Where ID=" & ID
            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            SQL = "Update Proveedores set SALDO=SALDO + " & Monto_Restar & " WHERE CLAVE='" & SQLTexto(Proveedor) & "'"
            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            SQL = "Update CXP set  SALDO=SALDO + " & Monto_Restar & ", ABONO=ABONO - " & Monto_Restar & (sqlMonto) & " where REFERENCIA='" & SQLTexto(Referencia) & "' and cabeza=1 and Proveedor='" & SQLTexto(Proveedor) & "'"

            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            SQL = "Update COMPRAS_CAB set SALDO=SALDO + " & Monto_Restar & ", ABONOS=ABONOS - " & Monto_Restar & (sqlMonto) & " where REFERENCIA='" & SQLTexto(Referencia) & "'"
            Con.EjecutaSQLAtomico(SQL, cnl, trans)
            ModificaMovimientoCXPAtomico = 1
            GoTo motivomensaje
        End If

motivomensaje:
        ' Each branch sets the function value to 1 and jumps here. If no branch runs, nothing
        ' matches and Mensaje keeps the text of the previous call.
        Select Case ModificaMovimientoCXPAtomico
            Case 1
                auxMensaje = "Movimiento editado con éxito."
            Case 2
                auxMensaje = "Ya existe ese número de referencia."
            Case 3
                auxMensaje = "No se encontro la referencia para agregarle el abono."
            Case 4
                auxMensaje = "El documento ya se encuentra saldado y no se le puede agregar el abono."
            Case 5
            Case 6
                auxMensaje = "El Proveedor que se especifico en el abono no es el mismo que del cargo."
        End Select
        ' Returns the message text, not the code.
        Return auxMensaje
    End Function

    ''' <summary>
    ''' Opens the new-movement form modally, optionally preset to one supplier.
    ''' </summary>
    Public Sub CreaMovimientoCXP(Optional ByVal Proveedor As String = "")
        Dim frmMovs As New frmMovimientosCxP

        frmMovs.Proveedor = Proveedor
        frmMovs.ShowDialog()
        frmMovs = Nothing
    End Sub

    ''' <summary>
    ''' Sets STATUS, Observaciones and Sincronizado on one row. When the new status is A, it also
    ''' applies that row's payment to the reference's active head row and to the supplier balance.
    ''' It returns 0 if no connection is obtained and 1 once the updates are done.
    ''' </summary>
    Public Function ActualizaStatus(ByVal ID As Long, ByVal Status As String, ByVal Observaciones As String, Optional ByVal Sincronizado As Integer = 0) As Integer
        Dim SQL As String
        Dim dr As DataRow
        Dim MontoAbono As Double
        ActualizaStatus = 0
        Dim Saldado As String
        Dim dtx As DataTable
        Dim ProveedorAct, Referencia As String
        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        If Con.Conexion(cnn) = False Then
            Exit Function
        End If
        ' The row must exist, because the first row is read without a count check.
        dtx = Con.LeerSQL("SELECT Proveedor, ABONO, REFERENCIA FROM CXP WHERE ID=" & CStr(ID), cnn)
        dr = dtx.Rows(0)
        MontoAbono = dr("ABONO")
        ProveedorAct = dr("Proveedor")
        Referencia = dr("REFERENCIA")


        SQL = "Update CXP set Status='" & SQLTexto(Status) & "', observaciones='" & SQLTexto(Observaciones) & "', sincronizado=" & Sincronizado & " where ID=" & ID

        Con.EjecutaSQL(SQL, cnn)

        ' Only reactivation re-applies the payment. Other statuses change just the row itself.
        If Status = "A" Then
            'Actualiza saldo del documento de cabeza.
            dtx = Con.LeerSQL("SELECT * FROM CXP WHERE REFERENCIA=" & Chr(39) & SQLTexto(Referencia) & Chr(39) & " and cabeza=1 and status='A'" & " AND PROVEEDOR=" & Chr(39) & SQLTexto(ProveedorAct) & Chr(39), cnn)
            If dtx.Rows.Count > 0 Then
                dr = dtx.Rows(0)
                ID = dr("ID")
                ' These edits to the in-memory copy only compute the new balance for the tolerance
                ' test. The database is changed by the SQL below.
                dr("SALDO") = dr("SALDO") - MontoAbono
                dr("ABONO") = dr("ABONO") + MontoAbono
                If dr("SALDO") = 0 Then
                    dr("SALDADO") = True
                Else
                    dr("SALDADO") = False
                End If
                ' A balance within 0.001 of zero counts as settled. For example, a head SALDO of
                ' 250.0004 with a payment of 250 leaves 0.0004, so Saldado=1 is added. Otherwise
                ' Saldado is Nothing and contributes no text.
                If dr("SALDO") > -0.001 And dr("SALDO") < 0.001 Then
                    Saldado = " , Saldado=1"
                End If
                SQL = "Update CXP set Saldo = Saldo - " & MontoAbono & ", Abono = Abono + " & MontoAbono & (Saldado) & " Where ID=" & ID
                Con.EjecutaSQL(SQL, cnn)
                ' The supplier balance drops by the payment amount through the same connection.
                AfectaSaldoProveedor(ProveedorAct, -MontoAbono, cnn)
            End If
        End If

        ' The connection opened here is closed before the method reports 1.
        cnn.Close()
        ActualizaStatus = 1
    End Function

    ''' <summary>
    ''' Each new instance calls DatosINI before any other member can run.
    ''' </summary>
    Public Sub New()
        Call DatosINI()
    End Sub
End Class
