' Builds a sales report for a date range, optionally limited to one salesperson, and prints it
' through a Crystal Reports format file. On accept, the form checks the format path and saves it
' to Formatos.ini. It then reads non-cancelled invoices and remissions joined to their clients,
' appends the remission rows to the invoice table and writes the result with its schema to an XML
' file. That XML path, the format, the title and the period go to the report printer. The
' salesperson picker fills the title from VENDEDORES and reloads the saved format path.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports System.Data.DataTable

Public Class frmFiltroReporteVentas

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' FIni and FFin hold the range as yyyyMMdd strings (four-digit year, then two-digit month and
    ''' day). Only the accept handler sets them, right before the queries embed them as SQL date
    ''' literals.
    ''' </summary>
    Private FIni As String
    Private FFin As String

    Private Sub frmFiltroReporteVentas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The first of the current month, built from its year, month and day.
        txtDesde.Fecha = New Date(Year(Now), Month(Now), 1)

        ' The range starts on the first of the month and, by default, ends on whatever DameFecha
        ' returns.
        txtHasta.Fecha = DameFecha()

        ' The format path is restored from section VENDEDORES, key REPORTE; with no saved entry
        ' the empty default leaves the field blank, which the accept handler rejects.
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "VENDEDORES", "REPORTE", "")

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' Both checks return before anything is saved or queried, so only a path to an existing
        ' file ever reaches Formatos.ini.
        If Len(txtFormato.Texto) = 0 Then

            Mensaje.Mensaje("Debes especificar el formato de Impresión del documento.", "", True, False, True)

            txtFormato.Enfoca()

            Exit Sub

        End If

        If Not System.IO.File.Exists(txtFormato.Texto) Then

            Mensaje.Mensaje("No se encontró la ruta del formato de impresión:", txtFormato.Texto, True, False, True)

            txtFormato.Enfoca()

            Exit Sub

        End If

        ' The path is saved before querying so the next load and the salesperson picker read this
        ' same format.
        EscribirDatosIni(AppPath() & "\Formatos.ini", "VENDEDORES", "REPORTE", txtFormato.Texto)

        FIni = Format(txtDesde.Fecha, "yyyyMMdd")
        FFin = Format(txtHasta.Fecha, "yyyyMMdd")
         
        Dim objConn As New clsConexiones.clsConexiones
        Dim SQLConn As New SqlClient.SqlConnection

        Dim Cadena As String
        Dim Res As DataTable

        ' One connection serves both reads and is closed after the second; the rows are already in
        ' memory tables by then.
        objConn.Conexion(SQLConn)

        Dim Resultado As DataTable

        ' With a salesperson key, both queries also match the document's VENDEDOR column;
        ' otherwise every salesperson is included. Quotes in the key are doubled so it stays
        ' inside its SQL literal. Rows with STATUS 'C' are left out. The client's VENDEDOR is
        ' aliased AGENTE so it does not collide with the document's VENDEDOR column.
        If Len(txtVendedor.Texto) > 0 Then

            '----- FACTURAS
             Cadena = "SELECT     dbo.FACTURAS_CAB.REFERENCIA, dbo.FACTURAS_CAB.SERIE, dbo.FACTURAS_CAB.FOLIO, dbo.FACTURAS_CAB.DOCUMENTO, dbo.FACTURAS_CAB.TIPO, dbo.FACTURAS_CAB.FECHA, " & _
                " dbo.FACTURAS_CAB.FECHAV, dbo.FACTURAS_CAB.USUARIO, dbo.FACTURAS_CAB.VENDEDOR, dbo.FACTURAS_CAB.STATUS, dbo.FACTURAS_CAB.SUBTOTAL_ANTES_DESC,  " & _
                " dbo.FACTURAS_CAB.DESCUENTO_MONTO, dbo.FACTURAS_CAB.SUBTOTAL_DESP_DESC, dbo.FACTURAS_CAB.IVA, dbo.FACTURAS_CAB.TOTAL, dbo.FACTURAS_CAB.OBSERVACIONES,  " & _
                " dbo.FACTURAS_CAB.LISTA_PRECIOS, dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.SALDO, dbo.CLIENTES.RFC, dbo.CLIENTES.VENDEDOR AS AGENTE,  " & _
                " dbo.CLIENTES.LIM_CREDITO, dbo.CLIENTES.DIAS_CREDITO " & _
                "FROM         dbo.FACTURAS_CAB INNER JOIN " & _
                " dbo.CLIENTES ON dbo.FACTURAS_CAB.CLIENTE = dbo.CLIENTES.CLAVE  " & _
                 "WHERE dbo.FACTURAS_CAB.VENDEDOR = '" & Replace(txtVendedor.Texto, "'", "''") & "' AND FECHA BETWEEN '" & FIni & "' AND '" & FFin & "' AND FACTURAS_CAB.STATUS<>'C' ORDER BY dbo.FACTURAS_CAB.FOLIO"
             ' Invoice rows become the base table that the remission rows are appended to.
             Resultado = objConn.LeerSQL(Cadena, SQLConn)
            '---- REMISIONES 
            Cadena = "SELECT     dbo.REMISIONES_CAB.REFERENCIA, dbo.REMISIONES_CAB.SERIE, dbo.REMISIONES_CAB.FOLIO, dbo.REMISIONES_CAB.DOCUMENTO, dbo.REMISIONES_CAB.TIPO, dbo.REMISIONES_CAB.FECHA, " & _
                " dbo.REMISIONES_CAB.FECHAV, dbo.REMISIONES_CAB.USUARIO, dbo.REMISIONES_CAB.VENDEDOR, dbo.REMISIONES_CAB.STATUS, dbo.REMISIONES_CAB.SUBTOTAL_ANTES_DESC,  " & _
                " dbo.REMISIONES_CAB.DESCUENTO_MONTO, dbo.REMISIONES_CAB.SUBTOTAL_DESP_DESC, dbo.REMISIONES_CAB.IVA, dbo.REMISIONES_CAB.TOTAL, dbo.REMISIONES_CAB.OBSERVACIONES,  " & _
                " dbo.REMISIONES_CAB.LISTA_PRECIOS, dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.SALDO, dbo.CLIENTES.RFC, dbo.CLIENTES.VENDEDOR AS AGENTE,  " & _
                " dbo.CLIENTES.LIM_CREDITO, dbo.CLIENTES.DIAS_CREDITO " & _
                "FROM         dbo.REMISIONES_CAB INNER JOIN " & _
                " dbo.CLIENTES ON dbo.REMISIONES_CAB.CLIENTE = dbo.CLIENTES.CLAVE  " & _
                 "WHERE dbo.REMISIONES_CAB.VENDEDOR = '" & Replace(txtVendedor.Texto, "'", "''") & "' AND FECHA BETWEEN '" & FIni & "' AND '" & FFin & "' AND REMISIONES_CAB.STATUS<>'C' ORDER BY dbo.REMISIONES_CAB.FOLIO"

            ' Remissions use the same column list and order as invoices, so their rows fit the
            ' invoice table.
            Res = objConn.LeerSQL(Cadena, SQLConn)
        Else
             '----- FACTURAS
            Cadena = "SELECT     dbo.FACTURAS_CAB.REFERENCIA, dbo.FACTURAS_CAB.SERIE, dbo.FACTURAS_CAB.FOLIO, dbo.FACTURAS_CAB.DOCUMENTO, dbo.FACTURAS_CAB.TIPO, dbo.FACTURAS_CAB.FECHA, " & _
                " dbo.FACTURAS_CAB.FECHAV, dbo.FACTURAS_CAB.USUARIO, dbo.FACTURAS_CAB.VENDEDOR, dbo.FACTURAS_CAB.STATUS, dbo.FACTURAS_CAB.SUBTOTAL_ANTES_DESC,  " & _
                " dbo.FACTURAS_CAB.DESCUENTO_MONTO, dbo.FACTURAS_CAB.SUBTOTAL_DESP_DESC, dbo.FACTURAS_CAB.IVA, dbo.FACTURAS_CAB.TOTAL, dbo.FACTURAS_CAB.OBSERVACIONES,  " & _
                " dbo.FACTURAS_CAB.LISTA_PRECIOS, dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.SALDO, dbo.CLIENTES.RFC, dbo.CLIENTES.VENDEDOR AS AGENTE,  " & _
                " dbo.CLIENTES.LIM_CREDITO, dbo.CLIENTES.DIAS_CREDITO " & _
                "FROM         dbo.FACTURAS_CAB INNER JOIN " & _
                " dbo.CLIENTES ON dbo.FACTURAS_CAB.CLIENTE = dbo.CLIENTES.CLAVE  " & _
                 "WHERE FECHA BETWEEN '" & FIni & "' AND '" & FFin & "' AND FACTURAS_CAB.STATUS<>'C' ORDER BY dbo.FACTURAS_CAB.FOLIO"
            Resultado = objConn.LeerSQL(Cadena, SQLConn)
            '---- REMISIONES 
            Cadena = "SELECT     dbo.REMISIONES_CAB.REFERENCIA, dbo.REMISIONES_CAB.SERIE, dbo.REMISIONES_CAB.FOLIO, dbo.REMISIONES_CAB.DOCUMENTO, dbo.REMISIONES_CAB.TIPO, dbo.REMISIONES_CAB.FECHA, " & _
                " dbo.REMISIONES_CAB.FECHAV, dbo.REMISIONES_CAB.USUARIO, dbo.REMISIONES_CAB.VENDEDOR, dbo.REMISIONES_CAB.STATUS, dbo.REMISIONES_CAB.SUBTOTAL_ANTES_DESC,  " & _
                " dbo.REMISIONES_CAB.DESCUENTO_MONTO, dbo.REMISIONES_CAB.SUBTOTAL_DESP_DESC, dbo.REMISIONES_CAB.IVA, dbo.REMISIONES_CAB.TOTAL, dbo.REMISIONES_CAB.OBSERVACIONES,  " & _
                " dbo.REMISIONES_CAB.LISTA_PRECIOS, dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CLIENTES.SALDO, dbo.CLIENTES.RFC, dbo.CLIENTES.VENDEDOR AS AGENTE,  " & _
                " dbo.CLIENTES.LIM_CREDITO, dbo.CLIENTES.DIAS_CREDITO " & _
                "FROM         dbo.REMISIONES_CAB INNER JOIN " & _
                " dbo.CLIENTES ON dbo.REMISIONES_CAB.CLIENTE = dbo.CLIENTES.CLAVE  " & _
                 "WHERE FECHA BETWEEN '" & FIni & "' AND '" & FFin & "' AND REMISIONES_CAB.STATUS<>'C' ORDER BY dbo.REMISIONES_CAB.FOLIO"

            Res = objConn.LeerSQL(Cadena, SQLConn)
        End If

        SQLConn.Close()

        ' ImportRow copies each remission row into the invoice table. The result is all invoices
        ' sorted by FOLIO, then all remissions sorted by FOLIO, with no re-sort of the combined
        ' table.
        Dim fila As DataRow
        For Each fila In Res.Rows
            Resultado.ImportRow(fila)
        Next

        ' The wait cursor covers only the XML write; the queries above run with the normal cursor.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim ds As New DataSet

        ds.Tables.Add(Resultado)
        ' The table name becomes the element name for each row in the XML.
        ds.Tables(0).TableName = "RESUMEN"

        Dim Archivo As String = AppPath()
        ' Only the root of the application path is kept (e.g. "C:\" or "/"), so the file
        ' always goes to \XML on that drive. That folder must already exist, or WriteXml throws.
        Archivo = System.IO.Path.GetPathRoot(AppPath()) & "XML\ReporteVendedor.xml"

        ' WriteSchema embeds the column definitions, so the types survive when the XML is read
        ' back. An existing file at this path is replaced on each run.
        ds.WriteXml(Archivo, XmlWriteMode.WriteSchema)

        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' The form is hidden rather than closed, so its fields stay readable for the title and
        ' period below.
        Me.Hide()

        Dim clsRepImp As New ReportesImpresiones.clsReportesImpresiones
        clsRepImp.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Normal
        clsRepImp.Titulo = txtTitulo.Texto
        ' The period uses the text shown in the date fields, not the yyyyMMdd strings.
        clsRepImp.Periodo = txtDesde.Texto & " al " & txtHasta.Texto
        clsRepImp.SeleccionFormato(txtFormato.Texto, Archivo)

        clsRepImp = Nothing
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim Dialogo As New OpenFileDialog

        ' Only .rpt files are offered. CheckFileExists is off, so a typed name that does not exist
        ' can still come back; the accept handler's File.Exists check catches it.
        Dialogo.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt" 

        Dialogo.Multiselect = False
        Dialogo.CheckFileExists = False
        Dialogo.Title = "Selección del archivo"
        Dialogo.ShowDialog()

        ' A cancelled dialog leaves FileName empty, so the current path is kept.
        If Not Dialogo.FileName = "" Then
            Dim fileName As String = Dialogo.FileName
            Me.txtFormato.Texto = fileName
        End If

        Dialogo = Nothing

    End Sub

    Private Sub txtFormato_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFormato.Load

    End Sub

    ''' <summary>
    ''' The chosen key is written to the field before its name is looked up. If no VENDEDORES row
    ''' matches, the title and format stay as they were. On a match, the format is reloaded from
    ''' Formatos.ini, replacing any unsaved path in the field.
    ''' </summary>
    Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick

        Dim objVendedores As New clsVendedores
        objVendedores.AyudaVendedores()

        If objVendedores.Ok Then
            txtVendedor.Texto = objVendedores.Clave

            Dim SQLConn As New SqlClient.SqlConnection

            Dim objConn As New clsConexiones.clsConexiones
            objConn.Conexion(SQLConn)

            Dim Resultado As New DataTable

            Resultado = objConn.LeerSQL("SELECT NOMBRE FROM VENDEDORES WHERE CLAVE='" & Replace(txtVendedor.Texto, "'", "''") & "'", SQLConn)

            If Resultado.Rows.Count > 0 Then
                txtTitulo.Texto = "Reporte de ventas " & Resultado.Rows(0)(0)
                txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "VENDEDORES", "REPORTE", "")
            End If

            SQLConn.Close()
        End If

        objVendedores = Nothing

    End Sub

    Private Sub txtVendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVendedor.Load

    End Sub
End Class
