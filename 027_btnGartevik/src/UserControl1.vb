''' <summary>
''' A labelled button whose three properties each store a value and push it straight into a child
''' control: a picture file onto the button, text onto the label, an index into the button's Tag. A
''' button click is re-raised as btnClick, carrying the button and the stored index.
''' </summary>
Public Class UserControl1
    Dim auxImagen As String
    Dim auxTexto As String
    Dim auxIndice As Long

    Public Event btnClick(ByVal sender As Object, ByVal e As System.EventArgs, ByVal Indice As Integer)

    Public Property Imagen() As String
        Get
            Return auxImagen
        End Get
        Set(value As String)
            auxImagen = value
            ' Backslashes become the platform separator before loading. A missing file makes
            ' FromFile throw after auxImagen has already changed.
            btn.Image = Image.FromFile(auxImagen.Replace("\", IO.Path.DirectorySeparatorChar))
        End Set
    End Property

    Public Property Texto As String
        Get
            Return auxTexto
        End Get
        Set(value As String)
            auxTexto = value
            lbl.Text = auxTexto
        End Set
    End Property

    Public Property Indice As Long
        Get
            Return auxIndice
        End Get
        Set(value As Long)
            auxIndice = value
            btn.Tag = auxIndice
        End Set
    End Property

    Private Sub UserControl1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        btn.ImageAlign = ContentAlignment.TopCenter
    End Sub

    Public Function AppPath() As String
        Dim aux As String
        aux = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' The folder that holds this assembly, so "C:\App\x.exe" gives "C:\App".
        Return System.IO.Path.GetDirectoryName(aux)
    End Function

    Private Sub btn_Click(sender As Object, e As EventArgs) Handles btn.Click
        ' CInt throws OverflowException when the Long index is outside Integer range.
        RaiseEvent btnClick(btn, e, CInt(auxIndice))
    End Sub
End Class
