' Creates, validates, cancels, edits and reactivates accounts-receivable movements in the CXC
' table. It keeps three things in step with each movement: the head row (CABEZA=1) of its
' reference, the client's SALDO in CLIENTES, and the FACTURAS_CAB or REMISIONES_CAB header chosen
' by TD. The validation, creation, cancellation and edit methods first call DatosConcepto or
' DatosConceptoAtomico, which load the concept's Cargo, Abono, Docto_Previo and Folio into
' instance fields. A four-way branch on Cargo and Docto_Previo then decides whether the movement
' is a head or a child that adjusts an existing head. Methods ending in Atomico enlist every
' command in the caller's SqlTransaction, while their twins run the same statements without one.
' Outcomes return as values and through the Mensaje and Ok properties, and the remaining public
' methods open the related forms.
Imports System.Data
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsCrearTablas.clsCrearTablas
Imports clsMensaje.clsMensaje

Imports ReportesImpresiones.clsImpresiones
Imports AyudaClientes.clsAyudaClientes
Imports clsSyncRenreRo


Public Class clsCxC
    ''' <summary>
    ''' ID of the last CXC row found by a ValidaMovimientoCxC overload. It is set as soon as the row
    ''' is found, before any check runs, and it survives between calls. It is only returned to the
    ''' caller when every check passed.
    ''' </summary>
    Private globalIDCancelacion As Long
    ''' <summary>
    ''' Concept flags filled by DatosConcepto or DatosConceptoAtomico and read by every branch
    ''' afterwards. They are never reset between calls, so a concept lookup that finds no row leaves
    ''' the values from the previous lookup on this instance in place.
    ''' </summary>
    Private Cargo, Abono, Docto_Previo As Boolean
    ''' <summary>
    ''' Scratch table and row shared by validation, creation and status methods; each method
    ''' reassigns them before reading them.
    ''' </summary>
    Private dt As DataTable
    Private dr As DataRow
    ''' <summary>
    ''' Text of the last outcome. Mensaje returns it, and the create, cancel and edit methods also
    ''' return it as their result string.
    ''' </summary>
    Dim auxMensaje As String
    ''' <summary>
    ''' Set False at the start of a creation and True only after the row is saved and the concept
    ''' folio advanced.
    ''' </summary>
    Dim auxOK As Boolean
    ''' <summary>
    ''' Concept folio read by the concept lookup. CreaMovimientoCxC stamps it into FOLIO_CONCEPTO
    ''' before CONCEPTOS_CXC.FOLIO is incremented. The cancel and edit methods declare a local Folio
    ''' that hides this field.
    ''' </summary>
    Dim Folio As Long

    ''' <summary>
    ''' Only the two CreaMovimientoCxC methods change this flag; callers read it after a creation to
    ''' tell success from a validation stop.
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
    ''' Can also be set from outside. The next method that reaches one of its message cases
    ''' overwrites it.
    ''' </summary>
    Public Property Mensaje() As String
        Get
            Return auxMensaje
        End Get
        Set(ByVal AUX As String)
            auxMensaje = AUX
        End Set
    End Property

    ''' <summary>
    ''' Shows the receivable list without blocking the caller. Each call puts a new form into the
    ''' fListadoCxC reference, replacing the previous one.
    ''' </summary>
    Public Sub ListadoCxC()
        fListadoCxC = New frmListadoCxC
        fListadoCxC.Show()
    End Sub

    ''' <summary>
    ''' Reads the concept row and copies CARGO, ABONO, REQUIERE_PREVIO and FOLIO into the instance
    ''' fields. Only the first matching row is used. The reader is closed on both paths because the
    ''' caller goes on issuing commands on the same connection, which can hold only one open reader
    ''' unless MARS is enabled.
    ''' </summary>
    Private Sub DatosConcepto(Concepto As String, cnl As SqlConnection)
        Dim cms As SqlCommand
        Dim Lector As SqlDataReader
        Dim cSQL As String
        Dim Tabla As DataTable
        cSQL = "SELECT * FROM CONCEPTOS_CXC WHERE CONCEPTO=@Concepto"

        cms = New SqlCommand(cSQL, cnl)
        ' A Nothing concept becomes an empty string, so the query still runs and simply finds no
        ' row.
        cms.Parameters.AddWithValue("@Concepto", If(Concepto, ""))
        Lector = cms.ExecuteReader
        ' Read runs first; HasRows then reports whether the query returned any row at all,
        ' independent of what Read returned.
        Lector.Read()
        If Lector.HasRows Then
            Cargo = Lector("CARGO")
            Abono = Lector("ABONO")
            Docto_Previo = Lector("REQUIERE_PREVIO")
            Folio = Lector("FOLIO")
            Lector.Close()
        Else
            Lector.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as DatosConcepto, but the command carries the caller's transaction. ADO.NET
    ''' rejects a command on a connection with a pending local transaction unless the command is
    ''' given that transaction, so the Atomico methods must use this variant.
    ''' </summary>
    Private Sub DatosConceptoAtomico(Concepto As String, cnl As SqlConnection, trans As SqlTransaction)
        Dim cms As SqlCommand
        Dim Lector As SqlDataReader
        Dim cSQL As String
        Dim Tabla As DataTable
        cSQL = "SELECT * FROM CONCEPTOS_CXC WHERE CONCEPTO=@Concepto"

        cms = New SqlCommand(cSQL, cnl)
        cms.Transaction = trans
        cms.Parameters.AddWithValue("@Concepto", If(Concepto, ""))
        Lector = cms.ExecuteReader
        Lector.Read()
        If Lector.HasRows Then
            Cargo = Lector("CARGO")
            Abono = Lector("ABONO")
            Docto_Previo = Lector("REQUIERE_PREVIO")
            Folio = Lector("FOLIO")
            Lector.Close()
        Else
            Lector.Close()
        End If
    End Sub
    ''' <summary>
    ''' Dispatches menu tags to modal forms: CXCBATCH opens frmCargaBatch and EXD opens
    ''' frmAplicacionExcedentes. Any other tag does nothing.
    ''' </summary>
    Public Sub Procesos(TAG As String, Optional Cliente As String = "")
        Select Case TAG
            Case "CXCBATCH"
                Dim Ft As frmCargaBatch = New frmCargaBatch
                Ft.ShowDialog()
                Ft = Nothing
            Case "EXD"
                Dim FEx As frmAplicacionExcedentes = New frmAplicacionExcedentes
                FEx.ShowDialog()
                FEx = Nothing
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Picks the movement screen. The QUANOLIA key in Conf.ini selects frmMovimientosQuanolia. Calls from
    ''' the point of sale always get that screen, whatever the file says.
    ''' </summary>
    Public Sub CrearMovimiento(Optional ByVal DesdePOS As Boolean = False)
        Dim MovQuanolia As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "QUANOLIA", False)

        If DesdePOS = True Then
            MovQuanolia = True
        End If
        If MovQuanolia = False Then
            Dim fMCxC As New frmMovimientosCxC
            fMCxC.Show()
        Else
            Dim fMCxC As New frmMovimientosQuanolia
            fMCxC.Show()

        End If
    End Sub

    ''' <summary>
    ''' Shows the movement detail for one reference, modal and kept above other windows. Referencia
    ''' is set before ShowDialog because ShowDialog blocks until the form closes.
    ''' </summary>
    Public Sub DetalleMovimientos(Referencia As String)
        Dim fDet As frmDetalleMovs = New frmDetalleMovs
        fDet.TopMost = True
        fDet.Referencia = Referencia
        fDet.ShowDialog()
        fDet = Nothing
    End Sub

    ''' <summary>
    ''' Lets the user pick a reference for a client; the client goes both into the form's Cliente
    ''' and into its txtCliente box. When the form closes without Ok, the function returns Nothing,
    ''' the default value of an unassigned String result.
    ''' </summary>
    Public Function ReferenciasCxC(Cliente As String) As String
        Dim fRef As frmReferenciasCxC = New frmReferenciasCxC
        fRef.Cliente = Cliente
        fRef.txtCliente.Texto = Cliente
        fRef.ShowDialog()
        If (fRef.Ok) Then
            ReferenciasCxC = fRef.Referencia
        End If
        fRef = Nothing
    End Function

    ''' <summary>
    ''' Opens frmModificarCxC modally for the CXC row with this ID, with NC set to True before the
    ''' form is shown.
    ''' </summary>
    Public Sub ModificarCxC(ID As Long)
        Dim fRef As frmModificarCxC = New frmModificarCxC
        fRef.ID = ID
        fRef.NC = True
        fRef.ShowDialog()
        fRef = Nothing
    End Sub

    ''' <summary>
    ''' Looks up an existing movement and checks the state of the movement and its head, returning
    ''' its CXC ID, or 0 with a message box when a check fails. This overload opens and closes its
    ''' own connection. The row is found by client plus Documento, and by Referencia too when both
    ''' are given; the concept then selects which checks apply. A row that passes every check leaves
    ''' Estado at 0.
    ''' </summary>
    Public Function ValidaMovimientoCxC(Cliente As String, Optional Referencia As String = "", Optional Documento As String = "") As Long
        Dim cnx As New clsConexiones.clsConexiones
        Dim cnl As New SqlConnection
        Dim cSQL As String
        Dim dtVal As DataTable
        Dim drVal As DataRow
        Dim Concepto As String
        Dim IDCurrent As Long
        Dim Saldo As Double
        Dim Estado As Integer
        ValidaMovimientoCxC = 0

        ' If the connection cannot be opened, the function returns 0 and shows no message.
        If cnx.Conexion(cnl) = False Then
            Exit Function
        End If
        dtVal = New DataTable
        ' With Referencia but no Documento, or with neither, no query runs, dtVal stays empty, and
        ' the result is Estado 9.
        If Len(Referencia) > 0 And Len(Documento) > 0 Then
            dtVal = LeerSQLParametros("SELECT ID, CONCEPTO FROM CXC WHERE Cliente=@Cliente and Referencia=@Referencia and Documento=@Documento", cnl, Nothing, ParametroTexto("@Cliente", Cliente), ParametroTexto("@Referencia", Referencia), ParametroTexto("@Documento", Documento))
        ElseIf Len(Referencia) = 0 And Len(Documento) > 0 Then
            ' Searching by Documento alone also pulls REFERENCIA, so the head lookups below and
            ' the final message can use it.
            dtVal = LeerSQLParametros("SELECT ID, CONCEPTO, REFERENCIA FROM CXC WHERE Cliente=@Cliente and Documento=@Documento", cnl, Nothing, ParametroTexto("@Cliente", Cliente), ParametroTexto("@Documento", Documento))
        End If
        If dtVal.Rows.Count = 0 Then
            Estado = 9

        Else
            ' When several rows match, only the first one is used.
            drVal = dtVal.Rows(0)
            IDCurrent = drVal.Item("ID")
            ' Recorded before any check, so the field holds this ID even when validation later
            ' fails; only the return value tells the caller which outcome occurred.
            globalIDCancelacion = IDCurrent
            Concepto = drVal.Item("CONCEPTO")
            If Len(Referencia) = 0 Then
                ' Filled from the row only when the caller passed no Referencia, so the head
                ' lookups use the stored reference.
                Referencia = drVal.Item("REFERENCIA")
            End If
            dtVal = Nothing
            ' Sets Cargo, Abono and Docto_Previo for the branches below. If the concept is
            ' missing, the fields keep the previous call's values.
            DatosConcepto(Concepto, cnl)
            If (Docto_Previo = False) Then

            End If
            ' A charge without a prior document is itself the head. It fails when already
            ' cancelled (7) or when payments have been applied to it, seen as ABONO above zero
            ' (8).
            If Cargo = True And Docto_Previo = False Then
                dt = cnx.LeerSQL("SELECT STATUS, CARGO, ABONO, SALDO FROM CXC WHERE ID=" & IDCurrent, cnl)
                dr = dt.Rows(0)
                If dr.Item("STATUS") = "C" Then
                    Estado = 7
                Else
                    If dr.Item("ABONO") > 0 Then
                        Estado = 8
                    Else

                    End If
                End If
            Else
                If Cargo = True And Docto_Previo = True Then
                    ' Child charges and child payments need an active head with the same
                    ' reference, found by reference alone: none gives 3, a settled head gives 4,
                    ' and a head owned by another client gives 6.
                    dt = LeerSQLParametros("SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'", cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                    If dt.Rows.Count = 0 Then
                        Estado = 3
                    Else
                        If dt.Rows.Count > 0 Then
                            dr = dt.Rows(0)
                            If dr.Item("SALDADO") = True Then
                                Estado = 4

                            Else
                                If Saldo > dr.Item("SALDO") Then
                                    Saldo = dr.Item("SALDO")
                                    Estado = 5
                                Else
                                    If Cliente <> dr.Item("CLIENTE") Then
                                        Estado = 6
                                    Else

                                    End If
                                End If

                            End If
                        Else

                        End If
                    End If
                Else
                    If Abono = True And Docto_Previo = True Then
                        ' Same head lookup as the child-charge branch; a cancelled head is not
                        ' status A, so it counts as missing and gives 3.
                        dt = LeerSQLParametros("SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'", cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                        If dt.Rows.Count = 0 Then
                            Estado = 3
                        Else
                            If dt.Rows.Count > 0 Then
                                dr = dt.Rows(0)
                                If dr.Item("SALDADO") = True Then
                                    Estado = 4

                                Else
                                    If Saldo > dr.Item("SALDO") Then
                                        Saldo = dr.Item("SALDO")
                                        Estado = 5

                                    Else
                                        If Cliente <> dr.Item("CLIENTE") Then
                                            Estado = 6

                                        End If
                                    End If
                                End If
                            Else
                            End If
                        End If
                    Else
                        ' A payment without a prior document is its own head. It is blocked when
                        ' cancelled (7) or when it carries a charge amount (8).
                        If Abono = True And Docto_Previo = False Then
                            dt = cnx.LeerSQL("SELECT STATUS, CARGO, ABONO, SALDO FROM CXC WHERE ID=" & IDCurrent, cnl)
                            dr = dt.Rows(0)
                            If dr.Item("STATUS") = "C" Then
                                Estado = 7
                            Else
                                If dr.Item("CARGO") > 0 Then
                                    Estado = 8
                                Else

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' The connection is closed before any message box appears, so it is not held while the
        ' dialog waits.
        cnl.Close()
        ' This method never sets codes 1 or 2; the message table is shared with the create
        ' methods.
        Select Case Estado
            Case 1
                auxMensaje = "Movimiento creado con éxito"
            Case 2
                auxMensaje = "Ya existe ese número de referencia."
            Case 3
                auxMensaje = "No se encontro la referencia para agregarle el abono"
            Case 4
                auxMensaje = "El documento ya se encuentra saldado y no se le puede agregar el abono"
            Case 5
                ' The amount is formatted with a thousands separator and two decimals, so 12345.6
                ' shows as 12,345.60.
                auxMensaje = "El abono a aplicar es mayor que el saldo del documento (Saldo del documento " & Saldo.ToString("#,##0.00") & ")"
            Case 6
                auxMensaje = "El cliente que se especifico en el abono no es el mismo que del cargo"
            Case 7
                auxMensaje = "El documento ya fue cancelado."
            Case 8
                auxMensaje = "El documento cuenta con movimientos, primero se deben cancelar los movimientos"
            Case 9
                auxMensaje = "No se encontro el registro del movimiento en la Base de Datos"
        End Select
        ' Every code this method sets is above 1 and returns 0. Estado 0 means every check passed,
        ' and the stored ID is returned.
        If Estado > 1 Then
            ' The dialog shows the reference, which may have been filled from the row when the
            ' caller gave none.
            MsgBox("Referencia: " & Referencia & vbNewLine & auxMensaje, MsgBoxStyle.Information)
            ValidaMovimientoCxC = 0
        Else
            ValidaMovimientoCxC = globalIDCancelacion
        End If
    End Function
    ''' <summary>
    ''' Transaction-bound version of the validation: every read uses the caller's connection and
    ''' transaction, and the connection is left open. With Nube True no message box is shown, but
    ''' the failure text is still written to MENSAJECXC in Conf.ini.
    ''' </summary>
    Public Function ValidaMovimientoCxCAtomico(Cliente As String, cnl As SqlConnection, trans As SqlTransaction, Optional Referencia As String = "", Optional Documento As String = "", Optional Nube As Boolean = False) As Long
        Dim cnx As New clsConexiones.clsConexiones

        Dim cSQL As String
        Dim dtVal As DataTable
        Dim drVal As DataRow
        Dim Concepto As String
        Dim IDCurrent As Long
        Dim Saldo As Double
        Dim Estado As Integer
        ValidaMovimientoCxCAtomico = 0

        dtVal = New DataTable
        ' Referencia present without Documento runs no query, which ends in Estado 9.
        If Len(Referencia) > 0 And Len(Documento) > 0 Then
            dtVal = LeerSQLParametros("SELECT ID, CONCEPTO FROM CXC WHERE Cliente=@Cliente and Referencia=@Referencia and Documento=@Documento", cnl, trans, ParametroTexto("@Cliente", Cliente), ParametroTexto("@Referencia", Referencia), ParametroTexto("@Documento", Documento))
        ElseIf Len(Referencia) = 0 And Len(Documento) > 0 Then
            dtVal = LeerSQLParametros("SELECT ID, CONCEPTO, REFERENCIA FROM CXC WHERE Cliente=@Cliente and Documento=@Documento", cnl, trans, ParametroTexto("@Cliente", Cliente), ParametroTexto("@Documento", Documento))
        End If
        If dtVal.Rows.Count = 0 Then
            Estado = 9

        Else
            drVal = dtVal.Rows(0)
            IDCurrent = drVal.Item("ID")
            globalIDCancelacion = IDCurrent
            Concepto = drVal.Item("CONCEPTO")
            If Len(Referencia) = 0 Then
                Referencia = drVal.Item("REFERENCIA")
            End If
            dtVal = Nothing
            ' Must use the transaction-bound lookup; a plain command on this connection would be
            ' rejected while the transaction is pending.
            DatosConceptoAtomico(Concepto, cnl, trans)

            If (Docto_Previo = False) Then

            End If
            If Cargo = True And Docto_Previo = False Then
                ' Read inside the transaction, so rows this transaction has already written are
                ' visible here.
                dt = cnx.LeerSQLAtomico("SELECT STATUS, CARGO, ABONO, SALDO FROM CXC WHERE ID=" & IDCurrent, cnl, trans)
                dr = dt.Rows(0)
                If dr.Item("STATUS") = "C" Then
                    Estado = 7
                Else
                    If dr.Item("ABONO") > 0 Then
                        Estado = 8
                    Else

                    End If
                End If
            Else
                ' Child movements are judged by their head, found by reference only; the client is
                ' compared afterwards to produce code 6.
                If Cargo = True And Docto_Previo = True Then
                    dt = LeerSQLParametros("SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'", cnl, trans, ParametroTexto("@Referencia", Referencia))
                    If dt.Rows.Count = 0 Then
                        Estado = 3
                    Else
                        If dt.Rows.Count > 0 Then
                            dr = dt.Rows(0)
                            If dr.Item("SALDADO") = True Then
                                Estado = 4

                            Else
                                If Saldo > dr.Item("SALDO") Then
                                    Saldo = dr.Item("SALDO")
                                    Estado = 5
                                Else
                                    If Cliente <> dr.Item("CLIENTE") Then
                                        Estado = 6
                                    Else

                                    End If
                                End If

                            End If
                        Else

                        End If
                    End If
                Else
                    If Abono = True And Docto_Previo = True Then
                        dt = LeerSQLParametros("SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'", cnl, trans, ParametroTexto("@Referencia", Referencia))
                        If dt.Rows.Count = 0 Then
                            Estado = 3
                        Else
                            If dt.Rows.Count > 0 Then
                                dr = dt.Rows(0)
                                If dr.Item("SALDADO") = True Then
                                    Estado = 4

                                Else
                                    If Saldo > dr.Item("SALDO") Then
                                        Saldo = dr.Item("SALDO")
                                        Estado = 5

                                    Else
                                        If Cliente <> dr.Item("CLIENTE") Then
                                            Estado = 6

                                        End If
                                    End If
                                End If
                            Else
                            End If
                        End If
                    Else
                        If Abono = True And Docto_Previo = False Then
                            dt = cnx.LeerSQLAtomico("SELECT STATUS, CARGO, ABONO, SALDO FROM CXC WHERE ID=" & IDCurrent, cnl, trans)
                            dr = dt.Rows(0)
                            If dr.Item("STATUS") = "C" Then
                                Estado = 7
                            Else
                                If dr.Item("CARGO") > 0 Then
                                    Estado = 8
                                Else

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Select Case Estado
            Case 1
                auxMensaje = "Movimiento creado con éxito"
            Case 2
                auxMensaje = "Ya existe ese número de referencia."
            Case 3
                auxMensaje = "No se encontro la referencia para agregarle el abono"
            Case 4
                auxMensaje = "El documento ya se encuentra saldado y no se le puede agregar el abono"
            Case 5
                auxMensaje = "El abono a aplicar es mayor que el saldo del documento (Saldo del documento " & Saldo.ToString("#,##0.00") & ")"
            Case 6
                auxMensaje = "El cliente que se especifico en el abono no es el mismo que del cargo"
            Case 7
                auxMensaje = "El documento ya se cancelado."
            Case 8
                auxMensaje = "El documento cuenta con movimientos, primero se deben cancelar los movimientos"
            Case 9
                auxMensaje = "No se encontro el registro del movimiento en la Base de Datos"
        End Select
        ' On failure the result is 0. The dialog appears only when Nube is False, and the text is
        ' stored in Conf.ini in either case.
        If Estado > 1 Then
            If Nube = False Then
                MsgBox("Referencia: " & Referencia & vbNewLine & auxMensaje, MsgBoxStyle.Information)
            End If

            ValidaMovimientoCxCAtomico = 0
            ' Overwrites the previous MENSAJECXC value on each failed validation; a successful
            ' validation leaves the key untouched.
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MENSAJECXC", auxMensaje)
        Else
            ValidaMovimientoCxCAtomico = globalIDCancelacion
        End If

    End Function
    ''' <summary>
    ''' Overload for a caller-supplied connection without a transaction. cnl must already be open,
    ''' because DatosConcepto calls ExecuteReader on it, and it is not closed here. Messages follow
    ''' the same Nube and Conf.ini rules as the atomic version.
    ''' </summary>
    Public Function ValidaMovimientoCxC(Cliente As String, cnl As SqlConnection, Optional Referencia As String = "", Optional Documento As String = "", Optional Nube As Boolean = False) As Long
        Dim cnx As New clsConexiones.clsConexiones

        Dim cSQL As String
        Dim dtVal As DataTable
        Dim drVal As DataRow
        Dim Concepto As String
        Dim IDCurrent As Long
        Dim Saldo As Double
        Dim Estado As Integer
        ValidaMovimientoCxC = 0

        dtVal = New DataTable
        If Len(Referencia) > 0 And Len(Documento) > 0 Then
            dtVal = LeerSQLParametros("SELECT ID, CONCEPTO FROM CXC WHERE Cliente=@Cliente and Referencia=@Referencia and Documento=@Documento", cnl, Nothing, ParametroTexto("@Cliente", Cliente), ParametroTexto("@Referencia", Referencia), ParametroTexto("@Documento", Documento))
        ElseIf Len(Referencia) = 0 And Len(Documento) > 0 Then
            ' Documento alone locates the row; REFERENCIA comes back with it for the head checks.
            dtVal = LeerSQLParametros("SELECT ID, CONCEPTO, REFERENCIA FROM CXC WHERE Cliente=@Cliente and Documento=@Documento", cnl, Nothing, ParametroTexto("@Cliente", Cliente), ParametroTexto("@Documento", Documento))
        End If
        If dtVal.Rows.Count = 0 Then
            Estado = 9

        Else
            drVal = dtVal.Rows(0)
            IDCurrent = drVal.Item("ID")
            globalIDCancelacion = IDCurrent
            Concepto = drVal.Item("CONCEPTO")
            If Len(Referencia) = 0 Then
                Referencia = drVal.Item("REFERENCIA")
            End If
            dtVal = Nothing
            ' Untransacted lookup, so cnl must have no pending transaction when this overload is
            ' used.
            DatosConcepto(Concepto, cnl)

            If (Docto_Previo = False) Then

            End If
            ' Head charge: a cancelled status or any applied payment blocks it.
            If Cargo = True And Docto_Previo = False Then
                dt = cnx.LeerSQL("SELECT STATUS, CARGO, ABONO, SALDO FROM CXC WHERE ID=" & IDCurrent, cnl)
                dr = dt.Rows(0)
                If dr.Item("STATUS") = "C" Then
                    Estado = 7
                Else
                    If dr.Item("ABONO") > 0 Then
                        Estado = 8
                    Else

                    End If
                End If
            Else
                ' Child charge: head found by reference among active heads; its SALDADO flag and
                ' CLIENTE decide codes 4 and 6.
                If Cargo = True And Docto_Previo = True Then
                    dt = LeerSQLParametros("SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'", cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                    If dt.Rows.Count = 0 Then
                        Estado = 3
                    Else
                        If dt.Rows.Count > 0 Then
                            dr = dt.Rows(0)
                            If dr.Item("SALDADO") = True Then
                                Estado = 4

                            Else
                                If Saldo > dr.Item("SALDO") Then
                                    Saldo = dr.Item("SALDO")
                                    Estado = 5
                                Else
                                    If Cliente <> dr.Item("CLIENTE") Then
                                        Estado = 6
                                    Else

                                    End If
                                End If

                            End If
                        Else

                        End If
                    End If
                Else
                    If Abono = True And Docto_Previo = True Then
                        dt = LeerSQLParametros("SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'", cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                        If dt.Rows.Count = 0 Then
                            Estado = 3
                        Else
                            If dt.Rows.Count > 0 Then
                                dr = dt.Rows(0)
                                If dr.Item("SALDADO") = True Then
                                    Estado = 4

                                Else
                                    If Saldo > dr.Item("SALDO") Then
                                        Saldo = dr.Item("SALDO")
                                        Estado = 5

                                    Else
                                        If Cliente <> dr.Item("CLIENTE") Then
                                            Estado = 6

                                        End If
                                    End If
                                End If
                            Else
                            End If
                        End If
                    Else
                        ' Head payment: a cancelled status or a nonzero CARGO blocks it.
                        If Abono = True And Docto_Previo = False Then
                            dt = cnx.LeerSQL("SELECT STATUS, CARGO, ABONO, SALDO FROM CXC WHERE ID=" & IDCurrent, cnl)
                            dr = dt.Rows(0)
                            If dr.Item("STATUS") = "C" Then
                                Estado = 7
                            Else
                                If dr.Item("CARGO") > 0 Then
                                    Estado = 8
                                Else

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Select Case Estado
            Case 1
                auxMensaje = "Movimiento creado con éxito"
            Case 2
                auxMensaje = "Ya existe ese número de referencia."
            Case 3
                auxMensaje = "No se encontro la referencia para agregarle el abono"
            Case 4
                auxMensaje = "El documento ya se encuentra saldado y no se le puede agregar el abono"
            Case 5
                auxMensaje = "El abono a aplicar es mayor que el saldo del documento (Saldo del documento " & Saldo.ToString("#,##0.00") & ")"
            Case 6
                auxMensaje = "El cliente que se especifico en el abono no es el mismo que del cargo"
            Case 7
                auxMensaje = "El documento ya se cancelado."
            Case 8
                auxMensaje = "El documento cuenta con movimientos, primero se deben cancelar los movimientos"
            Case 9
                auxMensaje = "No se encontro el registro del movimiento en la Base de Datos"
        End Select
        If Estado > 1 Then
            If Nube = False Then
                MsgBox("Referencia: " & Referencia & vbNewLine & auxMensaje, MsgBoxStyle.Information)
            End If

            ValidaMovimientoCxC = 0
            ' Records the failure text in Conf.ini exactly as the atomic version does.
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "MENSAJECXC", auxMensaje)
        Else
            ValidaMovimientoCxC = globalIDCancelacion
        End If

    End Function

    ''' <summary>
    ''' Reverses one CXC movement inside the caller's transaction. It reads the row and loads its
    ''' concept, then marks the row cancelled with its amounts zeroed and the original amount kept
    ''' in Observaciones. It then undoes the movement's effect on the client's SALDO, on the head
    ''' row for child movements, and on the header table chosen by TD. It returns the message text,
    ''' which is also stored in Mensaje.
    ''' </summary>
    Public Function CancelaMovimientoCxCAtomico(ByVal ID As Long, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, Optional TD As String = "") As String
        Dim x As Integer = 0
        Dim Bonificacion As Boolean
        Dim Concepto, Prioritario, Cliente As String
        Dim cnx As clsConexiones.clsConexiones
        Dim cms As SqlCommand
        Dim cSQL As String
        Dim TBL As DataTable
        Dim Folio As Long
        Dim Monto As Double

        Dim MontoOriginal, Saldo As Double
        Dim ReaderMovimiento As SqlDataReader
        Dim Valor As Boolean
        Dim Referencia As String
        ' ID is a Long, so the concatenated filter can only carry a number. If no row has this ID,
        ' the first field access below throws because Read returned False.
        cSQL = "SELECT Cliente, Concepto, Referencia, Documento, Bonificacion, Folio_Concepto, Cargo, Abono, TD,  Saldo FROM CxC WHERE ID=" & ID
        cms = New SqlCommand(cSQL, cnl)

        ' Set before ExecuteReader; without it the command fails on a connection with a pending
        ' transaction.
        cms.Transaction = Trans
        ReaderMovimiento = cms.ExecuteReader
        ReaderMovimiento.Read()
        Concepto = ReaderMovimiento("Concepto")
        Referencia = ReaderMovimiento("Referencia")
        Prioritario = ReaderMovimiento("Documento")
        Bonificacion = ReaderMovimiento("Bonificacion")
        Folio = ReaderMovimiento("Folio_Concepto")
        MontoOriginal = ReaderMovimiento("CARGO")
        Monto = ReaderMovimiento("ABONO")
        Saldo = ReaderMovimiento("SALDO")
        Cliente = ReaderMovimiento("CLIENTE")
        ' The optional TD argument is always replaced by the stored TD, so the caller's value has
        ' no effect.
        TD = ReaderMovimiento("TD")

        ' Closed before any further command, since the connection can hold only one open reader
        ' unless MARS is enabled.
        ReaderMovimiento.Close()


        DatosConceptoAtomico(Concepto, cnl, Trans)

        Dim cSaldado As String
        ' A bonus is treated as a payment without a prior document whatever the concept says.
        ' Cargo is left as the concept set it, and the charge branches are tested first, so this
        ' only reroutes concepts that are not charges.
        If Bonificacion = True Then
            Abono = True
            Docto_Previo = False
        End If

        cnx = New clsConexiones.clsConexiones

        ' Head charge: zero the row, take its original CARGO off the client's balance, and lower
        ' the header's SALDO by the same amount. Example: CARGO 1500 leaves Observaciones "Monto
        ' Original:1,500.00", and the client's SALDO drops by 1500.
        If Cargo = True And Docto_Previo = False Then
            ' Sets CARGO, ABONO, SALDO and MOVIMIENTO to 0 and status to C, and resets
            ' Sincronizado to 0.
            cSQL = "Update CxC set Cargo=0, Abono=0, Saldo=0, Movimiento=0,  Status='C', Sincronizado=0, Observaciones='Monto Original:" & MontoOriginal.ToString("#,##0.00") & "' where ID=" & ID
            cnx.EjecutaSQLAtomico(cSQL, cnl, Trans)

            ' The amount is concatenated into the SQL text; the client key is passed as a
            ' parameter.
            cSQL = "UPDATE CLIENTES SET SALDO=SALDO - " & MontoOriginal & " WHERE CLAVE=@Cliente"
            EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Cliente", Cliente))

            ' Any TD other than F or R touches no header table.
            If TD = "F" Then
                cSQL = "UPDATE FACTURAS_CAB SET SALDO=SALDO - " & MontoOriginal & " WHERE REFERENCIA=@Referencia"
                EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
            ElseIf TD = "R" Then
                cSQL = "UPDATE REMISIONES_CAB SET SALDO=SALDO - " & MontoOriginal & " WHERE REFERENCIA=@Referencia"
                EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
            End If

        Else
            ' Child charge: the head is located by reference and client, and its current SALDO
            ' decides SALDADO. Example: a head SALDO of 300 made up of this 300 charge gives 300 −
            ' 300 = 0, so the head and the header are marked settled.
            If Cargo = True And Docto_Previo = True Then
                TBL = LeerSQLParametros("SELECT SALDO, TD FROM CXC WHERE REFERENCIA=@Referencia AND CABEZA=1 AND CLIENTE=@Cliente", cnl, Trans, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))
                ' TBL(0)(0) and TBL(0)(1) are SALDO and TD in the order of the SELECT, and the
                ' head's TD overrides the child's. Without a matching head, this indexing throws.
                Saldo = TBL(0)(0)
                TD = TBL(0)(1)
                If Saldo - MontoOriginal = 0 Then
                    cSaldado = ", SALDADO=1 "
                Else
                    cSaldado = ", SALDADO=0 "
                End If
                ' The child row itself is zeroed and cancelled the same way as a head.
                cSQL = "Update CxC set Cargo=0, Abono=0, Saldo=0, Movimiento=0, Status='C', Sincronizado=0, Observaciones='Monto Original:" & MontoOriginal.ToString("#,##0.00") & "' where ID=" & ID
                cnx.EjecutaSQLAtomico(cSQL, cnl, Trans)

                ' The head loses the charge from both CARGO and SALDO.
                cSQL = "Update CxC set Cargo=Cargo - " & MontoOriginal & ", SALDO=SALDO - " & MontoOriginal & cSaldado & " WHERE REFERENCIA=@Referencia AND CABEZA=1 AND Cliente=@Cliente"
                EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))

                cSQL = "UPDATE CLIENTES SET SALDO=SALDO - " & MontoOriginal & " WHERE CLAVE=@Cliente"
                EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Cliente", Cliente))

                If TD = "R" Then
                    cSQL = "UPDATE REMISIONES_CAB SET SALDO=SALDO - " & MontoOriginal & ", CARGOS=CARGOS- " & MontoOriginal & cSaldado & " WHERE REFERENCIA=@Referencia"
                    EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
                ElseIf TD = "F" Then
                    cSQL = "UPDATE FACTURAS_CAB SET SALDO=SALDO - " & MontoOriginal & ", CARGOS=CARGOS- " & MontoOriginal & cSaldado & " WHERE REFERENCIA=@Referencia"
                    EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
                End If

            Else
                ' Head payment: cancelling it gives the amount back to the client, so the client's
                ' SALDO rises by ABONO and the header's SALDO rises too.
                If Abono = True And Docto_Previo = False Then
                    ' For payments, the amount kept in Observaciones is ABONO, not CARGO.
                    cSQL = "Update CxC set Cargo=0, Abono=0, Saldo=0, Status='C', Movimiento=0, Sincronizado=0, Observaciones='Monto Original:" & Monto.ToString("#,##0.00") & "' where ID=" & ID
                    cnx.EjecutaSQLAtomico(cSQL, cnl, Trans)

                    cSQL = "UPDATE CLIENTES SET SALDO=SALDO + " & Monto & " WHERE CLAVE=@Cliente"
                    EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Cliente", Cliente))

                    If TD = "F" Then
                        cSQL = "UPDATE FACTURAS_CAB SET SALDO=SALDO + " & Monto & " WHERE REFERENCIA=@Referencia"
                        EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
                    ElseIf TD = "R" Then
                        cSQL = "UPDATE REMISIONES_CAB SET SALDO=SALDO + " & Monto & " WHERE REFERENCIA=@Referencia"
                        EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
                    End If

                Else
                    ' Child payment: SALDADO is set only when the head's SALDO plus the payment is
                    ' exactly 0, with no rounding. Example: head SALDO −50 and a cancelled payment
                    ' of 50 give 0, so the head is marked settled.
                    If Abono = True And Docto_Previo = True Then
                        TBL = LeerSQLParametros("SELECT SALDO, TD FROM CXC WHERE REFERENCIA=@Referencia AND CABEZA=1 AND CLIENTE=@Cliente", cnl, Trans, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))
                        Saldo = TBL(0)(0)
                        TD = TBL(0)(1)
                        If Saldo + Monto = 0 Then
                            cSaldado = ", SALDADO=1 "
                        Else
                            cSaldado = ", SALDADO=0 "
                        End If
                        cSQL = "Update CxC set Cargo=0, Abono=0, Saldo=0, Status='C', Sincronizado=0,  Movimiento=0, Observaciones='Monto Original:" & Monto.ToString("#,##0.00") & "' where ID=" & ID
                        cnx.EjecutaSQLAtomico(cSQL, cnl, Trans)

                        ' The head's ABONO shrinks and its SALDO grows by the same amount.
                        cSQL = "Update CxC set Abono=Abono - " & Monto & ", SALDO=SALDO + " & Monto & cSaldado & " WHERE REFERENCIA=@Referencia AND CABEZA=1 AND Cliente=@Cliente"
                        EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))


                        cSQL = "UPDATE CLIENTES SET SALDO=SALDO + " & Monto & " WHERE CLAVE=@Cliente"
                        EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Cliente", Cliente))
                        ' In this branch the SALDADO flag goes only to the head row; the header
                        ' update changes SALDO and ABONOS.
                        If TD = "R" Then
                            cSQL = "UPDATE REMISIONES_CAB SET SALDO=SALDO + " & Monto & ", ABONOS=ABONOS- " & Monto & " WHERE REFERENCIA=@Referencia"
                            EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
                        ElseIf TD = "F" Then
                            cSQL = "UPDATE FACTURAS_CAB SET SALDO=SALDO + " & Monto & ", ABONOS=ABONOS- " & Monto & " WHERE REFERENCIA=@Referencia"
                            EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
                        End If



                    End If
                End If
            End If
        End If

        ' x is set to 1 unconditionally, so the success text is returned whenever execution
        ' reaches this point; errors from the SQL calls surface as exceptions instead.
        x = 1
        Select Case x
            Case 1
                auxMensaje = "Movimiento cancelado con éxito."
            Case 2
                auxMensaje = "No se encontro el movimiento."
            Case 3
                auxMensaje = "El documento de cabeza tiene hijos activos."
        End Select
        Dim TAGMov As String = auxMensaje
        CancelaMovimientoCxCAtomico = TAGMov
    End Function
    ''' <summary>
    ''' Same reversal as CancelaMovimientoCxCAtomico, run directly on cnl without a transaction.
    ''' Each UPDATE commits on its own, so an error midway leaves the earlier statements applied.
    ''' </summary>
    Public Function CancelaMovimientoCxC(ByVal ID As Long, ByVal cnl As SqlConnection, Optional TD As String = "") As String
        Dim x As Integer = 0
        Dim Bonificacion As Boolean
        Dim Concepto, Prioritario, Cliente As String
        Dim cnx As clsConexiones.clsConexiones
        Dim cms As SqlCommand
        Dim cSQL As String
        Dim TBL As DataTable
        Dim Folio As Long
        Dim Monto As Double

        Dim MontoOriginal, Saldo As Double
        Dim ReaderMovimiento As SqlDataReader
        Dim Valor As Boolean
        Dim Referencia As String
        cSQL = "SELECT Cliente, Concepto, Referencia, Documento, Bonificacion, Folio_Concepto, Cargo, Abono, TD,  Saldo FROM CxC WHERE ID=" & ID
        cms = New SqlCommand(cSQL, cnl)

        ' No transaction is attached, so cnl must be open and must have none pending.
        ReaderMovimiento = cms.ExecuteReader
        ReaderMovimiento.Read()
        Concepto = ReaderMovimiento("Concepto")
        Referencia = ReaderMovimiento("Referencia")
        Prioritario = ReaderMovimiento("Documento")
        Bonificacion = ReaderMovimiento("Bonificacion")
        Folio = ReaderMovimiento("Folio_Concepto")
        MontoOriginal = ReaderMovimiento("CARGO")
        Monto = ReaderMovimiento("ABONO")
        Saldo = ReaderMovimiento("SALDO")
        Cliente = ReaderMovimiento("CLIENTE")
        ' As in the atomic version, the stored TD replaces the optional argument.
        TD = ReaderMovimiento("TD")

        ReaderMovimiento.Close()


        ' Plain concept lookup; the same stale-flag rule applies if the concept is missing.
        DatosConcepto(Concepto, cnl)

        Dim cSaldado As String
        If Bonificacion = True Then
            Abono = True
            Docto_Previo = False
        End If

        cnx = New clsConexiones.clsConexiones

        If Cargo = True And Docto_Previo = False Then
            cSQL = "Update CxC set Cargo=0, Abono=0, Saldo=0, Movimiento=0,  Status='C', Sincronizado=0, Observaciones='Monto Original:" & MontoOriginal.ToString("#,##0.00") & "' where ID=" & ID
            ' Runs through clsConexiones without a transaction, like every statement in this
            ' method.
            cnx.EjecutaSQL(cSQL, cnl)

            cSQL = "UPDATE CLIENTES SET SALDO=SALDO - " & MontoOriginal & " WHERE CLAVE=@Cliente"
            EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Cliente", Cliente))

            If TD = "F" Then
                cSQL = "UPDATE FACTURAS_CAB SET SALDO=SALDO - " & MontoOriginal & " WHERE REFERENCIA=@Referencia"
                EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
            ElseIf TD = "R" Then
                cSQL = "UPDATE REMISIONES_CAB SET SALDO=SALDO - " & MontoOriginal & " WHERE REFERENCIA=@Referencia"
                EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
            End If

        Else
            ' Example: head SALDO 700 and a cancelled child charge of 200 give 700 − 200 = 500, so
            ' SALDADO=0 is written to the head and the header.
            If Cargo = True And Docto_Previo = True Then
                TBL = LeerSQLParametros("SELECT SALDO, TD FROM CXC WHERE REFERENCIA=@Referencia AND CABEZA=1 AND CLIENTE=@Cliente", cnl, Nothing, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))
                Saldo = TBL(0)(0)
                TD = TBL(0)(1)
                If Saldo - MontoOriginal = 0 Then
                    cSaldado = ", SALDADO=1 "
                Else
                    cSaldado = ", SALDADO=0 "
                End If
                cSQL = "Update CxC set Cargo=0, Abono=0, Saldo=0, Movimiento=0, Status='C', Sincronizado=0, Observaciones='Monto Original:" & MontoOriginal.ToString("#,##0.00") & "' where ID=" & ID
                cnx.EjecutaSQL(cSQL, cnl)

                cSQL = "Update CxC set Cargo=Cargo - " & MontoOriginal & ", SALDO=SALDO - " & MontoOriginal & cSaldado & " WHERE REFERENCIA=@Referencia AND CABEZA=1 AND Cliente=@Cliente"
                EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))

                cSQL = "UPDATE CLIENTES SET SALDO=SALDO - " & MontoOriginal & " WHERE CLAVE=@Cliente"
                EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Cliente", Cliente))

                If TD = "R" Then
                    cSQL = "UPDATE REMISIONES_CAB SET SALDO=SALDO - " & MontoOriginal & ", CARGOS=CARGOS- " & MontoOriginal & cSaldado & " WHERE REFERENCIA=@Referencia"
                    EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                ElseIf TD = "F" Then
                    cSQL = "UPDATE FACTURAS_CAB SET SALDO=SALDO - " & MontoOriginal & ", CARGOS=CARGOS- " & MontoOriginal & cSaldado & " WHERE REFERENCIA=@Referencia"
                    EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                End If

            Else
                If Abono = True And Docto_Previo = False Then
                    ' Head payment: the cancelled row keeps its ABONO amount in Observaciones.
                    cSQL = "Update CxC set Cargo=0, Abono=0, Saldo=0, Status='C', Movimiento=0, Sincronizado=0, Observaciones='Monto Original:" & Monto.ToString("#,##0.00") & "' where ID=" & ID
                    cnx.EjecutaSQL(cSQL, cnl)

                    cSQL = "UPDATE CLIENTES SET SALDO=SALDO + " & Monto & " WHERE CLAVE=@Cliente"
                    EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Cliente", Cliente))

                    If TD = "F" Then
                        cSQL = "UPDATE FACTURAS_CAB SET SALDO=SALDO + " & Monto & " WHERE REFERENCIA=@Referencia"
                        EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                    ElseIf TD = "R" Then
                        cSQL = "UPDATE REMISIONES_CAB SET SALDO=SALDO + " & Monto & " WHERE REFERENCIA=@Referencia"
                        EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                    End If

                Else
                    If Abono = True And Docto_Previo = True Then
                        TBL = LeerSQLParametros("SELECT SALDO, TD FROM CXC WHERE REFERENCIA=@Referencia AND CABEZA=1 AND CLIENTE=@Cliente", cnl, Nothing, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))
                        Saldo = TBL(0)(0)
                        TD = TBL(0)(1)
                        ' Exact comparison without rounding: a head SALDO of −120 and a payment of
                        ' 120 mark it settled, −119.99 does not.
                        If Saldo + Monto = 0 Then
                            cSaldado = ", SALDADO=1 "
                        Else
                            cSaldado = ", SALDADO=0 "
                        End If
                        cSQL = "Update CxC set Cargo=0, Abono=0, Saldo=0, Status='C', Sincronizado=0,  Movimiento=0, Observaciones='Monto Original:" & Monto.ToString("#,##0.00") & "' where ID=" & ID
                        cnx.EjecutaSQL(cSQL, cnl)

                        ' The head's ABONO drops by the payment and its SALDO rises by it.
                        cSQL = "Update CxC set Abono=Abono - " & Monto & ", SALDO=SALDO + " & Monto & cSaldado & " WHERE REFERENCIA=@Referencia AND CABEZA=1 AND Cliente=@Cliente"
                        EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))


                        cSQL = "UPDATE CLIENTES SET SALDO=SALDO + " & Monto & " WHERE CLAVE=@Cliente"
                        EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Cliente", Cliente))
                        If TD = "R" Then
                            cSQL = "UPDATE REMISIONES_CAB SET SALDO=SALDO + " & Monto & ", ABONOS=ABONOS- " & Monto & " WHERE REFERENCIA=@Referencia"
                            EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                        ElseIf TD = "F" Then
                            cSQL = "UPDATE FACTURAS_CAB SET SALDO=SALDO + " & Monto & ", ABONOS=ABONOS- " & Monto & " WHERE REFERENCIA=@Referencia"
                            EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                        End If

                    End If
                End If
            End If
        End If

        ' Always reports success when execution gets here, as in the atomic version.
        x = 1
        Select Case x
            Case 1
                auxMensaje = "Movimiento cancelado con éxito."
            Case 2
                auxMensaje = "No se encontro el movimiento."
            Case 3
                auxMensaje = "El documento de cabeza tiene hijos activos."
        End Select
        Dim TAGMov As String = auxMensaje
        CancelaMovimientoCxC = TAGMov
    End Function
    ''' <summary>
    ''' Creates one CXC movement inside the caller's transaction and returns the outcome text. After
    ''' loading the concept, it checks the reference against active heads and builds the row as a
    ''' head or a child according to Cargo and Docto_Previo. It then updates the client, the head
    ''' and the header, saves the row with GrabarAtomica, and advances the concept folio. Finally it
    ''' recomputes the client's SALDO from all active heads. Validation failures jump to Mensajes
    ''' before any write.
    ''' </summary>
    Public Function CreaMovimientoCxCAtomico(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ConceptoCxC As String, Usuario As String, Cliente As String, Vendedor As String, Fecha As Date, FechaVenc As Date, Generado As Boolean, Monto As Double, Referencia As String, Optional Documento As String = "", Optional Observaciones As String = "", Optional DiasCredito As Integer = 0, Optional Sincronizado As Boolean = False, Optional Descargado As Boolean = False, Optional Status As String = "A", Optional Iva As Double = 0.0, Optional EsBonificacion As Boolean = False, Optional strEmpresa As String = "", Optional strSucursal As String = "", Optional EsNube As Boolean = False, Optional TD As String = "") As String
        Dim cSQL As String
        Dim x As Integer
        Dim cnx As clsConexiones.clsConexiones
        Dim clsTable As clsCrearTablas.clsCrearTablas
        Dim cnx2 As clsConexiones.clsConexiones
        Dim drReader As DataRow
        Dim dtCetes, dtmov As DataTable
        Dim clsMensaje As clsMensaje.clsMensaje
        Dim cSaldado As String

        Dim drMovimiento As SqlDataReader
        Dim cms As SqlCommand
        Dim cms2 As SqlCommand
        Dim cSQL2 As String
        Dim drMovimiento2 As SqlDataReader
        Dim saldoActual, Saldo2 As Double
        Dim IDCabeza As Long
        ' Checked before the concept lookup. This early exit shows a message box even inside a
        ' transaction and leaves Mensaje unchanged.
        If ConceptoCxC = "" Then
            CreaMovimientoCxCAtomico = "No se ha especificado el cocepto para el movimiento."
            MsgBox("No se ha especificado el cocepto para el movimiento.")
            Exit Function
        End If
        x = 0
        ' Reset so that any stop before the save leaves Ok False.
        auxOK = False
        clsMensaje = New clsMensaje.clsMensaje
        If Docto_Previo = False Then

        End If
        cnx = New clsConexiones.clsConexiones
        If EsBonificacion = True Then
            ' Both branches run the same transaction-bound lookup.
            DatosConceptoAtomico(ConceptoCxC, cnl, Trans)
        Else
            DatosConceptoAtomico(ConceptoCxC, cnl, Trans)

        End If

        ' Stops a concept with neither flag set, or one not found on a fresh instance where the
        ' fields are still False. On a reused instance, a missing concept keeps the previous flags
        ' and passes this test.
        If Cargo = False And Abono = False Then
            CreaMovimientoCxCAtomico = "No se ha configurado el concepto " & ConceptoCxC & "."
            clsMensaje.Mensaje("No se ha configurado el concepto " & ConceptoCxC & ".", "", True, False, True)

            Exit Function
        End If

        dtmov = New DataTable


        ' Head charge: an active head with the same reference already exists, which gives code 2.
        If Cargo = True And Docto_Previo = False Then
            cSQL = "SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'"
            cms2 = New SqlCommand(cSQL, cnl)
            cms2.Transaction = Trans
            cms2.Parameters.AddWithValue("@Referencia", If(Referencia, ""))
            drMovimiento2 = cms2.ExecuteReader
            drMovimiento2.Read()
            ' Read runs before HasRows, and the reader is closed on every path before the next
            ' command.
            If drMovimiento2.HasRows Then
                drMovimiento2.Close()
                x = 2
                GoTo Mensajes
            End If
            drMovimiento2.Close()
        Else
            ' A child charge needs an active head (7); the head's TD is taken so the header
            ' updates target the head's document table.
            If Cargo = True And Docto_Previo = True Then
                cSQL = "SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'"
                cms = New SqlCommand(cSQL, cnl)
                cms.Transaction = Trans
                cms.Parameters.AddWithValue("@Referencia", If(Referencia, ""))
                drMovimiento = cms.ExecuteReader
                drMovimiento.Read()
                If drMovimiento.HasRows = False Then
                    drMovimiento.Close()
                    x = 7
                    GoTo Mensajes
                End If
                ' The caller's TD is replaced by the head's.
                TD = drMovimiento("TD")

                drMovimiento.Close()

            Else
                ' Child payment: the head must exist (3) and must belong to the same client (6).
                If Abono = True And Docto_Previo = True Then
                    cSQL = "SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'"
                    cms = New SqlCommand(cSQL, cnl)
                    cms.Transaction = Trans
                    cms.Parameters.AddWithValue("@Referencia", If(Referencia, ""))
                    drMovimiento = cms.ExecuteReader
                    drMovimiento.Read()
                    If drMovimiento.HasRows = False Then
                        drMovimiento.Close()
                        x = 3
                        GoTo Mensajes
                    Else

                        ' The head's CLIENTE is trimmed before comparing, so trailing spaces in
                        ' the stored key do not count as a mismatch.
                        If Cliente <> Trim(drMovimiento("CLIENTE")) Then
                            x = 6
                            drMovimiento.Close()
                            GoTo Mensajes
                        Else
                            If drMovimiento("SALDADO") = True Then
                            Else
                                If Monto > drMovimiento("SALDO") Then
                                End If
                            End If
                            TD = drMovimiento("TD")
                            drMovimiento.Close()

                        End If

                    End If

                Else
                    If Abono = True And Docto_Previo = False Then
                        ' Head payment: duplicates are detected on reference plus document among
                        ' active heads, so the same reference with a different Documento is
                        ' accepted.
                        cSQL = "SELECT * FROM CXC WHERE REFERENCIA=@Referencia and DOCUMENTO=@Documento and CABEZA=1 and status='A'"
                        cms = New SqlCommand(cSQL, cnl)
                        cms.Transaction = Trans
                        cms.Parameters.AddWithValue("@Referencia", If(Referencia, ""))
                        cms.Parameters.AddWithValue("@Documento", If(Documento, ""))
                        drMovimiento = cms.ExecuteReader
                        drMovimiento.Read()
                        If drMovimiento.HasRows Then
                            drMovimiento.Close()
                            x = 2
                            GoTo Mensajes
                        End If
                        drMovimiento.Close()

                    End If
                End If
            End If
        End If


        clsTable = New clsCrearTablas.clsCrearTablas
        ' Fields common to every kind of movement are set first; the branch below fills in the
        ' amounts and the head and child flags.
        dt = clsTable.TablaCxC
        dr = dt.NewRow
        dr("USUARIO") = Usuario
        dr("CONCEPTO") = ConceptoCxC
        ' The folio is read before the increment at the end of this method. With FOLIO 41, this
        ' movement gets 41 and the concept moves to 42.
        dr("FOLIO_CONCEPTO") = Folio
        dr("CLIENTE") = Cliente
        dr("OBSERVACIONES") = Observaciones
        dr("FECHA") = Fecha
        ' New rows always start unsettled; only head rows are later flagged, through the UPDATE
        ' statements.
        dr("SALDADO") = False
        dr("TANTICIPO") = False
        dr("IVA") = Iva
        dr("TD") = TD
        ' Head charge: CARGO and SALDO both equal Monto, and MOVIMIENTO is positive. Example: a
        ' charge of 1200 gives CARGO 1200, ABONO 0, SALDO 1200, and the client's balance rises by
        ' 1200.
        If Cargo = True And Docto_Previo = False Then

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
            cSQL = "UPDATE CLIENTES SET SALDO = SALDO + " & Monto & " WHERE CLAVE=@Cliente"
            EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Cliente", Cliente))
            If TD = "F" Then
                ' Sets the header's SALDO and CARGOS to Monto outright rather than adding.
                ' cSaldado is still unassigned in this branch, so concatenating it adds nothing;
                ' only the REMISIONES_CAB form sets SALDADO=0 explicitly.
                cSQL = "Update FACTURAS_CAB set SALDO=" & Monto & ", Cargos = " & Monto & cSaldado & " where REFERENCIA=@Referencia"

                EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
            ElseIf TD = "R" Then
                cSQL = "Update REMISIONES_CAB set SALDO=" & Monto & ", Cargos = " & Monto & cSaldado & ", SALDADO=0 where REFERENCIA=@Referencia"

                EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))

            End If

        Else
            ' Child charge: the row carries SALDO 0, and the amount is added to the head instead.
            If Cargo = True And Docto_Previo = True Then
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

                cSQL = "SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'"

                dtmov = LeerSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
                If dtmov.Rows.Count > 0 Then
                    ' The child takes the head's VENDEDOR in place of the caller's.
                    IDCabeza = dtmov(0)("ID")
                    Vendedor = dtmov(0)("VENDEDOR")
                    ' Rounded to one decimal before the settled test. Example: head SALDO −1200.04
                    ' plus Monto 1200 gives −0.04, which rounds to 0, so SALDADO=1 is written to
                    ' the head and the header.
                    saldoActual = Math.Round(dtmov(0)("SALDO") + Monto, 1)
                    If saldoActual = 0 Then
                        cSaldado = ", SALDADO=1"
                    Else
                        cSaldado = ", SALDADO=0"
                    End If

                    cSQL = "UPDATE CLIENTES SET SALDO = SALDO + " & Monto & " WHERE CLAVE=@Cliente"
                    EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Cliente", Cliente))
                    ' The head's SALDO and CARGO both grow by the child charge; IDCabeza is a
                    ' Long, so only a number is concatenated.
                    cSQL = "Update CXC set Saldo = Saldo + " & Monto & ", Cargo = Cargo + " & Monto & cSaldado & " Where ID=" & IDCabeza
                    cnx.EjecutaSQLAtomico(cSQL, cnl, Trans)
                    If TD = "F" Then
                        cSQL = "Update FACTURAS_CAB set SALDO=SALDO + " & Monto & ", Cargos = Cargos + " & Monto & cSaldado & " where REFERENCIA=@Referencia"
                        EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
                    ElseIf TD = "R" Then
                        cSQL = "Update REMISIONES_CAB set SALDO=SALDO + " & Monto & ", Cargos = Cargos + " & Monto & cSaldado & " where REFERENCIA=@Referencia"
                        EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))

                    End If
                End If
            Else
                ' Child payment: MOVIMIENTO is negative, and the head, the client and the header
                ' are adjusted only when the movement is created with Status A. Any other status
                ' saves the row without touching balances.
                If Abono = True And Docto_Previo = True Then

                    dr("MOVIMIENTO") = -Monto
                    dr("CABEZA") = False
                    dr("DETALLE") = True
                    dr("CARGO") = 0
                    dr("ABONO") = Monto
                    dr("SALDO") = 0
                    dr("FECHA_VENC") = FechaVenc
                    dr("REFERENCIA") = Referencia
                    dr("DOCUMENTO") = Documento
                    If Status = "A" Then
                        cSQL = "SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'"
                        dtmov = LeerSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
                        If dtmov.Rows.Count > 0 Then
                            IDCabeza = dtmov(0)("ID")
                            Vendedor = dtmov(0)("VENDEDOR")

                            ' Example: head SALDO 500.03 minus a payment of 500 is 0.03, which
                            ' rounds to 0, so SALDADO=1 is written to the head and the header.
                            Saldo2 = Math.Round(dtmov(0)("SALDO") - Monto, 1)
                            If Saldo2 = 0 Then
                                cSaldado = ", SALDADO=1"
                            Else
                                cSaldado = ", SALDADO=0"
                            End If
                            ' The client's balance drops by the payment before the head is
                            ' updated; all of these statements share the transaction.
                            cSQL = "UPDATE CLIENTES SET SALDO = SALDO - " & Monto & " WHERE CLAVE=@Cliente"
                            EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Cliente", Cliente))
                            cSQL = "Update CXC set Saldo = Saldo - " & Monto & ", Abono = Abono + " & Monto & cSaldado & " Where ID=" & IDCabeza
                            cnx.EjecutaSQLAtomico(cSQL, cnl, Trans)
                            If TD = "F" Then
                                cSQL = "Update FACTURAS_CAB set SALDO=SALDO - " & Monto & ", ABONOS=ABONOS + " & Monto & cSaldado & " where REFERENCIA=@Referencia"
                                EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))
                            ElseIf TD = "R" Then
                                cSQL = "Update REMISIONES_CAB set SALDO=SALDO - " & Monto & ", ABONOS=ABONOS + " & Monto & cSaldado & " where REFERENCIA=@Referencia"
                                EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Referencia", Referencia))

                            End If

                        End If
                    End If

                Else
                    ' Head payment with no prior document, a stand-alone credit: SALDO is −Monto.
                    ' Example: 500 gives ABONO 500, SALDO −500, MOVIMIENTO −500, and the client's
                    ' balance drops by 500. No header table is updated.
                    If Abono = True And Docto_Previo = False Then
                        dr("MOVIMIENTO") = -Monto
                        dr("CABEZA") = True
                        dr("DETALLE") = False
                        dr("REFERENCIA") = Referencia
                        dr("DOCUMENTO") = Documento

                        dr("CARGO") = 0
                        dr("ABONO") = Monto
                        dr("SALDO") = -Monto
                        dr("FECHA_VENC") = FechaVenc
                        cSQL = "UPDATE CLIENTES SET SALDO = SALDO - " & Monto & " WHERE CLAVE=@Cliente"
                        EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Cliente", Cliente))
                    End If

                End If
            End If
        End If

        ' Vendedor may already hold the head's value from the child branches.
        dr("VENDEDOR") = Vendedor
        dr("GENERADO") = Generado
        dr("TCARGO") = Cargo
        dr("TABONO") = Abono
        dr("STATUS") = Status
        dr("SINCRONIZADO") = Sincronizado
        dr("DESCARGADO") = Descargado
        ' Empty strings fall back to the EMPRESA and SUCURSAL values in scope.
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

        dt.Rows.Add(dr)
        cnx2 = New clsConexiones.clsConexiones
        ' Saved with the same connection and transaction as the balance updates above.
        cnx2.GrabarAtomica("CXC", dt, cnl, Trans)
        ' Advances the folio after the save, so the next movement of this concept reads the next
        ' number.
        cSQL = "UPDATE CONCEPTOS_CXC SET FOLIO=FOLIO+1 WHERE CONCEPTO=@Concepto"
        EjecutaSQLParametros(cSQL, cnl, Trans, ParametroTexto("@Concepto", ConceptoCxC))
        dtCetes = New DataTable
        ' Sums SALDO over every active head of the client; children are excluded by CABEZA=1.
        dtCetes = LeerSQLParametros("SELECT  SUM(SALDO) AS SALDOTE  FROM dbo.CXC  WHERE CABEZA=1 AND STATUS='A' AND CLIENTE=@Cliente", cnl, Trans, ParametroTexto("@Cliente", Cliente))

        ' Overwrites the client's SALDO with that sum, replacing the incremental changes made
        ' above. The invariant culture keeps a point as the decimal separator in the SQL text, so
        ' 1234.5 stays 1234.5 on a machine that writes 1234,5.
        EjecutaSQLParametros("Update clientes set saldo= " & Convert.ToString(dtCetes(0)("SALDOTE"), System.Globalization.CultureInfo.InvariantCulture) & " WHERE CLAVE=@Cliente", cnl, Trans, ParametroTexto("@Cliente", Cliente))


        x = 1
        auxOK = True
' Failure codes jump here with auxOK still False, and success arrives with x = 1. This method
' never assigns codes 4 or 5.
Mensajes:
        Select Case x
            Case 1
                auxMensaje = "Movimiento creado con éxito"

            Case 2
                auxMensaje = "Ya existe ese número de referencia."
            Case 3
                auxMensaje = "No se encontro la referencia para agregarle el abono"
            Case 4
                auxMensaje = "El documento ya se encuentra saldado y no se le puede agregar el abono"
            Case 5
                auxMensaje = "El abono a aplicar es mayor que el saldo del documento (Saldo del documento " & Saldo2.ToString("#,##0.00") & ")"
            Case 6
                auxMensaje = "El CLIENTE que se especifico en el abono no es el mismo que del cargo"
            Case 7
                auxMensaje = "No se encontro la referencia para agregarle el cargo"
        End Select


        ' The message text is the only outcome for callers that do not read Ok.
        CreaMovimientoCxCAtomico = auxMensaje
    End Function
    ''' <summary>
    ''' Same creation logic as CreaMovimientoCxCAtomico, run without a transaction and saved with
    ''' Grabar. It does not recompute the client's SALDO from the head rows at the end, so the
    ''' client's balance here moves only by the incremental updates.
    ''' </summary>
    Public Function CreaMovimientoCxC(ByVal cnl As SqlConnection, ConceptoCxC As String, Usuario As String, Cliente As String, Vendedor As String, Fecha As Date, FechaVenc As Date, Generado As Boolean, Monto As Double, Referencia As String, Optional Documento As String = "", Optional Observaciones As String = "", Optional DiasCredito As Integer = 0, Optional Sincronizado As Boolean = False, Optional Descargado As Boolean = False, Optional Status As String = "A", Optional Iva As Double = 0.0, Optional EsBonificacion As Boolean = False, Optional strEmpresa As String = "", Optional strSucursal As String = "", Optional EsNube As Boolean = False, Optional TD As String = "") As String
        Dim cSQL As String
        Dim x As Integer
        Dim cnx As clsConexiones.clsConexiones
        Dim clsTable As clsCrearTablas.clsCrearTablas
        Dim cnx2 As clsConexiones.clsConexiones
        Dim drReader As DataRow
        Dim dtCetes, dtmov As DataTable
        Dim clsMensaje As clsMensaje.clsMensaje
        Dim cSaldado As String

        Dim drMovimiento As SqlDataReader
        Dim cms As SqlCommand
        Dim cms2 As SqlCommand
        Dim cSQL2 As String
        Dim drMovimiento2 As SqlDataReader
        Dim saldoActual, Saldo2 As Double
        Dim IDCabeza As Long
        ' The empty-concept check comes first and shows a message box.
        If ConceptoCxC = "" Then
            CreaMovimientoCxC = "No se ha especificado el cocepto para el movimiento."
            MsgBox("No se ha especificado el cocepto para el movimiento.")
            Exit Function
        End If
        x = 0
        auxOK = False
        clsMensaje = New clsMensaje.clsMensaje
        If Docto_Previo = False Then

        End If
        cnx = New clsConexiones.clsConexiones
        If EsBonificacion = True Then
            ' Plain lookup, so cnl must be open with no pending transaction.
            DatosConcepto(ConceptoCxC, cnl)
        Else
            DatosConcepto(ConceptoCxC, cnl)

        End If

        ' Same concept test as the atomic version; when the concept is absent, the flags from the
        ' last lookup on this instance decide.
        If Cargo = False And Abono = False Then
            CreaMovimientoCxC = "No se ha configurado el concepto " & ConceptoCxC & "."
            clsMensaje.Mensaje("No se ha configurado el concepto " & ConceptoCxC & ".", "", True, False, True)

            Exit Function
        End If

        dtmov = New DataTable


        If Cargo = True And Docto_Previo = False Then
            cSQL = "SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'"
            cms2 = New SqlCommand(cSQL, cnl)
            cms2.Parameters.AddWithValue("@Referencia", If(Referencia, ""))
            drMovimiento2 = cms2.ExecuteReader
            drMovimiento2.Read()
            ' An existing active head for this reference gives code 2.
            If drMovimiento2.HasRows Then
                drMovimiento2.Close()
                x = 2
                GoTo Mensajes
            End If
            drMovimiento2.Close()
        Else
            If Cargo = True And Docto_Previo = True Then
                cSQL = "SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'"
                cms = New SqlCommand(cSQL, cnl)
                cms.Parameters.AddWithValue("@Referencia", If(Referencia, ""))
                drMovimiento = cms.ExecuteReader
                drMovimiento.Read()
                If drMovimiento.HasRows = False Then
                    drMovimiento.Close()
                    x = 7
                    GoTo Mensajes
                End If
                ' The head's TD replaces the caller's, so the header updates follow the head's
                ' document type.
                TD = drMovimiento("TD")
                drMovimiento.Close()

            Else
                If Abono = True And Docto_Previo = True Then
                    cSQL = "SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'"
                    cms = New SqlCommand(cSQL, cnl)
                    cms.Parameters.AddWithValue("@Referencia", If(Referencia, ""))
                    drMovimiento = cms.ExecuteReader
                    drMovimiento.Read()
                    If drMovimiento.HasRows = False Then
                        drMovimiento.Close()
                        x = 3
                        GoTo Mensajes
                    Else

                        ' This comparison does not trim the head's CLIENTE, so a stored key with
                        ' trailing spaces counts as a different client.
                        If Cliente <> drMovimiento("CLIENTE") Then
                            x = 6
                            drMovimiento.Close()
                            GoTo Mensajes
                        Else
                            If drMovimiento("SALDADO") = True Then
                            Else
                                If Monto > drMovimiento("SALDO") Then
                                End If
                            End If
                            TD = drMovimiento("TD")

                            drMovimiento.Close()

                        End If

                    End If

                Else
                    If Abono = True And Docto_Previo = False Then
                        ' Reference and document together identify a duplicate head payment.
                        cSQL = "SELECT * FROM CXC WHERE REFERENCIA=@Referencia and DOCUMENTO=@Documento and CABEZA=1 and status='A'"
                        cms = New SqlCommand(cSQL, cnl)
                        cms.Parameters.AddWithValue("@Referencia", If(Referencia, ""))
                        cms.Parameters.AddWithValue("@Documento", If(Documento, ""))
                        drMovimiento = cms.ExecuteReader
                        drMovimiento.Read()
                        If drMovimiento.HasRows Then
                            drMovimiento.Close()
                            x = 2
                            GoTo Mensajes
                        End If
                        drMovimiento.Close()

                    End If
                End If
            End If
        End If


        clsTable = New clsCrearTablas.clsCrearTablas
        dt = clsTable.TablaCxC
        dr = dt.NewRow
        dr("USUARIO") = Usuario
        dr("CONCEPTO") = ConceptoCxC
        ' Folio is the concept folio read by DatosConcepto, before the increment below.
        dr("FOLIO_CONCEPTO") = Folio
        dr("CLIENTE") = Cliente
        dr("OBSERVACIONES") = Observaciones
        dr("FECHA") = Fecha
        dr("SALDADO") = False
        dr("TANTICIPO") = False
        dr("IVA") = Iva
        dr("TD") = TD
        If Cargo = True And Docto_Previo = False Then

            ' Head charge row: CARGO and SALDO equal Monto.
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
            ' Each UPDATE here commits on its own, since no transaction is attached.
            cSQL = "UPDATE CLIENTES SET SALDO = SALDO + " & Monto & " WHERE CLAVE=@Cliente"
            EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Cliente", Cliente))
            If TD = "F" Then
                cSQL = "Update FACTURAS_CAB set SALDO=" & Monto & ", Cargos = " & Monto & cSaldado & " where REFERENCIA=@Referencia"

                EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
            ElseIf TD = "R" Then
                cSQL = "Update REMISIONES_CAB set SALDO=" & Monto & ", Cargos = " & Monto & cSaldado & ", SALDADO=0 where REFERENCIA=@Referencia"

                EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))

            End If

        Else
            If Cargo = True And Docto_Previo = True Then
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

                cSQL = "SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'"

                dtmov = LeerSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                If dtmov.Rows.Count > 0 Then
                    IDCabeza = dtmov(0)("ID")
                    Vendedor = dtmov(0)("VENDEDOR")
                    ' Same one-decimal rounding as the atomic version: head SALDO −80.02 plus 80
                    ' rounds to 0 and marks the head settled.
                    saldoActual = Math.Round(dtmov(0)("SALDO") + Monto, 1)
                    If saldoActual = 0 Then
                        cSaldado = ", SALDADO=1"
                    Else
                        cSaldado = ", SALDADO=0"
                    End If

                    cSQL = "UPDATE CLIENTES SET SALDO = SALDO + " & Monto & " WHERE CLAVE=@Cliente"
                    EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Cliente", Cliente))
                    ' Adds the child charge to the head's SALDO and CARGO together with the
                    ' settled flag.
                    cSQL = "Update CXC set Saldo = Saldo + " & Monto & ", Cargo = Cargo + " & Monto & cSaldado & " Where ID=" & IDCabeza
                    cnx.EjecutaSQL(cSQL, cnl)
                    If TD = "F" Then
                        cSQL = "Update FACTURAS_CAB set SALDO=SALDO + " & Monto & ", Cargos = Cargos + " & Monto & cSaldado & " where REFERENCIA=@Referencia"
                        EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                    ElseIf TD = "R" Then
                        cSQL = "Update REMISIONES_CAB set SALDO=SALDO + " & Monto & ", Cargos = Cargos + " & Monto & cSaldado & " where REFERENCIA=@Referencia"
                        EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))

                    End If
                End If
            Else
                If Abono = True And Docto_Previo = True Then

                    dr("MOVIMIENTO") = -Monto
                    dr("CABEZA") = False
                    dr("DETALLE") = True
                    dr("CARGO") = 0
                    dr("ABONO") = Monto
                    dr("SALDO") = 0
                    dr("FECHA_VENC") = FechaVenc
                    dr("REFERENCIA") = Referencia
                    dr("DOCUMENTO") = Documento
                    ' Only an active child payment changes balances.
                    If Status = "A" Then
                        cSQL = "SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A'"
                        dtmov = LeerSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                        If dtmov.Rows.Count > 0 Then
                            IDCabeza = dtmov(0)("ID")
                            Vendedor = dtmov(0)("VENDEDOR")

                            Saldo2 = Math.Round(dtmov(0)("SALDO") - Monto, 1)
                            If Saldo2 = 0 Then
                                cSaldado = ", SALDADO=1"
                            Else
                                cSaldado = ", SALDADO=0"
                            End If
                            ' The client's balance falls by the payment amount.
                            cSQL = "UPDATE CLIENTES SET SALDO = SALDO - " & Monto & " WHERE CLAVE=@Cliente"
                            EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Cliente", Cliente))
                            cSQL = "Update CXC set Saldo = Saldo - " & Monto & ", Abono = Abono + " & Monto & cSaldado & " Where ID=" & IDCabeza


                            cnx.EjecutaSQL(cSQL, cnl)
                            If TD = "F" Then
                                cSQL = "Update FACTURAS_CAB set SALDO=SALDO - " & Monto & ", ABONOS=ABONOS + " & Monto & cSaldado & " where REFERENCIA=@Referencia"
                                EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))
                            ElseIf TD = "R" Then
                                cSQL = "Update REMISIONES_CAB set SALDO=SALDO - " & Monto & ", ABONOS=ABONOS + " & Monto & cSaldado & " where REFERENCIA=@Referencia"
                                EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Referencia", Referencia))

                            End If

                        End If
                    End If

                Else
                    If Abono = True And Docto_Previo = False Then
                        ' A stand-alone credit: SALDO −Monto, and no header is touched.
                        dr("MOVIMIENTO") = -Monto
                        dr("CABEZA") = True
                        dr("DETALLE") = False
                        dr("REFERENCIA") = Referencia
                        dr("DOCUMENTO") = Documento

                        dr("CARGO") = 0
                        dr("ABONO") = Monto
                        dr("SALDO") = -Monto
                        dr("FECHA_VENC") = FechaVenc
                        cSQL = "UPDATE CLIENTES SET SALDO = SALDO - " & Monto & " WHERE CLAVE=@Cliente"
                        EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Cliente", Cliente))
                    End If

                End If
            End If
        End If

        ' The common trailing fields are set the same way as in the atomic version.
        dr("VENDEDOR") = Vendedor
        dr("GENERADO") = Generado
        dr("TCARGO") = Cargo
        dr("TABONO") = Abono
        dr("STATUS") = Status
        dr("SINCRONIZADO") = Sincronizado
        dr("DESCARGADO") = Descargado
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

        dt.Rows.Add(dr)
        cnx2 = New clsConexiones.clsConexiones
        ' Grabar gets no transaction, so if it fails, the balance UPDATEs already run stay
        ' applied.
        cnx2.Grabar("CXC", dt, cnl)
        cSQL = "UPDATE CONCEPTOS_CXC SET FOLIO=FOLIO+1 WHERE CONCEPTO=@Concepto"
        ' The folio increment follows the save, as in the atomic version.
        EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Concepto", ConceptoCxC))


        ' Reached only when no validation jump occurred.
        x = 1
        auxOK = True
