' Tests clsMensaje.Mensaje by answering its message form from a timer: Responder starts a 100 ms
' timer before the blocking Mensaje call. Each tick looks for the visible frmMensaje, records its
' label text, whether the Sí button shows and whether the avatar has an image, then clicks the
' chosen button so Mensaje returns.
Imports Xunit

Public Class clsMensajeTests
    ' Answers the frmMensaje shown by the facade with the button named, and keeps what it showed.
    Private Shared Function Responder(boton As String, visto As Dictionary(Of String, Object)) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Ticks before the form is visible do nothing, so the timer keeps
                               ' polling until the message appears.
                               Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "frmMensaje" AndAlso x.Visible)
                               If f Is Nothing Then Return
                               ' Stopping before the click keeps a later tick from answering the
                               ' same form a second time.
                               t.Stop()
                               visto("texto") = f.Controls.Find("lblMensaje", True)(0).Text
                               visto("si") = f.Controls.Find("btnSi", True)(0).Visible
                               visto("avatar") = DirectCast(f.Controls.Find("picAvatar", True)(0), PictureBox).Image IsNot Nothing
                               DirectCast(f.Controls.Find(boton, True)(0), Button).PerformClick()
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub Pregunta_DevuelveVerdaderoAlContestarSi()
        Dim visto As New Dictionary(Of String, Object)
        Responder("btnSi", visto)
        Assert.True(New Global.clsMensaje.clsMensaje().Mensaje("¿Deseas eliminar la partida?", "", True, True, True))
        Assert.Equal("¿Deseas eliminar la partida?", visto("texto"))
        Assert.True(CBool(visto("si")))
    End Sub

    <Fact>
    Public Sub Aviso_SoloOkDevuelveFalsoYTomaElAvatarDeSesionIni()
        Dim ini = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Global.clsMensaje.clsMensaje).Assembly.Location), "Sesion.ini")
        ' Sesion.ini goes beside the assembly, and the Finally deletes it so no other test reads
        ' this avatar.
        IO.File.WriteAllLines(ini, {"[SESION]", "AVATAR=41"})
        Try
            Dim visto As New Dictionary(Of String, Object)
            Responder("btnCerrar", visto)
            ' The one-argument call shows no Sí button, so only btnCerrar can answer, and that
            ' answer returns False.
            Assert.False(New Global.clsMensaje.clsMensaje().Mensaje("Debes especificar un cliente valido."))
            Assert.False(CBool(visto("si")))
            Assert.True(CBool(visto("avatar")))
        Finally
            IO.File.Delete(ini)
        End Try
    End Sub
End Class
