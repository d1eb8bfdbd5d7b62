' Lets the user pick a Crystal Reports format, a date range and warehouse document types, then
' builds a detailed warehouse report from them. On load, the saved format path is read from
' Formatos.ini. The date range defaults to the first of the current month through DameFecha.
' LlenadoFiltroX fills lstDoctos and the parallel Doctos array with the document types, all
' preselected. Accept checks the format and saves it back to the ini. It then queries headers,
' lines and inventory for the range and chosen types, writes the rows with their schema to an XML
' file, and passes that file and the format to clsReportesImpresiones for preview.
Imports ReportesImpresiones
Imports System.Data.SqlClient

Imports ClassLibrary1.UserControl1

Public Class frmFiltroDetallado
    Public RutaFormato As String
    Structure RDoctos
        Dim Clave As String
        Dim Nombre As String
    End Structure
    ''' <summary>
    ''' Holds the key and name of each document type in the same order as the lstDoctos items, so a
    ''' list index picks its key in btnAceptar_Click.
    ''' </summary>
    Dim Doctos() As RDoctos
    Dim ElaboraDoctos() As RDoctos
    Private PFiltro As Boolean
    ''' <summary>
    ''' Turns Enter into Tab, so pressing Enter moves focus to the next control.
    ''' </summary>
    Private Sub frmFiltroAlmacen_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")

        End If
    End Sub

    Private Sub frmFiltroAlmacen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFormato.Texto = ObtenerDatosIni(AppPath() + "\Formatos.ini", "ALMACEN", "GENERAL", "")

        txtFechaI.Fecha = New Date(Year(Date.Now), Month(Date.Now), 1)
        txtFechaF.Fecha = DameFecha()
        LlenadoFiltroX()

    End Sub
    ''' <summary>
    ''' Rows with a null key are skipped in both the array and the list, which keeps their indexes
    ''' equal. Each added item is selected at once, so by default every type is included. If the
    ''' connection fails, a message is shown and the list stays empty.
    ''' </summary>
    Private Sub LlenadoFiltroX()
        Dim Conx As SqlConnection = New SqlConnection
        Dim clsC As clsConexiones.clsConexiones = New clsConexiones.clsConexiones()
        Dim Query As String
        Dim Cm As SqlCommand

        Dim Drd As SqlDataReader
        If Not clsC.Conexion(Conx) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        clsC = Nothing
        Dim IndX As Integer
        Query = "SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='ALMACEN' ORDER BY CONCEPTO"
        Cm = New SqlCommand(Query, Conx)
        Drd = Cm.ExecuteReader

        While Drd.Read

            If Not Drd(0) Is DBNull.Value Then
                ReDim Preserve Doctos(IndX)
                Doctos(IndX).Clave = Drd(0)
                Doctos(IndX).Nombre = Drd(1)
                lstDoctos.Items.Add(Drd(1))
                IndX = IndX + 1
                lstDoctos.SetSelected(IndX - 1, True)
            End If
        End While
        Conx.Close()

    End Sub


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Dim CLSCX As clsConexiones.clsConexiones
        Dim Conx As SqlConnection
        Dim dr As DataSet
        Dim da As SqlDataAdapter
        Dim fi As String
        Dim ff As String
        Dim ndoctos As Integer
        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el formato de Impresión del documento.", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        ' Only existence is checked here; the path is saved to the ini only after it passes both
        ' checks.
        If Not System.IO.File.Exists(txtFormato.Texto) Then
            Mensaje.Mensaje("No se encontro el archivo especificado en la ruta.", txtFormato.Texto, True, False, True)
            txtFormato.Enfoca()

            Exit Sub
        End If

        EscribirDatosIni(AppPath() & "\Formatos.ini", "ALMACEN", "GENERAL", txtFormato.Texto)
        If lstDoctos.SelectedIndex = -1 Then
        Else
            Dim Cm As Integer
            Dim Variables As String = ""
            For Cm = 0 To lstDoctos.Items.Count - 1
                If lstDoctos.GetSelected(Cm) Then
                    ndoctos += 1
                    Variables = Variables & lstDoctos.Items(Cm).ToString & "|"

                End If

            Next
            Variables = Mid(Variables, 1, Len(Variables) - 1)

        End If

        CLSCX = New clsConexiones.clsConexiones
        Conx = New SqlConnection

        If Not CLSCX.Conexion(Conx) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        dr = New DataSet()

        ' Dates go into the SQL as yyyyMMdd literals, a form SQL Server reads the same under any
        ' language setting; BETWEEN includes both ends.
        fi = Format(txtFechaI.Fecha, "yyyyMMdd")
        ff = Format(txtFechaF.Fecha, "yyyyMMdd")

        Dim mDoctos As String = ""
        Dim Parametros As New List(Of SqlParameter)

        Dim sqlB As String = "SELECT     dbo.DOCTOS_CAB.*, dbo.DOCTOS_PART.*, dbo.INVENTARIO.* " & _
        "FROM dbo.DOCTOS_CAB INNER JOIN  dbo.DOCTOS_PART ON dbo.DOCTOS_CAB.ID = dbo.DOCTOS_PART.IDDOCTO " & _
               "INNER JOIN  dbo.INVENTARIO ON dbo.DOCTOS_PART.CODIGO = dbo.INVENTARIO.CODIGO  WHERE FECHA BETWEEN '" & fi & "' AND '" & ff & "' "

        Dim Cx1 As Integer

        ' Each selected index becomes a named parameter. For example, with items 0 and 2 selected,
        ' mDoctos becomes "@DOC0,@DOC2," and the two parameters hold Doctos(0).Clave and
        ' Doctos(2).Clave.
        For Cx1 = 0 To lstDoctos.Items.Count - 1
            If lstDoctos.GetSelected(Cx1) Then
                mDoctos = mDoctos & "@DOC" & Cx1 & ","
                Parametros.Add(New SqlParameter("@DOC" & Cx1, Doctos(Cx1).Clave))
            End If
        Next

        ' ndoctos comes from the earlier selection loop. With nothing selected, no IN clause is
        ' added, so every document type in the range is reported; otherwise the trailing comma is
        ' cut first.
        If ndoctos > 0 Then
            mDoctos = Mid(mDoctos, 1, Len(mDoctos) - 1)
            sqlB = sqlB & " AND DOCUMENTO IN (" & mDoctos & ")"
        End If


        da = New SqlDataAdapter(sqlB, Conx)
        da.SelectCommand.Parameters.AddRange(Parametros.ToArray())
        da.Fill(dr)
        ' This name is the table name the written XML carries.
        dr.Tables(0).TableName = "ALMACEN"
        Conx.Close()
        Conx = Nothing

        Dim DirXml As String = AppPath()
        ' The XML is written to an XML folder at the root of the drive holding the application,
        ' with the schema included so the column types travel with the data.
        DirXml = System.IO.Path.GetPathRoot(AppPath()) & "XML\DetAlmacen.xml"
        dr.WriteXml(DirXml, XmlWriteMode.WriteSchema)

        Dim Rp As clsReportesImpresiones = New clsReportesImpresiones

        Rp.Modo = clsReportesImpresiones.ModoReporte.DirectoIniciarConPreview

        Rp.Titulo = txtTitulo.Texto
        Rp.Periodo = "Periodo: " & txtFechaI.Texto & " al " & txtFechaF.Texto
        Rp.SeleccionFormato(txtFormato.Texto, DirXml)

        Rp = Nothing
        Me.Close()

    End Sub

    ''' <summary>
    ''' Cancelling leaves FileName empty, so the current format path stays unchanged.
    ''' </summary>
    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim [Of] As New OpenFileDialog
        [Of].Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        [Of].Multiselect = False
        [Of].CheckFileExists = False
        [Of].Title = "Selección del archivo"
        [Of].ShowDialog()
        If [Of].FileName = "" Then
            Exit Sub
        End If
        Dim ruta As String = [Of].FileName
        txtFormato.Texto = ruta
        [Of] = Nothing
    End Sub


End Class
