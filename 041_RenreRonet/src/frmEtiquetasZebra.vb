' Prints one Zebra label per selected inventory item by filling a .prn template with that item's
' data. On load, the form lists the distinct inventory lines and restores the last template path
' from Conf.ini. On print, it reads the template, selects rows either by the chosen lines or by a
' code range, and replaces each bracketed field name with the row's value. Each finished label
' goes from the shared field Archivo into Label.txt, and Graba then starts Imprimir.exe. Graba
' must therefore run right after each label is built, before the next row overwrites Archivo.
Imports System.Data.SqlClient
Imports System.IO
Imports ClassLibrary1.UserControl1
Imports clsConexiones.clsConexiones
Imports AyudaInventario.clsAyudaInventario
Imports System.Runtime.InteropServices
Imports System.Threading

Public Class frmEtiquetasZebra
  ''' <summary>
  ''' Holds the label text of the current row and is cleared at the start of every row.
  ''' </summary>
  Dim Archivo As String = ""
#Region "Ayudas"

#Region "Ayuda de Inventario"
  ''' <summary>
  ''' Fills the start code only when the user confirms a choice in the inventory lookup; cancelling
  ''' leaves the box as it was.
  ''' </summary>
  Private Sub txtCodigoI_btnClick() Handles txtCodigoI.btnClick
    Dim Ayuda As New AyudaInventario.clsAyudaInventario
    Dim Codigo As String
    Ayuda.Mostrar("", False)
    If Ayuda.Ok Then
      Codigo = Ayuda.Codigo
      txtCodigoI.Texto = Codigo
      txtCodigoI.Enfoca()
    End If
    Ayuda = Nothing
  End Sub

  Private Sub txtCodigoF_btnClick() Handles txtCodigoF.btnClick
    Dim Ayuda As New AyudaInventario.clsAyudaInventario
    Dim Codigo As String
    Ayuda.Mostrar("", False)
    If Ayuda.Ok Then
      Codigo = Ayuda.Codigo
      txtCodigoF.Texto = Codigo
      txtCodigoF.Enfoca()
    End If
    Ayuda = Nothing
  End Sub
#End Region

#End Region


  ''' <summary>
  ''' Returns an empty string when no line is selected, so the query then covers the whole
  ''' inventory. Selections A and O'B give " WHERE INVENTARIO.LINEA IN('A','O''B')".
  ''' </summary>
  Private Function MeteLineas() As String
    Dim i As Integer
    Dim Linea As String

    MeteLineas = ""
    If lstLineas.SelectedIndex = -1 Then
      Exit Function
    End If
    Linea = ""
    For i = 0 To lstLineas.Items.Count - 1
      If (lstLineas.GetSelected(i)) Then
        Linea = Linea & "'" & Replace(lstLineas.Items.Item(i).ToString, "'", "''") & "',"
      End If
    Next
    ' Drops the trailing comma left by the loop.
    Linea = Mid(Linea, 1, Len(Linea) - 1)
    Return " WHERE INVENTARIO.LINEA IN(" & Linea & ")"
  End Function

  Private Sub frmEtiquetasZebra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim cn As New SqlConnection()
    Dim ping As New clsConexiones.clsConexiones()
    Dim Query As String
    Dim Cmd As SqlCommand
    Dim Reader As SqlDataReader

    If Not ping.Conexion(cn) Then
      MsgBox("No se pudo establecer conexión")
      Exit Sub
    Else
      ping = Nothing
    End If
    Query = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
    Cmd = New SqlCommand(Query, cn)
    Reader = Cmd.ExecuteReader
    While Reader.Read
      ' Null lines are skipped so the list only shows real values.
      If Not Reader.Item(0) Is System.DBNull.Value Then
        lstLineas.Items.Add(Reader.Item(0))
      End If
    End While
    Reader.Close()
    cn.Close()
    ' Restores the template path saved by the last print; it is empty if none was saved.
    txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ZEBRA", "")
  End Sub

  Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
    Dim SQL As String
    Dim cn As SqlConnection
    Dim myobjconn As clsConexiones.clsConexiones
    Dim TablaDatos As DataTable
    Dim myrow As DataRow
    Dim PLANTILLA As StreamReader
    Dim lineas As ArrayList
    Dim Control As Boolean
    Dim Limpio As Boolean

    If Len(txtFormato.Texto) = 0 Then
      Mensaje.Mensaje("No has especificado la ruta del formato de impresión", "", True, False, True)
      Exit Sub
    End If

    If radCodigos.Checked Then
      If Len(txtCodigoI.Texto) = 0 Then
        Mensaje.Mensaje("Debes especificar el código Inicial.", "", True, False, True)
        txtCodigoI.Enfoca()
        Exit Sub
      End If
      If Len(txtCodigoF.Texto) = 0 Then
        Mensaje.Mensaje("Debes especificar el código Final.", "", True, False, True)
        txtCodigoF.Enfoca()
        Exit Sub
      End If
    End If
    ' Saves the path before printing so the next load shows it again.
    EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "ZEBRA", txtFormato.Texto)
    Me.Cursor = Cursors.WaitCursor
    myobjconn = New clsConexiones.clsConexiones()
    cn = New SqlConnection
    PLANTILLA = New StreamReader(txtFormato.Texto)
    Dim dblDato As String = ""
    lineas = New ArrayList()
    Dim S As String = ""
    ' S collects the whole template, with each line ending in CRLF, for the placeholder scan
    ' below.
    Do
      dblDato = PLANTILLA.ReadLine()
      If Not dblDato Is Nothing Then
        lineas.Add(dblDato)
        S = S & dblDato & vbCrLf
      End If
    Loop While Not dblDato Is Nothing

    PLANTILLA.Close()
    ' If the connection fails, the method resets the cursor and stops without a message.
    If Not myobjconn.Conexion(cn) Then
      Me.Cursor = Cursors.Default
      Exit Sub
    End If
    TablaDatos = New DataTable

    If radLineas.Checked Then
      SQL = "Select * from Inventario " & MeteLineas() & " order by codigo"
    ElseIf radCodigos.Checked Then
      SQL = "Select * from Inventario where codigo between '" & Replace(txtCodigoI.Texto, "'", "''") & "' and '" & Replace(txtCodigoF.Texto, "'", "''") & "' order by codigo"
    End If

    TablaDatos = myobjconn.LeerSQL(SQL, cn)
    cn.Close()
    For Each myrow In TablaDatos.Rows
      Control = False
      Limpio = False

      Archivo = ""
      Dim _Campo As String = ""
      Dim _Letra As String = ""

      ' Text outside brackets is copied as is. A '[' starts capturing and ']' ends the capture.
      ' Both brackets land in _Campo, so "[PRECIO1]" is captured whole and then trimmed to
      ' PRECIO1.
      For i As Long = 1 To Len(S)
        _Letra = Mid(S, i, 1)
        If _Letra = "[" Then
          Control = True
          _Campo = ""
        ElseIf _Letra = "]" Then
          Limpio = True
        Else
          If Not Control And Not Limpio Then
            Archivo = Archivo & _Letra
          End If
        End If
        If Control Then
          _Campo = _Campo & Mid(S, i, 1)
        End If
        If Limpio Then
          Control = False
          Limpio = False
          _Campo = Mid(_Campo, 2)
          _Campo = Mid(_Campo, 1, Len(_Campo) - 1)
          ' Any column name containing PRECIO is formatted with two decimals. For example, 1234.5
          ' becomes "1,234.50".
          If InStr(_Campo, "PRECIO") <> 0 Then
            Archivo = Archivo & Format(myrow.Item(_Campo), "#,##0.00")
          Else
            Archivo = Archivo & myrow.Item(_Campo)
          End If
        End If
      Next
      ' Each label is written and sent on its own, followed by a one-second pause before the next
      ' row.
      Graba()
      Delay()
    Next
    Me.Cursor = Cursors.Default
    MsgBox("Etiquetas enviadas con éxito a la impresora Zebra")
  End Sub

  Private Sub Delay()
    Thread.Sleep(1000)
  End Sub

  ''' <summary>
  ''' Deletes the old Label.txt first, so the append-mode writer leaves only this label in the file.
  ''' It then starts Imprimir.exe.
  ''' </summary>
  Private Sub Graba()
    If File.Exists(AppPath() & "\Label.txt") Then
      Kill(AppPath() & "\Label.txt")
    End If
    Dim myFile As System.IO.StreamWriter
    myFile = My.Computer.FileSystem.OpenTextFileWriter(AppPath() & "\Label.txt", True)
    myFile.WriteLine(Archivo)
    myFile.Close()
    Process.Start("Imprimir.exe")
  End Sub

  ''' <summary>
  ''' Lines mode enables the list and disables the code-range inputs; radCodigos_CheckedChanged does
  ''' the reverse.
  ''' </summary>
  Private Sub radLineas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radLineas.CheckedChanged
    lblCodigoI.Enabled = False
    lblCodigoF.Enabled = False
    txtCodigoI.Enabled = False
    txtCodigoF.Enabled = False
    lblLineas.Enabled = True
    lstLineas.Enabled = True
  End Sub

  Private Sub radCodigos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCodigos.CheckedChanged
    lblCodigoI.Enabled = True
    lblCodigoF.Enabled = True
    txtCodigoI.Enabled = True
    txtCodigoF.Enabled = True
    lblLineas.Enabled = False
    lstLineas.Enabled = False
  End Sub

#Region "Ayuda Archivo"

  ''' <summary>
  ''' When the user cancels, FileName stays empty and the current path is kept. Because
  ''' CheckFileExists is off, a typed path that does not exist is also accepted.
  ''' </summary>
  Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
    Dim ofd As New OpenFileDialog()
    ofd.Filter = "Archivo de formato de etiqueta Zebra (*.prn)|*.prn"
    ofd.Multiselect = False
    ofd.CheckFileExists = False
    ofd.Title = "Selección del archivo"
    ofd.ShowDialog()
    If ofd.FileName <> "" Then
      Dim Ruta As String = ofd.FileName
      txtFormato.Texto = Ruta
    End If
    ofd = Nothing
  End Sub

#End Region

  Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
    Me.Close()
  End Sub

  Private Sub txtFormato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormato.Load

  End Sub
End Class
