''' <summary>
''' Drives the program's forms the way a user would, on a timer of the UI thread: closes every message box of
''' clsMensaje (keeping its text), runs the action once on the first form of type T that is shown, and closes that
''' form once the action is done and no message box is left.
''' </summary>
Public Module Pantallas
    Public Function Manejar(Of T As Form)(ByVal Abrir As Action, ByVal Accion As Action(Of T)) As List(Of String)
        Dim Mensajes As New List(Of String)
        Dim Hecho As Boolean = False, Empezado As Boolean = False
        Dim Falla As Exception = Nothing
        Using Reloj As New Timer With {.Interval = 250}
            AddHandler Reloj.Tick, Sub()
                                       For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If F.GetType().Name = "frmMensaje" Then
                                               Mensajes.Add(CObj(F).Mensaje & " " & CObj(F).Mensaje2)
                                               F.Close()
                                           ElseIf TypeOf F Is T AndAlso Not Empezado AndAlso F.Visible Then
                                               Empezado = True
                                               Try
                                                   Accion(CType(F, T))
                                               Catch ex As Exception
                                                   Falla = ex
                                               End Try
                                               Hecho = True
                                           ElseIf TypeOf F Is T AndAlso Hecho AndAlso Application.OpenForms.Count = 1 Then
                                               F.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            Abrir()
        End Using
        If Falla IsNot Nothing Then Throw New Exception(String.Join(" | ", Mensajes), Falla)
        Return Mensajes
    End Function

    ''' <summary>A control of the form by name (the designer's Friend fields are not visible from here).</summary>
    Public Function Control(Of C As System.Windows.Forms.Control)(ByVal F As Form, ByVal Nombre As String) As C
        Return CType(F.Controls.Find(Nombre, True)(0), C)
    End Function
End Module
