' Form for creating or editing one row of the CONCEPTOS_CXC table. The caller sets Editar and
' Concepto before showing it; on load, an edit reads that row into the controls and keeps its
' Folio. Accepting validates the fields and builds a one-row table, then either inserts it or
' modifies the existing row by CONCEPTO. If the save returns 1 and the concept uses the cash
' drawer, a matching FORMAS_PAGO row is also inserted. Leaving the key field checks for a
' duplicate and enables or disables the accept button.
Imports ClassLibrary1.UserControl1
Imports System.Data.SqlClient
Public Class frmConceptosCxC
    Public Editar As Boolean 'Para saber si se esta editando el concepto
    Public Ok As Boolean 'Para saber si se grabó el concepto
    Public Concepto As String 'concepto a editar
    ''' <summary>
    ''' Stays 0 for a new concept, because the save then writes a fixed 1 instead of this value.
    ''' </summary>
    Private Folio As Long 'Si se edita un concepto, obtiene el folio y lo da como valor predeterminado

    Private Sub frmConceptosCxC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True 'El enter se comportará también como tab
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmConceptosCxC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Editar and Concepto must be set before the form loads. Otherwise it opens blank for a
        ' new concept.
        If Editar = True Then 'Si se esta editando, lee el concepto de la tabla y muestra los datos correspondientes 
            Dim conn As New clsConexiones.clsConexiones
            Dim cn As New SqlConnection

            ' If the connection fails, the form just stays empty and shows nothing.
            If conn.Conexion(cn) = False Then
                Exit Sub
            End If
            ' Single quotes are doubled so the value stays inside the SQL literal. For example,
            ' O'X is sent as 'O''X'.
            Dim dt As DataTable = conn.LeerSQL("SELECT * FROM CONCEPTOS_CXC WHERE CONCEPTO='" & Replace(Concepto, "'", "''") & "'", cn)
            cn.Close()
            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)
                txtConcepto.Texto = CStr(dr("CONCEPTO"))
                ' The key is locked because the update finds the row by the CONCEPTO value, so a
                ' changed key would point at a different row.
                txtConcepto.Enabled = False
                txtDescripcion.Texto = CStr(dr("DESCRIPCION"))
                ' Only CARGO is read. Abono is chosen whenever CARGO is false, and the ABONO
                ' column is ignored.
                If dr("CARGO") = True Then
                    optCargo.Checked = True
                Else
                    optAbono.Checked = True
                End If
                chkPrevio.Checked = CBool(dr("REQUIERE_PREVIO"))
                chkAuto.Checked = CBool(dr("SE_GENERA"))
                Folio = CLng(dr("FOLIO"))
                chkCajon.Checked = CBool(dr("CAJON"))
            End If 'If dt.Rows.Count > 0 Then
        End If 'If Editar = True Then
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Validation stops at the first empty field. Clear removes any marker left by an earlier
        ' attempt.
        If Len(txtConcepto.Texto) = 0 Then
            ErrorProvider1.SetError(txtConcepto, "Debes la clave del concepto.")
            txtConcepto.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If 'If txtConcepto.Texto = "" Then

        If Len(txtDescripcion.Texto) = 0 Then
            ErrorProvider1.SetError(txtDescripcion, "Debes la descripción del concepto.")
            txtDescripcion.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If 'If txtDescripcion.Texto = "" Then

        Dim conn As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection

        If conn.Conexion(cn) = False Then
            Exit Sub
        End If
        Dim crear As New clsCrearTablas.clsCrearTablas
        ' The new row is added to the table returned by ConceptosCxC, and that table is what
        ' Grabar or Modificar receives.
        Dim Tabla As DataTable = crear.ConceptosCxC()
        Dim fila As DataRow = Tabla.NewRow
        fila("CONCEPTO") = txtConcepto.Texto
        fila("DESCRIPCION") = txtDescripcion.Texto
        ' CARGO and ABONO are always written as opposites of each other.
        If optCargo.Checked = True Then
            fila("CARGO") = True
            fila("ABONO") = False
        Else
            fila("CARGO") = False
            fila("ABONO") = True
        End If
        fila("REQUIERE_PREVIO") = chkPrevio.Checked
        If chkAuto.Checked = True Then
            fila("SE_GENERA") = True
        Else
            fila("SE_GENERA") = False
        End If
        fila("CAJON") = chkCajon.Checked

        ' New concepts always get folio 1. Edits write back the folio read on load.
        If Editar = False Then
            fila("FOLIO") = 1 'En lo que hacemos el cambio de folios, ponemos siempre 1
        Else
            fila("FOLIO") = Folio
        End If

        Tabla.Rows.Add(fila)

        Dim res As Integer

        If Editar = True Then
            ' The row to update is found by the CONCEPTO column equal to the typed key.
            res = conn.Modificar(Tabla, "CONCEPTOS_CXC", "CONCEPTO", txtConcepto.Texto, cn, True, False)
        Else
            res = conn.Grabar("CONCEPTOS_CXC", Tabla, cn)
        End If

        ' A result of 1 counts as success. The lookup by CLAVE first means saving again does not
        ' insert a second payment form for the same concept.
        If res = 1 AndAlso chkCajon.Checked = True Then 'Si afecta el cajón, debe crear una forma de pago
            Dim sSql As String = "SELECT * FROM FORMAS_PAGO WHERE CLAVE='" & Replace(txtConcepto.Texto, "'", "''") & "'"
            Tabla = conn.LeerSQL(sSql, cn)
            If Tabla.Rows.Count = 0 Then
                sSql = "INSERT INTO FORMAS_PAGO (CLAVE, DESCRIPCION, TIPO, EQUIVALENCIA, PRIORIDAD, COMISION) VALUES ('" & Replace(txtConcepto.Texto, "'", "''") & "','" & Replace(txtDescripcion.Texto, "'", "''") & "','I',1,0,0)"
                conn.EjecutaSQL(sSql, cn)
            End If
        End If

        ' The save and the payment-form step share this one connection, so it is closed only after
        ' both are done.
        cn.Close()

        If res = 1 Then
            modGlobal.Mensaje.Mensaje("Concepto Registrado/Editado con éxito", "", True, False, True)
        End If

        ' After a successful save the button stays disabled, so the same row cannot be sent twice.
        btnAceptar.Enabled = (res <> 1)
    End Sub

    Private Sub optCargo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCargo.CheckedChanged
        ' Choosing Cargo clears and locks the drawer option, so only Abono concepts can affect the
        ' drawer. Going back to Abono unlocks it but leaves it unchecked.
        If optCargo.Checked = True Then
            chkCajon.Enabled = False
            chkCajon.Checked = False
        End If
    End Sub

    Private Sub optAbono_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAbono.CheckedChanged
        If optAbono.Checked = True Then
            chkCajon.Enabled = True
        End If
    End Sub

    Private Sub txtConcepto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtConcepto.Load

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the key field; an empty key is skipped. An existing concept shows a
    ''' warning and disables accepting, while a new key enables it again. Whether the connection
    ''' opened is not checked here.
    ''' </summary>
    Private Sub txtConcepto_txtLostFocus() Handles txtConcepto.txtLostFocus
        If txtConcepto.Texto = "" Then
            Exit Sub
        End If

        Dim conn As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection

        conn.Conexion(cn)
        Dim dt As New DataTable
        dt = conn.LeerSQL("SELECT * FROM CONCEPTOS_CXC WHERE CONCEPTO='" & Replace(txtConcepto.Texto, "'", "''") & "'", cn)
        cn.Close()
        If dt.Rows.Count > 0 Then
            modGlobal.Mensaje.Mensaje("El concepto " & txtConcepto.Texto & " ya existe en el catálogo de conceptos", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            btnAceptar.Enabled = True
        End If
    End Sub
End Class
