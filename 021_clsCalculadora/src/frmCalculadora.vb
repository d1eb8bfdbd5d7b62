''' <summary>
''' A calculator form that evaluates left to right as the user types, logs each number and running
''' result as rows of a one-column DataTable shown in Grid, and converts the final display into
''' modulo.auxValorDbl. The digit, operator, point and space buttons only append a character to
''' txtTotal, and all parsing happens in txtTotal_TextChanged. That parsing is driven by flag (0
''' fresh, 1 typing a number, 2 just after an operator or result), by cmd (pending operator: 1 +, 2
''' -, 3 *, 4 /, 0 none) and by chtext, which stops the handler from reprocessing its own edits.
''' Aceptar converts the text and closes the form, and Limpiar resets the state and the log.
''' </summary>
Public Class frmCalculadora

    ''' <summary>
    ''' Each append raises TextChanged, which decides what the new character means.
    ''' </summary>
    Private Sub Command10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command10.Click
        txtTotal.Text = txtTotal.Text & "0"
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        txtTotal.Text = txtTotal.Text & "1"
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        txtTotal.Text = txtTotal.Text & "2"
    End Sub

    Private Sub Command3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command3.Click
        txtTotal.Text = txtTotal.Text & "3"
    End Sub

    Private Sub Command4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command4.Click
        txtTotal.Text = txtTotal.Text & "4"
    End Sub

    Private Sub Command5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command5.Click
        txtTotal.Text = txtTotal.Text & "5"
    End Sub

    Private Sub Command6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command6.Click
        txtTotal.Text = txtTotal.Text & "6"
    End Sub

    Private Sub Command7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command7.Click
        txtTotal.Text = txtTotal.Text & "7"
    End Sub

    Private Sub Command8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command8.Click
        txtTotal.Text = txtTotal.Text & "8"
    End Sub

    Private Sub Command9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command9.Click
        txtTotal.Text = txtTotal.Text & "9"
    End Sub

    Private Sub Comand16_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Comand16.Click
        txtTotal.Text = txtTotal.Text & "/"
    End Sub

    Private Sub Command17_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command17.Click
        txtTotal.Text = txtTotal.Text & "*"
    End Sub

    Private Sub Command18_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command18.Click
        txtTotal.Text = txtTotal.Text & "-"
    End Sub

    Private Sub Command13_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command13.Click
        txtTotal.Text = txtTotal.Text & "."
    End Sub

    Private Sub Command12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command12.Click
        txtTotal.Text = txtTotal.Text & " "
    End Sub

    ''' <summary>
    ''' Enter appends a space, which TextChanged treats like an equals key that applies the pending
    ''' operator. Space accepts the current value and closes the form. Escape clears everything.
    ''' </summary>
    Private Sub txtTotal_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtTotal.KeyPress

        If e.KeyChar = CChar(vbCr) Then
            txtTotal.Text = txtTotal.Text & " "

        ElseIf e.KeyChar = CChar(" ") Then
            e.Handled = False
            Aceptar()

        ElseIf e.KeyChar = Chr(27) Then
            e.Handled = True
            Limpiar()
        End If

    End Sub
    Private Sub txtTotal_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtTotal.TextChanged

        ' The handler assigns txtTotal.Text itself, which raises TextChanged again; while chtext
        ' is 1 that nested call skips straight to the tail.
        If chtext = 0 Then
            chtext = 1
            ' In the fresh state the new key replaces the whole text, so pressing 5 on "0" gives
            ' "05", reduced to "5".
            If flag = 0 Then txtTotal.Text = Strings.Right(txtTotal.Text, 1)
            If (Strings.Right(txtTotal.Text, 1) < "0" Or Strings.Right(txtTotal.Text, 1) > "9") And Strings.Right(txtTotal.Text, 1) <> "." Then
                If flag = 0 Then
                    ' An operator typed before any number is dropped and the display returns to
                    ' "0".
                    txtTotal.Text = "0"
                ElseIf cmd = 0 Then
                    ' This is the first operator after a number: record it, log its symbol, strip
                    ' it and keep the number as Val1. For example, "12+" gives cmd 1, a "+" row,
                    ' display "12" and Val1 12.
                    If Strings.Right(txtTotal.Text, 1) = "+" Then
                        cmd = 1
                        dr = dt.NewRow()
                        dr("Operaciones") = Strings.Right(txtTotal.Text, 1)
                        dt.Rows.Add(dr)
                    ElseIf Strings.Right(txtTotal.Text, 1) = "-" Then
                        cmd = 2
                        dr = dt.NewRow()
                        dr("Operaciones") = Strings.Right(txtTotal.Text, 1)
                        dt.Rows.Add(dr)
                    ElseIf Strings.Right(txtTotal.Text, 1) = "*" Then
                        cmd = 3
                        dr = dt.NewRow()
                        dr("Operaciones") = Strings.Right(txtTotal.Text, 1)
                        dt.Rows.Add(dr)
                    ElseIf Strings.Right(txtTotal.Text, 1) = "/" Then
                        cmd = 4
                        dr = dt.NewRow()
                        dr("Operaciones") = Strings.Right(txtTotal.Text, 1)
                        dt.Rows.Add(dr)
                    Else
                        cmd = 0
                    End If
                    If Len(txtTotal.Text) = 0 Then Exit Sub
                    txtTotal.Text = Strings.Left(txtTotal.Text, Len(txtTotal.Text) - 1)
                    Val1 = Val(txtTotal.Text)
                    flag = 2
                Else
                    If Len(txtTotal.Text) = 0 Then chtext = 0 : Exit Sub
                    ' Val2 is the operand typed since the last operator, without the final key.
                    ' With Val1 12 and cmd 1, typing 5 then space gives "5 ", so Val2 is 5 and
                    ' Val1 becomes 17.
                    Val2 = Val(Strings.Left(txtTotal.Text, Len(txtTotal.Text) - 1))
                    ' For multiply and divide, a second operand of 0 or less resets the running value
                    ' to 0 instead of applying the operator, so a division by 0 never runs here.
                    If Val2 > 0 Or cmd = 1 Or cmd = 2 Then
                        If cmd = 1 Then Val1 = Val1 + Val2
                        If cmd = 2 Then Val1 = Val1 - Val2
                        If cmd = 3 Then Val1 = Val1 * Val2
                        If cmd = 4 Then Val1 = Val1 / Val2
                    Else
                        Val1 = 0
                    End If

                    ' The key just typed becomes the next pending operator. A space leaves none,
                    ' so the next operator goes through the first-operator branch again with the
                    ' shown result as Val1.
                    If Strings.Right(txtTotal.Text, 1) = "+" Then
                        cmd = 1
                    ElseIf Strings.Right(txtTotal.Text, 1) = "-" Then
                        cmd = 2
                    ElseIf Strings.Right(txtTotal.Text, 1) = "*" Then
                        cmd = 3
                    ElseIf Strings.Right(txtTotal.Text, 1) = "/" Then
                        cmd = 4
                    Else
                        cmd = 0
                    End If
                    ' This branch logs only the result row, not the new operator symbol.
                    txtTotal.Text = CStr(Val1)
                    dr = dt.NewRow()
                    dr("Operaciones") = Val1
                    dt.Rows.Add(dr)
                    flag = 2
                End If
            Else
                ' After an operator or result, the first digit replaces the display so the new
                ' operand starts clean.
                If flag = 2 Then txtTotal.Text = Strings.Right(txtTotal.Text, 1)

                ' A new number gets a new row, and later digits (flag 1) overwrite that same row
                ' through the retained dr.
                If flag = 0 Or flag = 2 Then
                    dr = dt.NewRow()
                    dr("Operaciones") = txtTotal.Text
                    dt.Rows.Add(dr)
                ElseIf flag = 1 Then
                    dr("Operaciones") = txtTotal.Text
                End If
                flag = 1
            End If
        End If
        ' The guard is released here on every path except the early Exit Sub lines. The caret is
        ' then moved to the end so typed keys keep appending.
        chtext = 0
        Me.txtTotal.Focus()
        Me.txtTotal.SelectionStart = Len(Me.txtTotal.Text)
        Me.Grid.DataSource = dt

        ' This scrolls to and selects the last log row. With no rows the index is -1 and the
        ' resulting exception is swallowed.
        Try
            Dim num As Integer

            num = Me.Grid.Rows.Count - 1
            With Grid
                .FirstDisplayedScrollingRowIndex = .RowCount - 1
                .Rows(.RowCount - 1).Selected = True

            End With
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Command15_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command15.Click

        Limpiar()

    End Sub

    Private Sub Limpiar()
        dt.Rows.Clear()
        Me.Grid.DataSource = dt
        Me.Grid.Refresh()
        ' chtext wraps the assignment so the "0" is not parsed as input. flag 0 makes the next
        ' digit replace it.
        chtext = 1
        Me.txtTotal.Text = "0"
        cmd = 0
        flag = 0
        chtext = 0
        txtTotal.SelectionStart = 0
        txtTotal.SelectionLength = txtTotal.TextLength
        txtTotal.SelectAll()
    End Sub

    Private Sub frmCalculadora_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Val1 = 0
        Val2 = 0
        cmd = 0
        flag = 0
        chtext = 0
        Renglon = 0
        ' dt is created only here, and TextChanged and Limpiar both use it.
        dt = New DataTable("Calculos")
        dt.Columns.Add("Operaciones")
    End Sub

    Private Sub Command19_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command19.Click
        txtTotal.Text = txtTotal.Text & "+"

    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' OK stays False when the form is closed without accepting.
        Me.OK = False
        Me.Close()
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        Aceptar()
    End Sub

    ''' <summary>
    ''' OK tells whether the form closed with the display converted into modulo.auxValorDbl.
    ''' </summary>
    Public OK As Boolean
    Public Valor As String

    Private dt As DataTable
    ''' <summary>
    ''' This holds the row of the number currently being typed, so further digits update it in
    ''' place.
    ''' </summary>
    Private dr As DataRow
    Private Val1 As Double
    Private Val2 As Double
    Private cmd, flag As Byte
    Private chtext As Byte
    Private Renglon As Integer

    ''' <summary>
    ''' Sets OK to True, stores the display as a Double in modulo.auxValorDbl and closes the form.
    ''' </summary>
    Private Sub Aceptar()
        OK = True
        Try
            Dim resultado As String
            resultado = txtTotal.Text
            ' If the text does not convert, auxValorDbl keeps its
            ' previous value and OK is set to False.
            modulo.auxValorDbl = CDbl(resultado)
        Catch ex As Exception
            OK = False
        End Try
        ' The form closes whether or not the conversion succeeded.
        Me.Close()
    End Sub
End Class
