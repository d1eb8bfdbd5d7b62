''' <summary>
''' Drives the program's forms the way a user would, on a timer of the UI thread: closes every message box of
''' clsMensaje (answering Si to its questions) and every other dialog (keeping their text) that Dialogo does not take, runs the action once on the first form of type T that is shown, and closes that
''' form once the action is done and no message box is left.
''' </summary>
Public Module Pantallas
    Public Function Manejar(Of T As Form)(ByVal Abrir As Action, ByVal Accion As Action(Of T), Optional ByVal Dialogo As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim Mensajes As New List(Of String)
        Dim Hecho As Boolean = False, Empezado As Boolean = False
        Dim Falla As Exception = Nothing
        Using Reloj As New Timer With {.Interval = 250}
            AddHandler Reloj.Tick, Sub()
                                       For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If F.GetType().Name = "frmMensaje" Then
                                               Mensajes.Add(CObj(F).Mensaje & " " & CObj(F).Mensaje2)
                                               If CObj(F).YesNO Then Control(Of Button)(F, "btnSi").PerformClick() Else F.Close()
                                           ElseIf Not TypeOf F Is T AndAlso F.Modal AndAlso Dialogo IsNot Nothing AndAlso Dialogo(F) Then
                                               ' the test answers (or waits on) this dialog itself
                                           ElseIf Not TypeOf F Is T AndAlso F.Modal Then
                                               Mensajes.Add(F.Text & ": " & String.Join(" ", F.Controls.Cast(Of Control).Select(Function(C) C.Text)))
                                               F.Close()
                                           ElseIf TypeOf F Is T AndAlso Not Empezado AndAlso F.Visible Then
                                               Empezado = True
                                               ' run from the form's message loop, so the dialogs it opens get closed by the next ticks
                                               Dim Este As T = CType(F, T)
                                               F.BeginInvoke(Sub()
                                                                 Try
                                                                     Accion(Este)
                                                                 Catch ex As Exception
                                                                     Falla = ex
                                                                 End Try
                                                                 Hecho = True
                                                             End Sub)
                                           ElseIf TypeOf F Is T AndAlso Hecho AndAlso Application.OpenForms.Count = 1 Then
                                               F.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            Abrir()
            ' a form shown modeless (Show) is driven here until it closes
            Dim Limite As Date = Now.AddSeconds(60)
            While Application.OpenForms.OfType(Of T).Any() AndAlso Now < Limite
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
        End Using
        If Falla IsNot Nothing Then Throw New Exception(String.Join(" | ", Mensajes), Falla)
        Return Mensajes
    End Function

    ''' <summary>A control of the form by name (the designer's Friend fields are not visible from here).</summary>
    Public Function Control(Of C As System.Windows.Forms.Control)(ByVal F As Form, ByVal Nombre As String) As C
        Return CType(F.Controls.Find(Nombre, True)(0), C)
    End Function
End Module
