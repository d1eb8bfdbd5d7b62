' Routes clicks on the buttons btnE22 through btnE70 to one method, Continuar, passing each
' button's Tag as a string. Each handler is bound to its button by a Handles clause, so the form's
' WithEvents button fields must exist for this code to compile. The handlers share no state with
' one another. The only data that travels from a click to Continuar is the Tag value at the moment
' of the click, so what a button sends is decided wherever its Tag is assigned, not here.
Partial Public Class frmEvento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each handler reads the Tag of its own named button rather than the sender argument, so the
    ''' code handed to Continuar comes only from the Tag set on that button. The number in the
    ''' button's name plays no part in it. CStr turns a numeric Tag into its text form, so a Tag
    ''' holding the integer 22 reaches Continuar as "22". If this handler's Handles list also named
    ''' another control, clicking that control would still send this button's Tag.
    ''' </summary>
    Private Sub btnE22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE22.Click
        ' If this button's Tag was never set, it holds Nothing, and CStr(Nothing) yields Nothing.
        ' Continuar then receives Nothing instead of any text, so it must cope with that case or
        ' every such button must have a Tag.
        Continuar(CStr(btnE22.Tag))
    End Sub

    ''' <summary>
    ''' The Handles clause, not the Sub's name, connects this method to the button. Renaming the Sub
    ''' changes nothing at run time. Renaming the button field without updating this clause stops
    ''' the code from compiling.
    ''' </summary>
    Private Sub btnE23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE23.Click
        ' A Tag holding an object that CStr cannot convert, such as a Point, throws
        ' InvalidCastException here in the click handler before Continuar is ever called.
        Continuar(CStr(btnE23.Tag))
    End Sub

    Private Sub btnE24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE24.Click
        ' String Tags pass through unchanged. If two buttons carry the same Tag text, Continuar
        ' receives identical arguments and cannot tell which button was pressed.
        Continuar(CStr(btnE24.Tag))
    End Sub

    Private Sub btnE25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE25.Click
        Continuar(CStr(btnE25.Tag))
    End Sub

    Private Sub btnE26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE26.Click
        Continuar(CStr(btnE26.Tag))
    End Sub

    Private Sub btnE27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE27.Click
        Continuar(CStr(btnE27.Tag))
    End Sub

    Private Sub btnE28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE28.Click
        Continuar(CStr(btnE28.Tag))
    End Sub

    Private Sub btnE29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE29.Click
        ' Click fires not only for a mouse click but also when the focused button is activated
        ' with the keyboard or through PerformClick. Every one of those routes reaches Continuar
        ' with the same Tag.
        Continuar(CStr(btnE29.Tag))
    End Sub

    Private Sub btnE30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE30.Click
        Continuar(CStr(btnE30.Tag))
    End Sub

    Private Sub btnE31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE31.Click
        Continuar(CStr(btnE31.Tag))
    End Sub

    Private Sub btnE32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE32.Click
        Continuar(CStr(btnE32.Tag))
    End Sub

    Private Sub btnE33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE33.Click
        Continuar(CStr(btnE33.Tag))
    End Sub

    Private Sub btnE34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE34.Click
        ' A button with Enabled set to False raises no Click, so disabling a button is enough to
        ' keep its code from reaching Continuar.
        Continuar(CStr(btnE34.Tag))
    End Sub

    Private Sub btnE35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE35.Click
        Continuar(CStr(btnE35.Tag))
    End Sub

    Private Sub btnE36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE36.Click
        Continuar(CStr(btnE36.Tag))
    End Sub

    Private Sub btnE37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE37.Click
        Continuar(CStr(btnE37.Tag))
    End Sub

    Private Sub btnE38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE38.Click
        Continuar(CStr(btnE38.Tag))
    End Sub

    Private Sub btnE39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE39.Click
        Continuar(CStr(btnE39.Tag))
    End Sub

    Private Sub btnE40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE40.Click
        Continuar(CStr(btnE40.Tag))
    End Sub

    Private Sub btnE41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE41.Click
        Continuar(CStr(btnE41.Tag))
    End Sub

    Private Sub btnE42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE42.Click
        Continuar(CStr(btnE42.Tag))
    End Sub

    Private Sub btnE43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE43.Click
        Continuar(CStr(btnE43.Tag))
    End Sub

    Private Sub btnE44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE44.Click
        ' Continuar runs synchronously on the UI thread inside this handler. A second click made
        ' while it is running is processed only after it returns, unless Continuar itself pumps
        ' window messages.
        Continuar(CStr(btnE44.Tag))
    End Sub

    Private Sub btnE45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE45.Click
        Continuar(CStr(btnE45.Tag))
    End Sub

    Private Sub btnE46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE46.Click
        Continuar(CStr(btnE46.Tag))
    End Sub

    Private Sub btnE47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE47.Click
        Continuar(CStr(btnE47.Tag))
    End Sub

    Private Sub btnE48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE48.Click
        Continuar(CStr(btnE48.Tag))
    End Sub

    Private Sub btnE49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE49.Click
        Continuar(CStr(btnE49.Tag))
    End Sub

    Private Sub btnE50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE50.Click
        Continuar(CStr(btnE50.Tag))
    End Sub

    Private Sub btnE51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE51.Click
        Continuar(CStr(btnE51.Tag))
    End Sub

    Private Sub btnE52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE52.Click
        Continuar(CStr(btnE52.Tag))
    End Sub

    Private Sub btnE53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE53.Click
        Continuar(CStr(btnE53.Tag))
    End Sub

    Private Sub btnE54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE54.Click
        ' Nothing here catches exceptions. Anything thrown by Continuar leaves the handler and
        ' reaches the Windows Forms message loop, where the application's unhandled-exception
        ' handling decides what happens.
        Continuar(CStr(btnE54.Tag))
    End Sub

    Private Sub btnE55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE55.Click
        Continuar(CStr(btnE55.Tag))
    End Sub

    Private Sub btnE56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE56.Click
        Continuar(CStr(btnE56.Tag))
    End Sub

    Private Sub btnE57_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE57.Click
        Continuar(CStr(btnE57.Tag))
    End Sub

    Private Sub btnE58_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE58.Click
        Continuar(CStr(btnE58.Tag))
    End Sub

    Private Sub btnE59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE59.Click
        Continuar(CStr(btnE59.Tag))
    End Sub

    Private Sub btnE60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE60.Click
        Continuar(CStr(btnE60.Tag))
    End Sub

    Private Sub btnE61_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE61.Click
        Continuar(CStr(btnE61.Tag))
    End Sub

    Private Sub btnE62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE62.Click
        Continuar(CStr(btnE62.Tag))
    End Sub

    Private Sub btnE63_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE63.Click
        Continuar(CStr(btnE63.Tag))
    End Sub

    Private Sub btnE64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE64.Click
        ' The Tag is read at the moment of each click rather than cached. Changing a button's Tag
        ' at run time therefore changes what its very next click sends to Continuar.
        Continuar(CStr(btnE64.Tag))
    End Sub

    Private Sub btnE65_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE65.Click
        Continuar(CStr(btnE65.Tag))
    End Sub

    Private Sub btnE66_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE66.Click
        Continuar(CStr(btnE66.Tag))
    End Sub

    Private Sub btnE67_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE67.Click
        Continuar(CStr(btnE67.Tag))
    End Sub

    Private Sub btnE68_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE68.Click
        Continuar(CStr(btnE68.Tag))
    End Sub

    Private Sub btnE69_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE69.Click
        Continuar(CStr(btnE69.Tag))
    End Sub

    ''' <summary>
    ''' The handlers cover btnE22 through btnE70 with no gaps, one for each field declared above. A
    ''' new event button needs both its own WithEvents field and a handler of this same shape.
    ''' Without a handler, clicking the button calls nothing and Continuar is never reached.
    ''' </summary>
    Private Sub btnE70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE70.Click
        ' Numeric Tags lose any formatting when converted. An integer Tag of 7 arrives as "7",
        ' never "07", so a code that needs leading zeros must be stored in the Tag as a string.
        Continuar(CStr(btnE70.Tag))
    End Sub

End Class
