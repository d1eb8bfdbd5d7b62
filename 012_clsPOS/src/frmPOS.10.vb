' Keeps the point-of-sale form's persistent settings and a date check. It saves the next ticket
' number to Folios.fol and applies logo images and colours from Tema.ini to the form's panels,
' labels and grid. It also checks whether the date on the form comes before the date of the newest
' record in CABEZAS. Only ErrorFecha touches the database.
Imports BigTextLib
Imports ExtControls
Imports clsConexiones
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.IO
Imports Microsoft.VisualBasic.PowerPacks
Imports LibPrintTicketMatriz
Imports clsClientes
Imports AyudaClientes
Imports clsCFDI
Imports AyudaInventario
Imports System.Math

Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the next ticket number (shown number plus one) in Folios.fol, under key QUANOLIA when
    ''' Quanolia is set and FOLIO otherwise, so the two sequences never share a counter. Non-numeric
    ''' folio text gives Val 0, which stores 1.
    ''' </summary>
    Private Sub GrabaFolio()
        If Quanolia Then
            Dim Rcurso As String = "Folios"
            Dim Folios As String = AppPath() & "\" & Rcurso & ".fol"
            EscribirDatosIni(Folios, "DATOS", "QUANOLIA", Val(txtFolio.Texto) + 1)
        Else
            Dim Folios As String = AppPath() & "\Folios.fol"
            EscribirDatosIni(Folios, "DATOS", "FOLIO", Val(txtFolio.Texto) + 1)
        End If
    End Sub
    ''' <summary>
    ''' Applies the optional theme, and does nothing when Tema.ini is absent. An empty or
    ''' nonexistent image path leaves the current picture in place.
    ''' </summary>
    Private Sub CargaTema()
        Dim Tema As String = AppPath() & "\" & "Tema.ini"
        If Not File.Exists(Tema) Then
            Exit Sub
        End If
        Dim Ruta As String = ObtenerDatosIni(AppPath() & "\" & "Tema.ini", "DATOS", "IMAGEN", "")
        If Len(Ruta) > 0 Then
            If File.Exists(Ruta) Then
                ' The old image is disposed only after the new one is assigned, so the control
                ' never holds a disposed image.
                Dim Anterior As Image = picLogo.Image
                picLogo.Image = Image.FromFile(Ruta)
                If Anterior IsNot Nothing Then Anterior.Dispose()
            End If
        End If
        Ruta = ObtenerDatosIni(AppPath() & "\" & "Tema.ini", "DATOS", "IMAGENTOP", "")
        If Len(Ruta) > 0 Then
            If File.Exists(Ruta) Then
                Dim Anterior As Image = picTop.Image
                picTop.Image = Image.FromFile(Ruta)
                If Anterior IsNot Nothing Then Anterior.Dispose()
            End If
        End If
        ' COLORP defaults to 0, which Color.FromArgb reads as alpha 0. Without a setting, Panel1
        ' and picLogo therefore become fully transparent rather than black.
        Dim ColorValor As Long = ObtenerDatosIni(AppPath() & "\" & "Tema.ini", "DATOS", "COLORP", 0)
        Panel1.BackColor = Color.FromArgb(ColorValor)
        picLogo.BackColor = Color.FromArgb(ColorValor)

        ' The default &HFF000000 has alpha FF, giving opaque black text when the key is missing.
        ColorValor = ObtenerDatosIni(AppPath() & "\" & "Tema.ini", "DATOS", "COLORTEXTO", &HFF000000)
        lblFecha.ForeColor = Color.FromArgb(ColorValor)
        lblUsuario.ForeColor = Color.FromArgb(ColorValor)
        lblCliente.ForeColor = Color.FromArgb(ColorValor)


        ColorValor = ObtenerDatosIni(AppPath() & "\" & "Tema.ini", "DATOS", "COLORTOTAL", &HFF000000)
        lblTotal.ForeColor = Color.FromArgb(ColorValor)

        ' Plain rows are forced to white so that only the alternating rows take the COLORGRID
        ' colour.
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        ColorValor = ObtenerDatosIni(AppPath() & "\" & "Tema.ini", "DATOS", "COLORGRID", &HFFF0F8FF)
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(ColorValor)

    End Sub
    ''' <summary>
    ''' Returns True when txtFecha is earlier than FECHA on the CABEZAS row with the highest ID.
    ''' When the table has no rows the result is False.
    ''' </summary>
    Private Function ErrorFecha() As Boolean
        Dim Err As Boolean = False
        Dim Cnn As New clsConexiones.clsConexiones
        Dim cmn As New System.Data.SqlClient.SqlConnection
        Cnn.Conexion(cmn)
        Dim Tabla As DataTable
        Tabla = New DataTable
        Tabla = Cnn.LeerSQL("SELECT TOP 1 FECHA FROM CABEZAS ORDER BY ID DESC", cmn)
        cmn.Close()
        If Tabla.Rows.Count = 1 Then
            Dim Fecha As Date = Tabla.Rows(0)(0)
            If txtFecha.Fecha < Fecha Then
                Err = True
            End If
        End If
        Return Err
    End Function

End Class
