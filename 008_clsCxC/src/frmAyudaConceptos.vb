' Shows a pick list of accounts-receivable concepts and hands the chosen code back to the code
' that opened the form. The caller sets RequierePrevio before the form loads. Load uses it to
' query CONCEPTOS_CXC for concepts with that REQUIERE_PREVIO value and SE_GENERA=0, and fills
' lstNotas with the results. Accept, double-click and Enter all go through Seleccionar, which
' stores the selected concept in Concepto, sets Ok and closes the form. Timer1 preselects the
' first row once the list has items.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient

Public Class frmAyudaConceptos

    Public Ok As Boolean
    Public Concepto As String
    ''' <summary>
    ''' Read only in Load, so it must be set before the form is shown.
    ''' </summary>
    Public RequierePrevio As Boolean
    Public Empresa As String

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click

        ' Ok False tells the caller that no concept was chosen; the form is not closed here.
        Ok = False

    End Sub

    Private Sub frmAyudaConceptos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSQL As String
        If RequierePrevio Then
            strSQL = "SELECT CONCEPTO, DESCRIPCION, CARGO, ABONO FROM CONCEPTOS_CXC WHERE REQUIERE_PREVIO=1 AND SE_GENERA=0 "
        Else
            strSQL = "SELECT CONCEPTO, DESCRIPCION, CARGO, ABONO FROM CONCEPTOS_CXC WHERE REQUIERE_PREVIO=0 AND SE_GENERA=0 "
        End If
        strSQL += " ORDER BY CONCEPTO "

        With Me.lstNotas
            .View = View.Details
            .GridLines = True
            .FullRowSelect = True
            .Columns.Add("CONCEPTO", 70)
            .Columns.Add("DESCRIPCION", 250)
        End With

        Dim clsCnn As New clsConexiones.clsConexiones
        Dim cnnConexion As New SqlConnection

        ' If the connection fails, the list stays empty and Timer1 then keeps Accept disabled.
        If Not clsCnn.Conexion(cnnConexion) Then Exit Sub

        Dim dtsTemp As New DataTable

        dtsTemp = clsCnn.LeerSQL(strSQL, cnnConexion)

        cnnConexion.Close()

        If dtsTemp.Rows.Count = 0 Then
            modCxC.Mensaje.Mensaje("No se encontraron conceptos de CxC.", "", True, False, True)
            Return
        End If

        ' Only elements 0 and 1 are filled, matching the two columns for concept and description.
        Dim arrSubitems(8) As String

        Dim intContador As Integer = 1
        For Each row As DataRow In dtsTemp.Rows
            arrSubitems(0) = row("CONCEPTO")
            arrSubitems(1) = row("DESCRIPCION")


            ' Image index 0 marks charge concepts and 1 marks credit ones. A row with both flags
            ' counts as a charge, and a row with neither flag is not listed.
            If row("CARGO") = True Then
                Dim lvtNotas As New ListViewItem(arrSubitems, 0)
                lstNotas.Items.Add(lvtNotas)
            ElseIf row("ABONO") = True Then
                Dim lvtNotas As New ListViewItem(arrSubitems, 1)
                lstNotas.Items.Add(lvtNotas)
            End If


        Next

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Seleccionar()

    End Sub

    Private Sub Seleccionar()
        ' With nothing selected, the form stays open and Ok keeps its current value.
        If Me.lstNotas.SelectedItems.Count = 0 Then
            Exit Sub
        Else
            Me.Concepto = Me.lstNotas.SelectedItems(0).SubItems(0).Text
            Me.Ok = True
            Me.Close()
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Me.lstNotas.Items.Count = 0 Then
            Me.btnAceptar.Enabled = False
            Exit Sub
        End If

        ' The timer stops on the first tick that finds items, so the preselection happens only
        ' once and later user choices are not overwritten.
        Me.Timer1.Enabled = False
        Me.lstNotas.Items(0).Selected = True
        Me.lstNotas.Focus()
    End Sub

    Private Sub lstNotas_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstNotas.DoubleClick
        Seleccionar()
    End Sub

    Private Sub lstNotas_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstNotas.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            ' Handled keeps the Enter keystroke from further default processing.
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub lstNotas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstNotas.SelectedIndexChanged

    End Sub
End Class
