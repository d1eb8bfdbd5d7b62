Imports System.IO

''' <summary>
''' The ticket printer as the tests see it: the CUPS queue named in the shipped Conf.ini [DATOS] IMPRESORAPOS, set up
''' by stubs/impresora/instalar.sh, which leaves each page job as a PDF and each raw job as job_ID.raw in its folder.
''' </summary>
Public Module Impresora
    Public ReadOnly Property Cola As String
        Get
            Dim Ini As New ClsIni
            Ini.FileName = Path.Combine(BaseDePrueba.Carpeta, "Conf.ini")
            Return Ini.GetString("DATOS", "IMPRESORAPOS", "")
        End Get
    End Property

    ''' <summary>Runs the action and returns the new files of the queue's folder once CUPS has finished the jobs.</summary>
    Public Function NuevosTrabajos(ByVal Accion As Action, ByVal Extension As String) As List(Of String)
        Dim Carpeta As String = "/var/spool/ticket/" & Cola
        If Not Directory.Exists(Carpeta) Then Throw New InvalidOperationException("No está la impresora de prueba: bash stubs/impresora/instalar.sh")
        Dim Antes As New HashSet(Of String)(Directory.GetFiles(Carpeta))
        Accion()
        Dim Nuevos As New List(Of String)
        For i As Integer = 1 To 100
            Threading.Thread.Sleep(200)
            If Ejecuta("lpstat", "-o " & Cola).Trim() <> "" Then Continue For
            Nuevos = Directory.GetFiles(Carpeta).Where(Function(f) Not Antes.Contains(f) AndAlso f.EndsWith(Extension)).OrderBy(Function(f) File.GetLastWriteTime(f)).ToList()
            If Nuevos.Count > 0 Then Exit For
        Next
        Return Nuevos
    End Function

    ''' <summary>The text of the one PDF the action printed, line by line in the order it was drawn (pdftotext -raw).</summary>
    Public Function TextoImpreso(ByVal Accion As Action) As String
        Dim Pdfs As List(Of String) = NuevosTrabajos(Accion, ".pdf")
        Xunit.Assert.Single(Pdfs)
        Return Ejecuta("pdftotext", "-raw """ & Pdfs(0) & """ -")
    End Function

    Friend Function Ejecuta(ByVal Programa As String, ByVal Argumentos As String) As String
        Dim p As New Process
        p.StartInfo = New ProcessStartInfo(Programa, Argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8}
        p.Start()
        Dim Salida As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return Salida
    End Function
End Module
