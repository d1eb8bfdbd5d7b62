' Dialog that records whether a settlement is cash or not and, when the receivables option is
' chosen, which concept applies. Loading fills the concept list from the database, and the
' receivables option shows or hides it. Accepting validates the choice, writes the public fields
' and closes, so the caller reads them after the dialog returns.
Imports clsConexiones.clsConexiones

Public Class frmFormaDevolucion

    ''' <summary>
    ''' Becomes True only on an accept with optContado checked.
    ''' </summary>
    Public Contado As Boolean

    ''' <summary>
    ''' Becomes True on any accept where optContado is not checked, so each accept sets exactly one
    ''' flag.
    ''' </summary>
    Public Credito As Boolean

    Public Concepto As String

    Private Sub frmFormaDevolucion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim mConexiones As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        Dim Tabla As DataTable
        Dim Fila As DataRow

        ' Without a connection the list stays empty, and accepting with optAfectaCxC checked can
        ' never pass.
        If Not mConexiones.Conexion(Conn) Then
            Exit Sub
        End If

        Tabla = New DataTable
        ' Only rows with REQUIERE_PREVIO 0 and ABONO 1 are offered.
        Tabla = mConexiones.LeerSQL("SELECT * FROM CONCEPTOS_CXC WHERE REQUIERE_PREVIO=0  AND ABONO=1", Conn)

        Me.cboConceptoCxC.Items.Clear()
        For Each Fila In Tabla.Rows
            Me.cboConceptoCxC.Items.Add(Fila("CONCEPTO"))
        Next

        Tabla = Nothing
        Conn.Close()
    End Sub

    Private Sub optAfectaCxC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAfectaCxC.CheckedChanged
        Me.lblConcepto.Visible = Me.optAfectaCxC.Checked
        Me.cboConceptoCxC.Visible = Me.optAfectaCxC.Checked
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        If Me.optAfectaCxC.Checked Then
            If Me.cboConceptoCxC.SelectedIndex = -1 Then
                MsgBox("Debes especificar el concepto del Abono")
                ' Clearing DialogResult keeps the dialog open so a concept can be chosen.
                Me.DialogResult = DialogResult.None
                Me.cboConceptoCxC.Focus()
                Exit Sub
            End If
        End If

        If Me.optContado.Checked Then
            Me.Contado = True
        Else
            Me.Credito = True
        End If

        ' Copied even while the combo is hidden, so it may hold an empty string.
        Me.Concepto = Me.cboConceptoCxC.Text

        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' Leaves Contado, Credito and Concepto unchanged.
        Me.Close()
    End Sub
End Class
