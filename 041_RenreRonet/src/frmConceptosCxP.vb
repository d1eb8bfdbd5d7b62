''' <summary>
''' Dialog for creating or editing an accounts-payable concept: a key, a description, a
''' charge-or-credit choice and two flags, all stored in table CONCEPTOS_CXP. The caller sets Editar
''' and Concepto before showing it; when editing, Load reads that concept's row into the controls
''' and keeps its FOLIO. Accept validates the two text fields, builds a one-row table and either
''' updates the row keyed by CONCEPTO or inserts a new one. Each database step opens its own
''' connection and closes it once the call returns.
''' </summary>
Public Class frmConceptosCxP
    Public Editar As Boolean
    Public Ok As Boolean
    Public Concepto As String
    Private Folio As Long

    Private Sub frmConceptosCxP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter is swallowed and replaced by a Tab keystroke, so Enter moves focus to the next
        ' control.
        If e.KeyChar.ToString = Chr(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmConceptosCxP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Editar = True Then
            Dim clsConCxP As New clsConexiones.clsConexiones
            Dim Conn As New SqlClient.SqlConnection
            ' If no connection can be made, the form opens with empty controls and no message.
            If clsConCxP.Conexion(Conn) = False Then
                Exit Sub
            End If

            Dim dt As DataTable
            Dim dr As DataRow
            ' Single quotes are doubled so the key stays one SQL literal, e.g. O'B becomes 'O''B'.
            dt = clsConCxP.LeerSQL("SELECT * FROM CONCEPTOS_CXP WHERE CONCEPTO='" & Replace(Concepto, "'", "''") & "'", Conn)
            Conn.Close()
            If dt.Rows.Count > 0 Then
                dr = dt.Rows(0)
                With dr
                    txtConcepto.Texto = .Item("CONCEPTO")
                    ' The key is locked because the update finds the row by this value.
                    txtConcepto.Enabled = False
                    txtDescripcion.Texto = .Item("DESCRIPCION")
                    ' Only CARGO is read; a false CARGO is shown as a credit (abono).
                    If .Item("CARGO") = True Then
                        optCargo.Checked = True
                    Else
                        optAbono.Checked = True
                    End If

                    ' These flags are only ever set here, so unchecked rows keep the designer
                    ' defaults.
                    If .Item("REQUIERE_PREVIO") = True Then
                        chkPrevio.Checked = True
                    End If

                    If .Item("SE_GENERA") = True Then
                        chkAuto.Checked = True
                    End If
                    ' The folio is kept so that saving an edit writes it back unchanged.
                    Folio = .Item("FOLIO")

                End With
            End If
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' The key is checked before the description, and focus goes to the first empty field.
        If Len(txtConcepto.Texto) = 0 Then
            ErrorProvider1.SetError(txtConcepto, "Debes especificar la clave del concepto.")
            txtConcepto.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        If Len(txtDescripcion.Texto) = 0 Then
            ErrorProvider1.SetError(txtDescripcion, "Debes especificar la descripción del concepto.")
            txtDescripcion.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        Dim clsConCxP As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        If clsConCxP.Conexion(Conn) = False Then
            Exit Sub
        End If

        Dim clsTablasCxP As New clsCrearTablas.clsCrearTablas
        Dim dtConcepto As DataTable = clsTablasCxP.ConceptosCxP
        Dim dr As DataRow = dtConcepto.NewRow
        With dr
            .Item("CONCEPTO") = txtConcepto.Texto
            .Item("DESCRIPCION") = txtDescripcion.Texto
            ' CARGO and ABONO are always written as opposites.
            If optCargo.Checked = True Then
                .Item("CARGO") = True
                .Item("ABONO") = False
            Else
                .Item("CARGO") = False
                .Item("ABONO") = True
            End If
            .Item("REQUIERE_PREVIO") = chkPrevio.Checked
            If chkAuto.Checked = True Then
                .Item("SE_GENERA") = True
            Else
                .Item("SE_GENERA") = False
            End If

            If Editar = False Then
                ' New concepts start their folio at 1.
                .Item("FOLIO") = 1
            Else
                .Item("FOLIO") = Folio
            End If
        End With
        dtConcepto.Rows.Add(dr)

        Dim Resp As Integer
        If Editar = True Then
            Resp = clsConCxP.Modificar(dtConcepto, "CONCEPTOS_CXP", "CONCEPTO", txtConcepto.Texto, Conn, True, False)
        Else
            Resp = clsConCxP.Grabar("CONCEPTOS_CXP", dtConcepto, Conn)
        End If
        Conn.Close()
        ' Only a result of 1 counts as success; on success the button is disabled so the same row
        ' is not saved again.
        If Resp = 1 Then
            Mensaje.Mensaje("Concepto Registrado/Editado con éxito", "", True, False, True)
            btnAceptar.Enabled = False
        End If

    End Sub
End Class
