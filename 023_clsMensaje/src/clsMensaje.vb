''' <summary>
''' Message facade the parts use as Mensaje.Mensaje(...): shows frmMensaje modally and returns
''' the answer (True only when a Si/No question is answered Si).
''' </summary>
Public Class clsMensaje

    ''' <param name="Texto">First line (bold).</param>
    ''' <param name="Texto2">Second line.</param>
    ''' <param name="FocoSi">False leaves the focus on No (risky questions default to No).</param>
    ''' <param name="SiNo">True shows Si/No instead of Ok.</param>
    ''' <param name="Enter">frmMensaje.Enter: Si/No only show with it set.</param>
    Public Function Mensaje(ByVal Texto As String, Optional ByVal Texto2 As String = "", Optional ByVal FocoSi As Boolean = False, Optional ByVal SiNo As Boolean = False, Optional ByVal Enter As Boolean = True) As Boolean
        Dim frm As New frmMensaje
        frm.Mensaje = Texto
        frm.Mensaje2 = Texto2
        frm.YesNO = SiNo
        frm.Enter = Enter
        frm.tmrNo.Enabled = SiNo And Not FocoSi
        frm.ShowDialog()
        Mensaje = frm.YesNO
        frm.Dispose()
    End Function

    ''' <summary>The unknown product code message of the capture screens.</summary>
    Public Sub Desconocido()
        Mensaje("CODIGO DESCONOCIDO", "", True, False, True)
    End Sub

End Class