Mensajes:
        Select Case x
            Case 1
                auxMensaje = "Movimiento creado con éxito"

            Case 2
                auxMensaje = "Ya existe ese número de referencia."
            Case 3
                auxMensaje = "No se encontro la referencia para agregarle el abono"
            Case 4
                auxMensaje = "El documento ya se encuentra saldado y no se le puede agregar el abono"
            Case 5
                auxMensaje = "El abono a aplicar es mayor que el saldo del documento (Saldo del documento " & Saldo2.ToString("#,##0.00") & ")"
            Case 6
                auxMensaje = "El CLIENTE que se especifico en el abono no es el mismo que del cargo"
            Case 7
                auxMensaje = "No se encontro la referencia para agregarle el cargo"
        End Select


        CreaMovimientoCxC = auxMensaje
    End Function

    ''' <summary>
    ''' Adds Monto to the client's SALDO and returns the affected row count; a negative Monto lowers
    ''' it, so −75.5 produces "Saldo=Saldo + -75.5". On an error the message is shown and the
    ''' function returns 0, the default Integer.
    ''' </summary>
    Private Function AfectaSaldoCliente(Cliente As String, Monto As Double, cnl As SqlConnection) As Integer
        Dim cSQL As String
        Dim Qry As SqlCommand
        cSQL = "Update Clientes set Saldo=Saldo + " & Monto.ToString & " where Clave=@Clave"
        Qry = New SqlCommand(cSQL, cnl)
        Qry.Parameters.AddWithValue("@Clave", If(Cliente, ""))
        Try
            AfectaSaldoCliente = Qry.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Edits the amount, dates, IVA, document and notes of one movement inside the caller's
    ''' transaction, and carries the difference to the client, the head and the header. Saldo3 is
    ''' the old amount minus the new one, so a positive Saldo3 means the movement shrank. The result
    ''' is the message text.
    ''' </summary>
    Public Function ModificaMovimientoCxCAtomico(cnl As SqlConnection, trans As SqlTransaction, ID As Long, ConceptoCxC As String, Fecha As Date, Fecha_Venc As Date, Monto As Double, Referencia As String, Documento As String, Optional Observaciones As String = "", Optional IVA As Double = 0.0) As String
        Dim x As Integer = 0
        Dim TAGMov As String
        Dim TD As String
        Dim clsCxC As New clsConexiones.clsConexiones
        Dim cSQL As String
        Dim ReaderMovimiento As SqlDataReader
        Dim cms As SqlCommand
        Dim Cliente As String
        Dim Referencia2 As String
        Dim TBL As DataTable
        Dim Folio As Long
        Dim Prioritario As String
        Dim Monto2 As Double
        Dim Saldo3, MontoOriginal, Saldo As Double
        ' TD is not read from this row; it is filled only from the head, in the branches that look
        ' one up.
        cSQL = "SELECT Cliente, Concepto, Referencia, Documento, Bonificacion, Folio_Concepto, Cargo, Abono, Saldo FROM CxC WHERE ID=" & ID
        cms = New SqlCommand(cSQL, cnl)

        cms.Transaction = trans
        ReaderMovimiento = cms.ExecuteReader
        ReaderMovimiento.Read()
        ' The caller's ConceptoCxC, Referencia and Documento are replaced with the stored values,
        ' so the edit keeps the row's concept and reference and writes its stored Documento back.
        ConceptoCxC = ReaderMovimiento("Concepto")
        Referencia = ReaderMovimiento("Referencia")
        Documento = ReaderMovimiento("Documento")
        Folio = ReaderMovimiento("Folio_Concepto")
        MontoOriginal = ReaderMovimiento("CARGO")
        Monto2 = ReaderMovimiento("ABONO")
        Saldo = ReaderMovimiento("SALDO")
        Cliente = ReaderMovimiento("CLIENTE")
        ReaderMovimiento.Close()
        DatosConceptoAtomico(ConceptoCxC, cnl, trans)

        Dim cSaldado As String
        ' Head charge. Example: CARGO 1000 edited to 800 gives Saldo3 = 200, so SALDO drops by 200
        ' on the row and for the client. The settled test compares the row's SALDO with Saldo3, so
        ' a SALDO of 200 with that edit gives SALDADO=1.
        If Cargo = True And Docto_Previo = False Then
            Saldo3 = MontoOriginal - Monto
            If Saldo - Saldo3 = 0 Then
                cSaldado = ", SALDADO=1 "
            Else
                cSaldado = ", SALDADO=0 "
            End If
            ' yyyyMMdd literals are read the same way by SQL Server whatever its language or
            ' date-format setting.
            Dim cFechaVenta As String = Format(Fecha, "yyyyMMdd")
            Dim cFechaVenc As String = Format(Fecha_Venc, "yyyyMMdd")
            ' On a head charge, CARGO and MOVIMIENTO become the new amount and SALDO drops by the
            ' difference on this same row.
            cSQL = "Update CXC set Cargo = " & Monto & ", Movimiento=" & Monto & ", Saldo= Saldo - " & Saldo3 & ", Documento=@Documento, Iva= " & IVA & ", Fecha='" & cFechaVenta & "' , Fecha_venc='" & cFechaVenc & "', Observaciones=@Observaciones, Sincronizado=0 Where ID=" & ID
            EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Documento", Documento), ParametroTexto("@Observaciones", Observaciones))
            cSQL = "Update CLIENTES set  SALDO=SALDO - " & Saldo3 & " WHERE CLAVE=@Cliente"
            EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Cliente", Cliente))

            If TD = "R" Then
                cSQL = "Update REMISIONES_CAB set SALDO=SALDO - " & Saldo3 & ", CARGOS=CARGOS - " & Saldo3 & cSaldado & " where REFERENCIA=@Referencia"
                EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Referencia", Referencia))
            ElseIf TD = "F" Then
                cSQL = "Update Facturas_CAB set SALDO=SALDO - " & Saldo3 & ", CARGOS=CARGOS - " & Saldo3 & cSaldado & " where REFERENCIA=@Referencia"
                EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Referencia", Referencia))
            End If
            ' TAGMov is a String, so this stores "1"; the Select Case below compares it with
            ' numeric labels after conversion.
            TAGMov = 1
        Else
            ' Child charge edit: the row keeps its own SALDO, and the difference is taken from the
            ' head's SALDO and CARGO. Example: a child of 300 edited to 250 gives Saldo3 = 50, so
            ' the head's SALDO and CARGO and the client's SALDO each drop by 50.
            If Cargo = True And Docto_Previo = True Then
                ' The head is found by reference and client; TBL(0)(0) is SALDO and TBL(0)(1) is
                ' TD. Without a head, the indexing throws.
                TBL = LeerSQLParametros("SELECT SALDO, TD FROM CXC WHERE REFERENCIA=@Referencia AND CABEZA=1 AND CLIENTE=@Cliente", cnl, trans, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))
                Saldo = TBL(0)(0)
                TD = TBL(0)(1)
                Saldo3 = MontoOriginal - Monto
                If Saldo - Saldo3 = 0 Then
                    cSaldado = ", SALDADO=1 "
                Else
                    cSaldado = ", SALDADO=0 "
                End If


                Dim cFechaVenta As String = Format(Fecha, "yyyyMMdd")
                Dim cFechaVenc As String = Format(Fecha_Venc, "yyyyMMdd")
                ' The child row gets the new amount, but its SALDO is left unchanged.
                cSQL = "Update CXC set Cargo = " & Monto & ", Movimiento=" & Monto & ", Documento=@Documento, Iva= " & IVA & ", Fecha='" & cFechaVenta & "' , Fecha_venc='" & cFechaVenc & "', Observaciones=@Observaciones, Sincronizado=0 Where ID=" & ID
                EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Documento", Documento), ParametroTexto("@Observaciones", Observaciones))

                cSQL = "Update CLIENTES set  SALDO=SALDO - " & Saldo3 & " WHERE CLAVE=@Cliente"
                EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Cliente", Cliente))


                ' The head's CARGO and SALDO move together by the difference.
                cSQL = "Update CXC set SALDO=SALDO - " & Saldo3 & ", CARGO=CARGO - " & Saldo3 & " where REFERENCIA=@Referencia  and cabeza=1 and cliente=@Cliente"
                EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))

                If TD = "R" Then
                    cSQL = "Update REMISIONES_CAB set SALDO=SALDO - " & Saldo3 & ", CARGOS=CARGOS - " & Saldo3 & cSaldado & " where REFERENCIA=@Referencia"
                    EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Referencia", Referencia))
                ElseIf TD = "F" Then
                    cSQL = "Update Facturas_CAB set SALDO=SALDO - " & Saldo3 & ", CARGOS=CARGOS - " & Saldo3 & cSaldado & " where REFERENCIA=@Referencia"
                    EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Referencia", Referencia))

                End If
                TAGMov = 1


            Else
                ' Head payment edit: Saldo3 = old ABONO − new ABONO, added back to SALDO. Example:
                ' 300 edited to 250 gives 50, so a row SALDO of −300 becomes −250 and the client's
                ' balance rises by 50.
                If Abono = True And Docto_Previo = False Then
                    Saldo3 = Monto2 - Monto
                    If Saldo + Saldo3 = 0 Then
                        cSaldado = ", SALDADO=1 "
                    Else
                        cSaldado = ", SALDADO=0 "
                    End If
                    Dim cFechaVenta As String = Format(Fecha, "yyyyMMdd")
                    Dim cFechaVenc As String = Format(Fecha_Venc, "yyyyMMdd")
                    ' MOVIMIENTO is written negative for payments, matching how they are created.
                    cSQL = "Update CXC set Abono = " & Monto & ", Movimiento=" & -Monto & ", Saldo= Saldo + " & Saldo3 & ",Documento=@Documento, Iva= " & IVA & ", Fecha='" & cFechaVenta & "' , Fecha_venc='" & cFechaVenc & "', Observaciones=@Observaciones, Sincronizado=0 Where ID=" & ID

                    EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Documento", Documento), ParametroTexto("@Observaciones", Observaciones))

                    cSQL = "Update CLIENTES set SALDO=SALDO + " & Saldo3 & " WHERE CLAVE=@Cliente"
                    EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Cliente", Cliente))

                    If TD = "R" Then
                        cSQL = "Update REMISIONES_CAB set SALDO=SALDO + " & Saldo3 & ", ABONOS=ABONOS - " & Saldo3 & cSaldado & " where REFERENCIA=@Referencia"
                        EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Referencia", Referencia))
                    ElseIf TD = "F" Then
                        cSQL = "Update Facturas_CAB set SALDO=SALDO + " & Saldo3 & ", ABONOS=ABONOS - " & Saldo3 & cSaldado & " where REFERENCIA=@Referencia"
                        EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Referencia", Referencia))
                    End If
                    TAGMov = 1

                Else
                    ' Child payment edit. Example: a head SALDO of 100 after a 300 payment, with
                    ' the payment edited to 350, gives Saldo3 = −50. The head's SALDO becomes 50
                    ' and its ABONO rises by 50. SALDADO is set only if 100 + (−50) is exactly 0.
                    If Abono = True And Docto_Previo = True Then
                        TBL = LeerSQLParametros("SELECT SALDO, TD FROM CXC WHERE REFERENCIA=@Referencia AND CABEZA=1 AND CLIENTE=@Cliente", cnl, trans, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))

                        Saldo = TBL(0)(0)
                        TD = TBL(0)(1)
                        Saldo3 = Monto2 - Monto
                        If Saldo + Saldo3 = 0 Then
                            cSaldado = ", SALDADO=1 "
                        Else
                            cSaldado = ", SALDADO=0 "
                        End If
                        Dim cFechaVenta As String = Format(Fecha, "yyyyMMdd")
                        Dim cFechaVenc As String = Format(Fecha_Venc, "yyyyMMdd")
                        cSQL = "Update CXC set Abono = " & Monto & ", Movimiento=" & -Monto & ", Documento=@Documento, Iva= " & IVA & ", Fecha='" & cFechaVenta & "' , Fecha_venc='" & cFechaVenc & "', Observaciones=@Observaciones, Sincronizado=0 Where ID=" & ID
                        EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Documento", Documento), ParametroTexto("@Observaciones", Observaciones))
                        cSQL = "Update CLIENTES set SALDO=SALDO + " & Saldo3 & " WHERE CLAVE=@Cliente"
                        EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Cliente", Cliente))
                        ' Subtracting a negative Saldo3 raises the head's ABONO, and a positive
                        ' one lowers it.
                        cSQL = "Update CXC set  SALDO=SALDO + " & Saldo3 & ", ABONO=ABONO - " & Saldo3 & cSaldado & " where REFERENCIA=@Referencia and cabeza=1 and cliente=@Cliente"
                        EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))

                        If TD = "R" Then
                            cSQL = "Update REMISIONES_CAB set SALDO=SALDO + " & Saldo3 & ", ABONOS=ABONOS - " & Saldo3 & "" & cSaldado & " where REFERENCIA=@Referencia"
                            EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Referencia", Referencia))
                        ElseIf TD = "F" Then
                            cSQL = "Update Facturas_CAB set SALDO=SALDO + " & Saldo3 & ", ABONOS=ABONOS - " & Saldo3 & "" & cSaldado & " where REFERENCIA=@Referencia"
                            EjecutaSQLParametros(cSQL, cnl, trans, ParametroTexto("@Referencia", Referencia))

                        End If

                        TAGMov = 1

                    End If
                End If
            End If
        End If
        ' Every branch that runs assigns code 1 here.
        Select Case TAGMov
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
                auxMensaje = "El cliente que se especifico en el abono no es el mismo que del cargo."

        End Select
        ' The returned string is the message text, also left in Mensaje.
        TAGMov = auxMensaje

        ModificaMovimientoCxCAtomico = TAGMov
    End Function

    ''' <summary>
    ''' Opens frmMovimientosCxC modally with a client preset; unlike CrearMovimiento, it never
    ''' consults Conf.ini.
    ''' </summary>
    Public Sub CreaCxC(Optional ByVal Cliente As String = "")
        Dim fMCxC As New frmMovimientosCxC
        fMCxC.Cliente = Cliente
        fMCxC.ShowDialog()
        fMCxC = Nothing
    End Sub
    ''' <summary>
    ''' Sets a movement's status and notes on its own connection. When the status becomes A, the
    ''' movement's ABONO is applied again to the client's active head and taken off the client's
    ''' SALDO. Returns 0 when the connection cannot be opened and 1 once every statement has run.
    ''' </summary>
    Public Function ActualizaStatus(ByVal ID As Long, ByVal Status As String, ByVal Observaciones As String, Optional ByVal Sincronizado As Integer = 0) As Integer
        ActualizaStatus = 0
        Dim cnx As New clsConexiones.clsConexiones
        Dim cms As SqlCommand
        Dim cms2 As SqlCommand

        Dim cSQL As String
        Dim cnl As New SqlConnection
        Dim Status2 As String
        Dim condition As Boolean
        Dim drReferencia As DataRow
        Dim TBLREF As DataTable
        Dim SALDO, ABONO As Double
        Dim Cliente, Referencia, query3 As String
        If cnx.Conexion(cnl) = False Then
            Exit Function
        End If
        ' If no row has this ID, Rows(0) throws.
        TBLREF = cnx.LeerSQL("SELECT CLIENTE, ABONO, REFERENCIA FROM CXC WHERE ID=" & ID, cnl)
        drReferencia = TBLREF.Rows(0)
        ABONO = drReferencia.Item("ABONO")
        Cliente = drReferencia.Item("CLIENTE")
        Referencia = drReferencia.Item("REFERENCIA")
        ' The status is written before the head lookup, without a transaction, so it stays even if
        ' a later statement fails.
        cSQL = "Update CXC set Status=@Status, observaciones=@Observaciones, sincronizado=" & Sincronizado & " where ID=" & ID
        EjecutaSQLParametros(cSQL, cnl, Nothing, ParametroTexto("@Status", Status), ParametroTexto("@Observaciones", Observaciones))
        If Status = "A" Then   ' Se activo de nuevo

            TBLREF = LeerSQLParametros("SELECT * FROM CXC WHERE REFERENCIA=@Referencia and cabeza=1 and status='A' AND CLIENTE=@Cliente", cnl, Nothing, ParametroTexto("@Referencia", Referencia), ParametroTexto("@Cliente", Cliente))
            condition = TBLREF.Rows.Count > 0
            If condition Then
                drReferencia = TBLREF.Rows(0)
                ' ID now refers to the head; the movement's own ID is not used again after the
                ' status update.
                ID = drReferencia.Item("ID")
                ' These changes stay in the in-memory DataRow and feed only the settled test; the
                ' database sees only the UPDATE below.
                drReferencia.Item("SALDO") = drReferencia.Item("SALDO") - ABONO
                drReferencia.Item("ABONO") = drReferencia.Item("ABONO") + ABONO
                If drReferencia.Item("SALDO") = 0 Then
                    drReferencia.Item("SALDADO") = True
                Else
                    drReferencia.Item("SALDADO") = False
                End If

                ' Uses a tolerance of ±0.001 rather than exact zero. Example: head SALDO 150 and
                ' ABONO 150 give 0, so Saldado=1 is appended. With a remainder of 0.5, query3
                ' stays unset and SALDADO is not changed in the database.
                If drReferencia.Item("SALDO") > -0.001 And drReferencia.Item("SALDO") < 0.001 Then
                    query3 = " , Saldado=1"
                End If
                ' query3 is still Nothing when the tolerance test fails, and concatenating it adds
                ' nothing.
                cSQL = "Update CXC set Saldo = Saldo - " & ABONO & ", Abono = Abono + " & ABONO & query3 & " Where ID=" & ID


                cnx.EjecutaSQL(cSQL, cnl)
                ' A negative amount lowers the client's SALDO by the re-applied payment.
                AfectaSaldoCliente(Cliente, -ABONO, cnl)
            End If


        End If

        cnl.Close()
        ' Reached only when no statement threw.
        ActualizaStatus = 1
    End Function

    ''' <summary>
    ''' Builds a parameter whose value is never Nothing: a Nothing string becomes an empty string,
    ''' so no DBNull is sent and the parameter type is inferred from a String.
    ''' </summary>
    Private Function ParametroTexto(Nombre As String, Valor As String) As SqlParameter
        Return New SqlParameter(Nombre, CObj(If(Valor, "")))
    End Function

    ''' <summary>
    ''' Runs a parameterised SELECT into a new DataTable. SqlDataAdapter.Fill opens a closed
    ''' connection and closes it again, and leaves an open one open.
    ''' </summary>
    Private Function LeerSQLParametros(cSQL As String, cnl As SqlConnection, trans As SqlTransaction, ParamArray Parametros() As SqlParameter) As DataTable
        Dim cms As New SqlCommand(cSQL, cnl)
        Dim Tabla As New DataTable
        ' trans may be Nothing for untransacted reads. When the connection has a pending
        ' transaction, the command must carry it or the read fails.
        cms.Transaction = trans
        cms.Parameters.AddRange(Parametros)
        Using da As New SqlDataAdapter(cms)
            da.Fill(Tabla)
        End Using
        Return Tabla
    End Function

    ''' <summary>
    ''' Runs a parameterised statement with the same transaction rule as the reader and returns the
    ''' affected row count.
    ''' </summary>
    Private Function EjecutaSQLParametros(cSQL As String, cnl As SqlConnection, trans As SqlTransaction, ParamArray Parametros() As SqlParameter) As Integer
        Dim cms As New SqlCommand(cSQL, cnl)
        cms.Transaction = trans
        cms.Parameters.AddRange(Parametros)
        Return cms.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' Runs DatosINI when the object is created, before any other member can be called.
    ''' </summary>
    Public Sub New()
        DatosINI()

    End Sub
End Class
