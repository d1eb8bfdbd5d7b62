' Maintenance window whose buttons either open other forms or run one-shot batch jobs against the
' SQL Server database. Most batch jobs follow one pattern: create a clsConexiones helper and a
' SqlConnection, get the connection through Conexion, read rows with LeerSQL into a DataTable,
' issue one EjecutaSQL statement per row, and close the connection at the end. SQL text is built
' by concatenation. Text values go through TextoSQL so embedded single quotes are doubled, while
' numeric values are concatenated as they come from the DataRow. Several jobs zero or delete a
' column or table first and then rebuild it from movement data, so rerunning them gives the same
' totals; others, such as the price scaling and the description append, change data again on every
' run.
Imports System.Data.SqlClient
Imports System.IO


Public Class frmHerramientas
    Dim strError As String = ""
    ''' <summary>
    ''' Next free row index in DataGridView1 for descriptions MeteLote cannot parse; it is never
    ''' reset, so it keeps counting across repeated clicks of btnLotes while the form stays open.
    ''' </summary>
    Dim Ren As Integer = 0

    Private Sub btnPendXSurtir_Click(sender As Object, e As EventArgs) Handles btnPendXSurtir.Click
        '--ACTUALIZA EL CAMPO DE PENDXSURTIR EN INVENTARIO
        Dim oConexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection
        Dim Codigo As String
        Dim SQL As String
        Dim Registro As DataRow
        Dim Datos As DataTable
        ' Conexion returning False ends the job before any statement runs, so nothing is zeroed
        ' when no connection is obtained.
        If oConexion.Conexion(Cnx) = False Then Exit Sub

        ' Every code is zeroed first because the loop below only touches codes that appear in
        ' status 'A' orders; any other code keeps 0.
        oConexion.EjecutaSQL("UPDATE INVENTARIO SET PENDXSURTIR=0", Cnx)

        ' Pending quantity per code is the sum of CANTIDAD minus ENLAZADOS over lines of orders
        ' whose header STATUS is 'A'. For example, lines of 10 with 4 linked and 5 with 5 linked
        ' give 6.
        SQL = "SELECT     dbo.PEDIDOS_PART.CODIGO, SUM(dbo.PEDIDOS_PART.CANTIDAD - dbo.PEDIDOS_PART.ENLAZADOS) AS PEND " & _
              "FROM   dbo.PEDIDOS_CAB INNER JOIN dbo.PEDIDOS_PART ON dbo.PEDIDOS_CAB.ID = dbo.PEDIDOS_PART.IDDOCTO " & _
              "WHERE  (dbo.PEDIDOS_CAB.STATUS = N'A') " & _
              "GROUP BY dbo.PEDIDOS_PART.CODIGO"
        Datos = New DataTable
        Datos = oConexion.LeerSQL(SQL, Cnx)
        For Each Registro In Datos.Rows
            Codigo = Trim(Registro("CODIGO"))
            ' The summed value is written as is, so a code whose lines have more linked than
            ' ordered gets a negative value here, unlike btnPendientes, which leaves such codes at
            ' 0.
            oConexion.EjecutaSQL("UPDATE INVENTARIO SET PENDXSURTIR= " & Registro("PEND") & " WHERE CODIGO='" & TextoSQL(Codigo) & "'", Cnx)
        Next
        Cnx.Close()
        Datos = Nothing

        MsgBox("Actualización de Pendientes por Surtir", MsgBoxStyle.OkOnly)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        '--ACTUALIZA EL CAMPO DE EXISTENCIAS
        Dim oConexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection
        Dim Codigo As String
        Dim SQL As String
        Dim Registro As DataRow
        Dim Datos As DataTable
        If oConexion.Conexion(Cnx) = False Then Exit Sub

        ' Both the per-item total and the per-warehouse table are zeroed so that items without
        ' MINV movements end at 0; the UPDATEs below only change rows that already exist and never
        ' insert EXISTENCIAS rows.
        oConexion.EjecutaSQL("UPDATE INVENTARIO SET EXISTENCIA=0", Cnx)
        oConexion.EjecutaSQL("UPDATE EXISTENCIAS SET EXISTENCIA=0", Cnx)

        ' Stock per code is the plain sum of MINV.CANTIDAD, so the total is net only when outgoing
        ' movements carry negative quantities; for example, +20 and -5 give 15.
        SQL = "SELECT CODIGO, SUM(CANTIDAD) AS EXISTENCIA FROM MINV  " & _
              " GROUP BY CODIGO"
        Datos = New DataTable
        Datos = oConexion.LeerSQL(SQL, Cnx)
        For Each Registro In Datos.Rows
            Codigo = Trim(Registro("CODIGO"))
            oConexion.EjecutaSQL("UPDATE INVENTARIO SET EXISTENCIA= " & Registro("EXISTENCIA") & " WHERE CODIGO='" & TextoSQL(Codigo) & "'", Cnx)
        Next

        ' A second pass groups the same movements by code and BOD_ORIGEN and writes each group to
        ' the EXISTENCIAS row whose BODEGA equals that origin warehouse.
        SQL = "SELECT     CODIGO, BOD_ORIGEN, SUM(CANTIDAD) AS CANT " & _
              " FROM dbo.MINV" & _
              " GROUP BY CODIGO, BOD_ORIGEN"
        Datos = oConexion.LeerSQL(SQL, Cnx)
        For Each Registro In Datos.Rows
            Codigo = Trim(Registro("CODIGO"))
            oConexion.EjecutaSQL("UPDATE EXISTENCIAS SET EXISTENCIA= " & Registro("CANT") & " WHERE CODIGO='" & TextoSQL(Codigo) & "' AND BODEGA='" & TextoSQL(Registro("BOD_ORIGEN")) & "'", Cnx)
        Next

        Cnx.Close()
        Datos = Nothing

        MsgBox("Actualización de Existencias concluida con éxito", MsgBoxStyle.OkOnly)
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        '--RESETEA EL SISTEMA:INVENTARIO Y SALDOS A 0; LIMPIA DOCUMENTOS Y FOLIOS.
        Dim Respuesta As MsgBoxResult
        Dim oConexion As clsConexiones.clsConexiones
        Dim Cnx As SqlConnection
        ' DefaultButton2 preselects No, so pressing Enter cancels this reset.
        Respuesta = MsgBox("Este es un proceso delicado" & vbCrLf & "¿Deseas continuar?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If Respuesta = vbNo Then Exit Sub

        oConexion = New clsConexiones.clsConexiones
        Cnx = New SqlConnection()
        If oConexion.Conexion(Cnx) = False Then Exit Sub

        ' Item master rows are kept, but every stock, cost, accumulated purchase and sale figure
        ' and both pending quantities go to 0.
        oConexion.EjecutaSQL("UPDATE INVENTARIO SET EXISTENCIA=0,  COSTO_PROM=0, ULT_COSTO=0, CMPAS_ACUMULADAS_CANT=0, CMPAS_ACUMULADAS_MONTO=0, VTAS_ACUMULADAS_CANT=0, VTAS_ACUMULADAS_MONTO=0, PENDXSURTIR=0, PENDXRECIBIR=0", Cnx)
        oConexion.EjecutaSQL("DELETE  FROM EXISTENCIAS", Cnx)
        oConexion.EjecutaSQL("DELETE FROM MINV", Cnx)
        oConexion.EjecutaSQL("DELETE FROM CXC", Cnx)
        oConexion.EjecutaSQL("UPDATE CLIENTES SET SALDO=0", Cnx)
        oConexion.EjecutaSQL("DELETE FROM CXP", Cnx)
        oConexion.EjecutaSQL("UPDATE PROVEEDORES SET SALDO=0", Cnx)
        ' Folio counters in DEF_DOCTOS and in the CxC and CxP concept tables restart at 1 in the
        ' same run that empties the document tables below.
        oConexion.EjecutaSQL("UPDATE DEF_DOCTOS SET FOLIO=1", Cnx)
        oConexion.EjecutaSQL("UPDATE CONCEPTOS_CXC SET FOLIO=1", Cnx)
        oConexion.EjecutaSQL("UPDATE CONCEPTOS_CXP SET FOLIO=1", Cnx)
        ' Each header table is deleted together with its detail table: DOCTOS, COMPRAS and
        ' REMISIONES CAB with PART, and CABEZAS with PARTIDAS.
        oConexion.EjecutaSQL("DELETE FROM DOCTOS_CAB", Cnx)
        oConexion.EjecutaSQL("DELETE FROM DOCTOS_PART", Cnx)
        oConexion.EjecutaSQL("DELETE FROM COMPRAS_CAB", Cnx)
        oConexion.EjecutaSQL("DELETE FROM COMPRAS_PART", Cnx)
        oConexion.EjecutaSQL("DELETE FROM REMISIONES_CAB", Cnx)
        oConexion.EjecutaSQL("DELETE FROM REMISIONES_PART", Cnx)
        oConexion.EjecutaSQL("DELETE FROM CABEZAS", Cnx)
        oConexion.EjecutaSQL("DELETE FROM PARTIDAS", Cnx)
        Cnx.Close()

        MsgBox("Sistema reseteado concluida con éxito", MsgBoxStyle.OkOnly)

    End Sub

    Private Sub btnEliminaCaracteres_Click(sender As Object, e As EventArgs) Handles btnEliminaCaracteres.Click
        '--Descripción tiene " ' "
        Dim oConexion As clsConexiones.clsConexiones
        Dim Cnx As SqlConnection
        Dim Clave As String
        Dim Desc As String
        oConexion = New clsConexiones.clsConexiones
        Cnx = New SqlConnection
        If oConexion.Conexion(Cnx) = False Then Exit Sub
        Dim Datos As DataTable
        Dim Registro As DataRow
        Dim Hay As Boolean

        Datos = New DataTable
        ' Every item is read, but only items whose description contains an apostrophe are
        ' rewritten.
        Datos = oConexion.LeerSQL("SELECT CODIGO, DESCRIPCION FROM INVENTARIO ORDER BY CODIGO", Cnx)
        For Each Registro In Datos.Rows
            ' InStr returns the 1-based position of the first apostrophe, or 0 when there is none,
            ' so any nonzero value marks the row.
            Hay = InStr(Registro("DESCRIPCION"), "'") <> 0
            If Hay = True Then
                Clave = Registro("CODIGO")
                Desc = Registro("DESCRIPCION")
                ' QuitaRaros turns each apostrophe into a space, so "TUBO 1/2'" becomes "TUBO 1/2
                ' " and the length stays the same.
                Desc = QuitaRaros(Desc)
                oConexion.EjecutaSQL("UPDATE INVENTARIO SET DESCRIPCION='" & TextoSQL(Desc) & "' WHERE CODIGO='" & TextoSQL(Clave) & "'", Cnx)
            End If
        Next
        Cnx.Close()

        MsgBox("Listo")
    End Sub

    ''' <summary>
    ''' Builds a copy of Cadena one character at a time with Mid, whose index is 1-based, and puts a
    ''' space in place of every single quote; all other characters pass through unchanged.
    ''' </summary>
    Private Function QuitaRaros(ByVal Cadena As String) As String
        Dim Salida As String = ""
        Dim x As Integer
        Dim A As String
        For x = 1 To Len(Cadena)
            A = Mid(Cadena, x, 1)
            If A = "'" Then A = " "
            Salida = Salida & A
        Next
        Return Salida
    End Function

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal; for example,
    ''' O'NEIL becomes O''NEIL. Convert.ToString lets it also take non-string DataRow values such as
    ''' numbers.
    ''' </summary>
    Private Function TextoSQL(ByVal Valor As Object) As String
        Return Replace(Convert.ToString(Valor), "'", "''")
    End Function
    Private Sub btnPrecios_Click(sender As Object, e As EventArgs) Handles btnPrecios.Click
        Dim Forma As New frmPrecios
        ' ShowDialog blocks until the prices form closes.
        Forma.ShowDialog()
        Forma = Nothing
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        '--Eliminar existencias del MINV
        Dim Respuesta As MsgBoxResult
        Dim oConexion As clsConexiones.clsConexiones
        Dim Cnx As SqlConnection
        ' Unlike the full reset, this prompt does not preselect No.
        Respuesta = MsgBox("Este es un proceso delicado" & vbCrLf & "¿Deseas continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If Respuesta = vbNo Then Exit Sub

        oConexion = New clsConexiones.clsConexiones
        Cnx = New SqlConnection()
        If oConexion.Conexion(Cnx) = False Then Exit Sub

        ' Only stock is cleared: item stock goes to 0 and all MINV and EXISTENCIAS rows are
        ' deleted, while documents, balances and folios stay.
        oConexion.EjecutaSQL("update inventario set existencia=0", Cnx)
        oConexion.EjecutaSQL("delete from minv", Cnx)
        oConexion.EjecutaSQL("DELETE FROM EXISTENCIAS", Cnx)
        Cnx.Close()

        MsgBox("Inventario inicializado a 0", MsgBoxStyle.Information)
    End Sub

    Private Sub btnAuditoria_Click(sender As Object, e As EventArgs) Handles btnAuditoria.Click
        Dim frmNueva As New frmAuditoria
        frmNueva.ShowDialog()
        frmNueva = Nothing
    End Sub

    Private Sub btnCxC_Click(sender As Object, e As EventArgs) Handles btnCxC.Click
        Dim Forma As New frmCuadraCxC
        Forma.ShowDialog()
        Forma = Nothing
    End Sub

    Private Sub btnAlta_Click(sender As Object, e As EventArgs) Handles btnAlta.Click
        Dim oFrmInventario As New frmInventario
        oFrmInventario.ShowDialog()
        oFrmInventario = Nothing
    End Sub

    Private Sub btnProveedores_Click(sender As Object, e As EventArgs) Handles btnProveedores.Click
        Dim Forma As New net.frmProveedores
        Forma.ShowDialog()
        Forma = Nothing
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Forma As New frmClientes
        Forma.ShowDialog()
        Forma = Nothing
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' The client key renumbering runs in SegundaPasada.
        SegundaPasada()
    End Sub

    ''' <summary>
    ''' Replaces every client's CLAVE with a sequential number in CLAVE order. It rewrites the same
    ''' key in FACTURAS_CAB, REMISIONES_CAB, COTIZACIONES_CAB, PEDIDOS_CAB and CFDI.AduanaNombre so
    ''' those references follow the client.
    ''' </summary>
    Private Sub SegundaPasada()
        Dim Antes As String
        Dim Registro As DataRow
        Dim OConexion As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim Cnx As SqlConnection = New SqlConnection
        Dim DTClientes As DataTable
        Dim Nuevo As String
        Dim Cuantos As Long

        If OConexion.Conexion(Cnx) = False Then Exit Sub

        DTClientes = New DataTable
        ' The numbering follows CLAVE as sorted by the database; keys "A", "B", "C" become "1",
        ' "2", "3".
        DTClientes = OConexion.LeerSQL("SELECT * FROM CLIENTES ORDER BY CLAVE", Cnx)
        Cuantos = 1
        For Each Registro In DTClientes.Rows
            ' Antes is escaped once here and reused in all six WHERE clauses below.
            Antes = TextoSQL(Registro("CLAVE"))
            ' Assigning the Long counter to a String gives its decimal digits, so 12 becomes "12".
            Nuevo = Cuantos
            OConexion.EjecutaSQL("UPDATE CLIENTES SET CLAVE='" & Nuevo & "' WHERE CLAVE='" & Antes & "'", Cnx)
            OConexion.EjecutaSQL("UPDATE FACTURAS_CAB SET CLIENTE='" & Nuevo & "' WHERE CLIENTE='" & Antes & "'", Cnx)
            OConexion.EjecutaSQL("UPDATE REMISIONES_CAB SET CLIENTE='" & Nuevo & "' WHERE CLIENTE='" & Antes & "'", Cnx)
            OConexion.EjecutaSQL("UPDATE COTIZACIONES_CAB SET CLIENTE='" & Nuevo & "' WHERE CLIENTE='" & Antes & "'", Cnx)
            OConexion.EjecutaSQL("UPDATE PEDIDOS_CAB SET CLIENTE='" & Nuevo & "' WHERE CLIENTE='" & Antes & "'", Cnx)
            OConexion.EjecutaSQL("UPDATE CFDI SET AduanaNombre = '" & Nuevo & "' WHERE AduanaNombre='" & Antes & "'", Cnx)
            Cuantos += 1
            ' The form caption shows the counter as progress; after the last row it holds the
            ' client count plus one.
            Me.Text = Cuantos
        Next
        Cnx.Close()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        '----POR UNICA VEZ, PASA COSTOS DE DOCTOS_PART A INVENTARIO
        Dim OConexion As New clsConexiones.clsConexiones
        Dim Cnx As SqlConnection = New SqlConnection
        Dim DT As DataTable
        Dim Dr As DataRow

        OConexion.Conexion(Cnx)

        DT = New DataTable
        ' Every document line is read without ORDER BY, so a code that appears on several lines
        ' ends with the COSTO of whichever line is processed last.
        DT = OConexion.LeerSQL("SELECT * FROM DOCTOS_PART", Cnx)

        For Each Dr In DT.Rows
            ' Last cost and average cost are both set to the line cost; a line with COSTO 12.5
            ' sets both to 12.5.
            OConexion.EjecutaSQL("UPDATE INVENTARIO SET ULT_COSTO=" & Dr("COSTO") & ", COSTO_PROM=" & Dr("COSTO") & " WHERE CODIGO='" & TextoSQL(Dr("CODIGO")) & "'", Cnx)
        Next
        Cnx.Close()
        MsgBox("lISTO")
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        '----POR UNICA VEZ, NORMALIZA NOMBRES EN CFDI
        Dim OConexion As New clsConexiones.clsConexiones
        Dim Cnx As SqlConnection = New SqlConnection
        Dim DT As DataTable
        Dim Dr As DataRow
        Dim Folio As Long
        Dim Cliente As String
        Dim RFC As String

        OConexion.Conexion(Cnx)

        ' Takes CFDI rows from folio 3521 upward whose receiver RFC differs from the literal in
        ' the filter; Button7 handles the rows equal to it.
        DT = OConexion.LeerSQL("SELECT FOLIO, CLIENTE, RECEPRFC FROM CFDI WHERE FOLIO >=3521 AND RECEPRFC <>'XAXX010101000'", Cnx)

        For Each Dr In DT.Rows
            Folio = Dr("FOLIO")
            Cliente = Dr("CLIENTE")
            RFC = Dr("RECEPRFC")
            ' The invoice header with the same folio gets the CFDI client key.
            OConexion.EjecutaSQL("UPDATE FACTURAS_CAB SET CLIENTE='" & TextoSQL(Cliente) & "' WHERE FOLIO=" & Folio, Cnx)
            ' The client row is found by RFC, receives the same key, and has SALDO set to 0.5; if
            ' several clients share one RFC, all of them get that key.
            OConexion.EjecutaSQL("UPDATE CLIENTES SET CLAVE='" & TextoSQL(Cliente) & "', SALDO=0.5 WHERE RFC='" & TextoSQL(RFC) & "'", Cnx)
        Next
        Cnx.Close()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        '----POR UNICA VEZ, NORMALIZA NOMBRES EN CFDI
        Dim OConexion As New clsConexiones.clsConexiones
        Dim Cnx As SqlConnection = New SqlConnection
        Dim DT As DataTable
        Dim Dr As DataRow
        Dim Folio As Long
        Dim Cliente As String
        Dim Nombre As String

        OConexion.Conexion(Cnx)

        ' Handles the rows Button6 leaves out: CFDI rows from folio 3521 whose RFC equals the
        ' literal, which are matched to clients by receiver name instead of RFC.
        DT = OConexion.LeerSQL("SELECT FOLIO, CLIENTE, RECEPNOMBRE FROM CFDI WHERE FOLIO >=3521 AND RECEPRFC ='XAXX010101000'", Cnx)

        For Each Dr In DT.Rows
            Folio = Dr("FOLIO")
            Cliente = Dr("CLIENTE")
            Nombre = Dr("RECEPNOMBRE")
            OConexion.EjecutaSQL("UPDATE FACTURAS_CAB SET CLIENTE='" & TextoSQL(Cliente) & "' WHERE FOLIO=" & Folio, Cnx)
            ' Clients whose NOMBRE equals RECEPNOMBRE get the CFDI client key and SALDO 0.5.
            OConexion.EjecutaSQL("UPDATE CLIENTES SET CLAVE='" & TextoSQL(Cliente) & "', SALDO=0.5 WHERE NOMBRE='" & TextoSQL(Nombre) & "'", Cnx)
        Next
        Cnx.Close()
    End Sub

    Private Sub btnRemision_Click(sender As Object, e As EventArgs) Handles btnRemision.Click
        '---OBTIENE CLIENTE DE UNA REMISIÓN
        Dim oConexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection
        oConexion.Conexion(Cnx)
        Dim Folio As Long
        Dim DTClte As DataTable

        DTClte = New DataTable
        ' Long.TryParse rejects Cancel and non-numeric input; the connection opened above is
        ' closed before leaving.
        If Not Long.TryParse(InputBox("NUMERO DE FOLIO"), Folio) Then
            Cnx.Close()
            Exit Sub
        End If
        DTClte = oConexion.LeerSQL("SELECT CLIENTE FROM REMISIONES_CAB WHERE FOLIO=" & Folio, Cnx)
        If DTClte.Rows.Count > 0 Then
            ' DTClte(0)(0) is the CLIENTE column of the first matching header.
            MsgBox("Cliente:" & DTClte(0)(0))
        Else
            MsgBox("Folio no encontrado")
        End If
        Cnx.Close()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        '---ACTUALIZA  CLIENTE DE UNA REMISIÓN
        Dim oConexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection
        Dim Cliente As String
        oConexion.Conexion(Cnx)
        Dim Folio As Long
        Dim DTClte As DataTable
        Dim Reng As Long

        DTClte = New DataTable
        If Not Long.TryParse(InputBox("NUMERO DE FOLIO"), Folio) Then
            Cnx.Close()
            Exit Sub
        End If
        Cliente = InputBox("CLAVE DEL CLIENTE")
        ' Reng holds the count returned by EjecutaSQL; the key is escaped inline here instead of
        ' through TextoSQL.
        Reng = oConexion.EjecutaSQL("UPDATE REMISIONES_CAB SET CLIENTE='" & Replace(Cliente, "'", "''") & "' WHERE FOLIO=" & Folio, Cnx)
        Cnx.Close()
        ' Only 1 and 0 produce a message; if several headers share the folio, all of them are
        ' updated and nothing is shown.
        If Reng = 1 Then
            MsgBox("Remisión actualizada con éxito")
        ElseIf Reng = 0 Then
            MsgBox("NO se encontró la remision")
        End If
    End Sub

    Private Sub btnBackup_Click(sender As Object, e As EventArgs) Handles btnBackup.Click
        Dim Forma As New frmRespaldos
        Forma.ShowDialog()
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim Forma As New frmAuditor
        Forma.ShowDialog()
    End Sub

    Private Sub frmHerramientas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnEjecucion_Click(sender As Object, e As EventArgs) Handles btnEjecucion.Click
        '----Ejecuta cualquier SQL
        Dim Cnx As New SqlConnection
        Dim oConexion As New clsConexiones.clsConexiones
        ' Runs the text in txtSQL exactly as typed, so it can change or delete any data the
        ' connection can reach.
        Try
            oConexion.Conexion(Cnx)
            oConexion.EjecutaSQL(txtSQL.Text, Cnx)
        Catch ex As Exception
            Cnx.Close()
            MsgBox(ex.Message)
            Exit Sub
        End Try
        Cnx.Close()
        MsgBox("Consulta realizada con éxito.")
    End Sub

    Private Sub btn0_Click(sender As Object, e As EventArgs) Handles btn0.Click
        '--CAMBIA A 0 LA UBICACION VACIA EN INVENTARIO
        Dim oConexion As New clsConexiones.clsConexiones
        Dim Registro As DataRow
        Dim Datos As New DataTable
        Dim Cnx As New SqlConnection
        Dim Ubi As Object


        oConexion.Conexion(Cnx)
        ' All items are read, and only those with a NULL UBICACION are set to the text '0'.
        Datos = oConexion.LeerSQL("SELECT CODIGO, UBICACION FROM INVENTARIO", Cnx)
        For Each Registro In Datos.Rows
            Ubi = Registro("UBICACION")
            ' IsDBNull catches a database NULL, and the Is Nothing test covers a missing value.
            If IsDBNull(Ubi) = True OrElse Ubi Is Nothing Then
                oConexion.EjecutaSQL("UPDATE INVENTARIO SET UBICACION='0' WHERE CODIGO='" & TextoSQL(Registro("CODIGO")) & "'", Cnx)
            Else
            End If
        Next
        Cnx.Close()

    End Sub

    Private Sub btnPendientes_Click(sender As Object, e As EventArgs) Handles btnPendientes.Click
        '----RECALCULA LOS PEND X SURTIR EN INVENTARIO
        Dim oConexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection
        ' The wait cursor goes back to default only after the last update.
        Me.Cursor = Cursors.WaitCursor
        Dim DT As New DataTable
        Dim Resto As Double
        Dim DR As DataRow

        oConexion.Conexion(Cnx)

        oConexion.EjecutaSQL("UPDATE INVENTARIO SET PENDXSURTIR=0", Cnx)

        ' Uses the same open-order data as btnPendXSurtir, but CANTIDAD and ENLAZADOS are summed
        ' separately and subtracted below in code.
        DT = oConexion.LeerSQL("SELECT     TOP (100) PERCENT dbo.PEDIDOS_PART.CODIGO, SUM(dbo.PEDIDOS_PART.CANTIDAD) AS CANTIDAD, " & _
                               "SUM(dbo.PEDIDOS_PART.ENLAZADOS) AS ENLAZADOS  " & _
                               "FROM         dbo.PEDIDOS_CAB INNER JOIN  dbo.PEDIDOS_PART ON dbo.PEDIDOS_CAB.ID = dbo.PEDIDOS_PART.IDDOCTO " & _
                               "WHERE     (dbo.PEDIDOS_CAB.STATUS = N'A')  " & _
                               "GROUP BY dbo.PEDIDOS_PART.CODIGO " & _
                               "ORDER BY dbo.PEDIDOS_PART.CODIGO", Cnx)

        PBar.Value = 0
        ' Maximum is set only when rows exist; PBar.Value rises by one per row, so it ends exactly
        ' at Maximum and never passes it.
        If DT.Rows.Count > 0 Then PBar.Maximum = DT.Rows.Count

        For Each DR In DT.Rows
            ' Resto is the balance per code. For example, 10 ordered and 4 linked give 6, while 10
            ' ordered and 12 linked give -2, which is skipped, so that code stays at the 0 written
            ' above.
            Resto = DR("CANTIDAD") - DR("ENLAZADOS")
            If Resto > 0 Then
                oConexion.EjecutaSQL("UPDATE INVENTARIO SET PENDXSURTIR=" & Resto & " WHERE CODIGO='" & TextoSQL(DR("CODIGO")) & "'", Cnx)
            End If
            PBar.Value = PBar.Value + 1
            PBar.Refresh()
        Next
        Cnx.Close()
        Me.Cursor = Cursors.Default
        MsgBox("Pend x Surtir calculado con éxito.")
    End Sub

    Private Sub btnRecibir_Click(sender As Object, e As EventArgs) Handles btnRecibir.Click
        '----RECALCULA LOS PEND X RECIBIR EN INVENTARIO
        Dim oConexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection
        Me.Cursor = Cursors.WaitCursor
        Dim DT As New DataTable
        Dim Resto As Double
        Dim DR As DataRow

        oConexion.Conexion(Cnx)

        ' PENDXRECIBIR is zeroed for all items before the recalculation.
        oConexion.EjecutaSQL("UPDATE INVENTARIO SET PENDXRECIBIR=0", Cnx)

        ' Reads the same status 'A' PEDIDOS totals as btnPendientes, so on the same data both
        ' fields receive the same positive balances.
        DT = oConexion.LeerSQL("SELECT     TOP (100) PERCENT dbo.PEDIDOS_PART.CODIGO, SUM(dbo.PEDIDOS_PART.CANTIDAD) AS CANTIDAD, " & _
                               "SUM(dbo.PEDIDOS_PART.ENLAZADOS) AS ENLAZADOS  " & _
                               "FROM         dbo.PEDIDOS_CAB INNER JOIN  dbo.PEDIDOS_PART ON dbo.PEDIDOS_CAB.ID = dbo.PEDIDOS_PART.IDDOCTO " & _
                               "WHERE     (dbo.PEDIDOS_CAB.STATUS = N'A')  " & _
                               "GROUP BY dbo.PEDIDOS_PART.CODIGO " & _
                               "ORDER BY dbo.PEDIDOS_PART.CODIGO", Cnx)

        PBar.Value = 0
        If DT.Rows.Count > 0 Then PBar.Maximum = DT.Rows.Count

        For Each DR In DT.Rows
            Resto = DR("CANTIDAD") - DR("ENLAZADOS")
            If Resto > 0 Then
                oConexion.EjecutaSQL("UPDATE INVENTARIO SET PENDXRECIBIR=" & Resto & " WHERE CODIGO='" & TextoSQL(DR("CODIGO")) & "'", Cnx)
            End If
            PBar.Value = PBar.Value + 1
            PBar.Refresh()
        Next
        Cnx.Close()
        Me.Cursor = Cursors.Default
        MsgBox("Pend x recibir calculado con éxito.")
    End Sub

    Private Sub cmdActualización_Click(sender As Object, e As EventArgs) Handles cmdActualización.Click
        '---ACTUALIZACION ESPECIAL DE PRECIOS-------
        Dim Forma As New frmEspecial
        ' Show is modeless, so this form and the opened one stay usable together.
        Forma.Show()
    End Sub

    Private Sub btnZebra_Click(sender As Object, e As EventArgs) Handles btnZebra.Click
        Dim Forma As New frmEtiquetasZebra
        Forma.Show()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        '----POR UNICA VEZ PARA ALTA DE PROMOCIONES
        Dim oConexion As New clsConexiones.clsConexiones
        Dim Registro As DataRow
        Dim Datos As New DataTable
        Dim Cnx As New SqlConnection
        Dim SQL As String

        oConexion.Conexion(Cnx)

        ' Each POLITICAS key is checked against INVENTARIO first, so rerunning inserts only the
        ' keys that are still missing.
        Datos = oConexion.LeerSQL("SELECT CLAVE, DESCRIPCION FROM POLITICAS", Cnx)
        Dim Dt2 As New DataTable
        For Each Registro In Datos.Rows
            Dt2 = oConexion.LeerSQL("SELECT CODIGO FROM INVENTARIO WHERE CODIGO='" & TextoSQL(Registro("CLAVE")) & "'", Cnx)
            If Dt2.Rows.Count = 0 Then
                ' Each new item gets the policy key as CODIGO, its description, TIPO 'P' and
                ' UMEDIDA 'NA'.
                SQL = "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, TIPO, UMEDIDA) VALUES ('" & TextoSQL(Registro("CLAVE")) & "','" & TextoSQL(Registro("DESCRIPCION")) & "','P','NA')"
                oConexion.EjecutaSQL(SQL, Cnx)
            End If
        Next
        Cnx.Close()
        MsgBox("Claves de promociones dadas de alta en inventario con éxito")
    End Sub

    Private Sub btnCxP_Click(sender As Object, e As EventArgs) Handles btnCxP.Click
        Dim Forma As New frmCuadraCxP
        Forma.Show()

    End Sub


    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        '---APLICA EL IVA AL PRECIO DE LOS MOVIMIENTOS C_FACT EN MINV
        Dim Clave As String
        Dim SQL As String
        Dim oConexion As clsConexiones.clsConexiones
        Dim Cnx As SqlConnection
        Dim DT As DataTable
        Dim Registro As DataRow

        Clave = InputBox("clave")
        ' Any input other than the literal key ends the job before a connection is made.
        If Clave <> "0252" Then Exit Sub

        SQL = "Select * from minv where TIPO_DOCTO='C_FACT' AND FECHA>='20180401' "
        ' This assignment replaces the SELECT above, so only the join with INVENTARIO runs; it
        ' lists C_FACT movements from a fixed date onward together with the item's P_IVA.
        SQL = "SELECT  dbo.MINV.ID, dbo.INVENTARIO.P_IVA, dbo.INVENTARIO.CODIGO, dbo.MINV.TIPO_DOCTO, dbo.MINV.PRECIO " & _
              "FROM   dbo.MINV INNER JOIN  dbo.INVENTARIO ON dbo.MINV.CODIGO = dbo.INVENTARIO.CODIGO " & _
              "WHERE dbo.MINV.TIPO_DOCTO='C_FACT' AND MINV.FECHA>='20180401' "

        oConexion = New clsConexiones.clsConexiones
        Cnx = New SqlConnection
        oConexion.Conexion(Cnx)
        DT = New DataTable
        DT = oConexion.LeerSQL(SQL, Cnx)
        For Each Registro In DT.Rows
            ' Registro(1) is P_IVA and Registro(0) is the MINV ID; only movements of items with
            ' positive P_IVA are scaled.
            If Registro(1) > 0 Then
                ' Each run multiplies again: a price of 100 becomes 116 on the first run and
                ' 134.56 on the second.
                SQL = "update minv set precio = PRECIO * 1.16 WHERE ID=" & Registro(0)
                oConexion.EjecutaSQL(SQL, Cnx)
            End If
        Next
        Cnx.Close()
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim Registro As DataRow
        Dim Datos As New DataTable
        Dim Cnx As New SqlConnection

        Dim oConexion As New clsConexiones.clsConexiones
        oConexion.Conexion(Cnx)

        ' DOCUMENTO is recomputed from TIPO_DOCTO and FOLIO_DOCTO for every MINV row, so rerunning
        ' gives the same result.
        Datos = oConexion.LeerSQL("SELECT * FROM MINV", Cnx)
        For Each Registro In Datos.Rows
            ' DOCUMENTO becomes type, hyphen and folio; C_FACT with folio 15 gives "C_FACT-15".
            oConexion.EjecutaSQL("UPDATE MINV SET DOCUMENTO='" & TextoSQL(Registro("TIPO_DOCTO")) & "-" & TextoSQL(Registro("FOLIO_DOCTO")) & "' WHERE ID=" & Registro("ID"), Cnx)
        Next
        Cnx.Close()
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim Cnx As New SqlConnection
        ' Reads the fixed PNG from disk; a missing file raises before the connection is opened.
        Dim Imagenbb() As Byte = System.IO.File.ReadAllBytes("c:\XML\20.png")
        Dim oConexion As New clsConexiones.clsConexiones

        oConexion.Conexion(Cnx)
        Dim Comando As SqlCommand
        Dim SQL As String = "UPDATE INVENTARIO SET IMAGEN=@Imagen WHERE CODIGO='002'"
        Comando = New SqlCommand(SQL, Cnx)
        ' The bytes are passed as a SqlDbType.Image parameter rather than concatenated into the
        ' text, so binary content needs no escaping.
        Comando.Parameters.Add("@Imagen", SqlDbType.Image)
        Comando.Parameters("@Imagen").Value = Imagenbb
        'Ejecutamos la sentencia SQL
        Comando.ExecuteNonQuery()

        Dim DT02 As DataTable
        Dim registro02 As DataRow


        DT02 = New DataTable
        DT02 = oConexion.LeerSQL("SELECT IMAGEN FROM INVENTARIO WHERE CODIGO='002'", Cnx)
        ' DT02(0) is the first row, so a row with code '002' must exist or this index fails.
        registro02 = DT02(0)

        Dim image1 As System.Drawing.Image
        Dim bytes As Byte()
        bytes = CType(registro02(0), Byte())
        ' The MemoryStream wraps the array, Write copies the same bytes over themselves, and
        ' Position is reset to 0 so FromStream reads from the start.
        Using mifich As New MemoryStream(bytes, 0, bytes.Length)
            mifich.Write(bytes, 0, bytes.Length)
            mifich.Position = 0
            ' Image.FromStream needs its stream alive for the image's lifetime; copying into a new
            ' Bitmap lets the image outlive the stream that Using closes.
            image1 = New System.Drawing.Bitmap(System.Drawing.Image.FromStream(mifich, True))
        End Using
        Img1.Image = image1
    End Sub

    ''' <summary>
    ''' Encodes the same PNG as a Base64 string and builds an UPDATE text for code '002', then reads
    ''' IMAGEN for that code back and shows it in Img1.
    ''' </summary>
    Private Sub Prueba2()
        Dim base64String As String

        ' Calculate Base64 string
        Dim image As Byte() = System.IO.File.ReadAllBytes("c:\XML\20.png")
        base64String = System.Convert.ToBase64String(image)

        Dim SQL As String
        SQL = "UPDATE INVENTARIO SET IMAGEN='" & base64String & "' WHERE CODIGO='002'"
        Dim oconexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection


        oconexion.Conexion(Cnx)

        Dim DT02 As DataTable
        Dim registro02 As DataRow


        DT02 = New DataTable
        DT02 = oconexion.LeerSQL("SELECT IMAGEN FROM INVENTARIO WHERE CODIGO='002'", Cnx)
        registro02 = DT02(0)

        Dim image1 As System.Drawing.Image
        Dim bytes As Byte()
        bytes = CType(registro02(0), Byte())
        Using mifich As New MemoryStream(bytes, 0, bytes.Length)
            mifich.Write(bytes, 0, bytes.Length)
            image1 = System.Drawing.Image.FromStream(mifich, True)
        End Using
        Img1.Image = image1
        Img1.Image = image1
    End Sub

    Private Sub btnLotes_Click(sender As Object, e As EventArgs) Handles btnLotes.Click
        ' The two grid columns receive the codes and descriptions that MeteLote cannot parse.
        DataGridView1.Columns.Add("CODIGO", "CODIGO")
        DataGridView1.Columns.Add("DESCRIPCION", "DESCRIPCION")
        Dim oConexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection
        oConexion.Conexion(Cnx)
        Dim DT As New DataTable
        Dim Registro As DataRow
        ' Only items whose description contains both "C-" and "L-" are passed on, each with its
        ' current EXISTENCIA as the lot quantity.
        DT = oConexion.LeerSQL("SELECT * FROM INVENTARIO WHERE DESCRIPCION LIKE '%C-%' AND DESCRIPCION LIKE '%L-%'", Cnx)
        For Each Registro In DT.Rows
            MeteLote(Registro("DESCRIPCION"), oConexion, Cnx, Registro("CODIGO"), Registro("EXISTENCIA"))
        Next
        Cnx.Close()
        Beep()
    End Sub

    ''' <summary>
    ''' Splits a description into a lot number, taken between "L-" and the last "C-", and an expiry,
    ''' taken after that "C-". It then inserts a LOTES row and tags the item; any exception is
    ''' caught and the item is listed in DataGridView1 instead.
    ''' </summary>
    Private Sub MeteLote(ByVal Aux As String, cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection, Codigo As String, Existencia As Double)
        '--MARZO 2010
        Dim Caducidad As String
        Dim Pos2, i As Integer
        Dim Lote As String
        Dim FechaCad As Date
        Dim CaducidadAnt As String
        Dim FechaCre As String
        Try
            If InStr(Aux, "L-") > 0 Then
                Pos2 = InStr(Aux, "L-") + 2
                ' i is the lot length. In "X L-AB C-" the "L-" starts at 3 so Pos2 is 5, the last
                ' "C-" starts at 8 so i is 3, and Mid gives "AB ", which is trimmed to "AB". A
                ' "C-" before the "L-" makes i negative, Mid raises, and the row goes to the grid.
                i = InStrRev(Aux, "C-", , CompareMethod.Binary) - Pos2
                Lote = Trim(Mid(Aux, Pos2, i))

                Pos2 = InStrRev(Aux, "C-", , CompareMethod.Binary) + 2
                Caducidad = Mid(Aux, Pos2)
                ' The text after "C-" is read as month and year; the "01/" prefix lets CType parse
                ' it as the first day of that month under the current culture, and text that
                ' cannot be parsed raises and is listed in the grid.
                Caducidad = "01" & "/" & Caducidad
                FechaCad = CType(Caducidad, Date)
                CaducidadAnt = FechaCad.ToString("yyyyMMdd")
                FechaCre = Date.Now.ToString("yyyyMMdd")
                ' CANTIDAD and PENDIENTES both start at the item's stock, and both dates are
                ' stored as yyyyMMdd text.
                cls.EjecutaSQL("INSERT INTO LOTES (CODIGO, CANTIDAD, LOTE, CADUCIDAD, PENDIENTES, FECHA) VALUES ('" & TextoSQL(Codigo) & "'," & Existencia & _
                               ",'" & TextoSQL(Lote) & "','" & CaducidadAnt & "'," & Existencia & ",'" & FechaCre & "')", cnx)
                ' TXTLIBRE1 'L' marks the item as having a lot row.
                cls.EjecutaSQL("UPDATE INVENTARIO SET TXTLIBRE1='L' WHERE CODIGO='" & TextoSQL(Codigo) & "'", cnx)
            End If
        Catch ex As Exception
            ' The failing code and its full description are written to grid row Ren, which then
            ' advances.
            DataGridView1.Rows.Add()
            DataGridView1.Item(0, Ren).Value = Codigo
            DataGridView1.Item(1, Ren).Value = Aux
            Ren += 1

        End Try

    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim oConexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection
        Dim DT As New DataTable
        Dim DR As DataRow
        Dim Desc As String

        oConexion.Conexion(Cnx)

        DT = New DataTable
        ' NUMLIBRE5=0 selects items not yet reviewed; each saved edit sets it to 1, so later runs
        ' skip that item.
        DT = oConexion.LeerSQL("SELECT CODIGO, DESCRIPCION FROM INVENTARIO WHERE DESCRIPCION LIKE '%C-%' AND DESCRIPCION LIKE '%L-%' AND NUMLIBRE5=0", Cnx)
        For Each DR In DT.Rows
            ' The prompt is prefilled with the current description. Cancel returns an empty string
            ' and jumps past the loop, which ends the whole session rather than skipping one item.
            Desc = InputBox("", , DR("DESCRIPCION"))
            If Desc = "" Then GoTo Saltar
            oConexion.EjecutaSQL("UPDATE INVENTARIO SET DESCRIPCION='" & Replace(Desc, "'", "''") & "', NUMLIBRE5=1 WHERE CODIGO='" & TextoSQL(DR("CODIGO")) & "'", Cnx)
        Next
Saltar:
        Cnx.Close()

        Beep()
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim oConexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection
        Dim DT As New DataTable
        Dim DR As DataRow
        Dim Desc As String
        Dim Modif As String
        Dim Modif2 As String

        oConexion.Conexion(Cnx)

        DT = New DataTable
        ' Each item whose code contains a hyphen is split at its first hyphen.
        DT = oConexion.LeerSQL("SELECT CODIGO, DESCRIPCION FROM INVENTARIO WHERE CODIGO LIKE '%-%'", Cnx)
        For Each DR In DT.Rows
            Modif = DR(0)
            Modif2 = DR(0)
            Desc = DR(1)
            ' For code "AB-12", Modif becomes "AB" and Modif2 becomes "12"; a description "PERNO"
            ' is kept in TXTLIBRE3 and becomes "PERNO 12".
            Modif = Mid(Modif, 1, InStr(Modif, "-") - 1)
            Modif2 = Mid(Modif2, InStr(Modif2, "-") + 1)
            oConexion.EjecutaSQL("UPDATE INVENTARIO SET TXTLIBRE1='" & TextoSQL(Modif) & "', TXTLIBRE2='" & TextoSQL(Modif2) & "', TXTLIBRE3='" & TextoSQL(Desc) & "' WHERE CODIGO='" & TextoSQL(DR(0)) & "'", Cnx)
            ' The suffix is appended to the description read at the start of the job, so running
            ' again gives "PERNO 12 12".
            oConexion.EjecutaSQL("UPDATE INVENTARIO SET DESCRIPCION='" & TextoSQL(Desc & " " & Modif2) & "' WHERE CODIGO='" & TextoSQL(DR(0)) & "'", Cnx)
        Next

        Cnx.Close()
    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim Archivo As String
        Dim Img As OpenFileDialog
        Img = New OpenFileDialog
        Img.Filter = "Gráficos de red portátiles (*.png)|*.png"
        Img.Multiselect = False
        ' With CheckFileExists False, a typed name is accepted even if the file does not exist;
        ' that path then fails in Image.FromFile.
        Img.CheckFileExists = False
        Img.Title = "Selección del archivo"
        Img.ShowDialog()
        ' Cancel leaves FileName empty and jumps to Msygo without touching the database.
        If Img.FileName = "" Then GoTo Msygo
        Archivo = Img.FileName
        Img1.Image = Image.FromFile(Archivo)

        Dim Cnx As New SqlConnection
        Dim Imagenbb() As Byte = System.IO.File.ReadAllBytes(Archivo)
        Dim oConexion As New clsConexiones.clsConexiones

        oConexion.Conexion(Cnx)
        Dim Comando As SqlCommand
        ' This UPDATE has no WHERE clause, so every INVENTARIO row receives the chosen image.
        Dim SQL As String = "UPDATE INVENTARIO SET IMAGEN=@Imagen"
        Comando = New SqlCommand(SQL, Cnx)
        Comando.Parameters.Add("@Imagen", SqlDbType.Image)
        Comando.Parameters("@Imagen").Value = Imagenbb
        'Ejecutamos la sentencia SQL
        Comando.ExecuteNonQuery()
        Cnx.Close()
Msygo:
        Img = Nothing
    End Sub

    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim oConexion As New clsConexiones.clsConexiones
        Dim Cnx As New SqlConnection
        Dim DT As New DataTable
        Dim DT2 As DataTable
        Dim DR As DataRow
        oConexion.Conexion(Cnx)

        DT = New DataTable
        ' Lists lines of DEVPOS heads that have a negative quantity, together with each head's
        ' REFERENCIA and the item description.
        DT = oConexion.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS.FECHA, dbo.CABEZAS.TIPO, dbo.PARTIDAS.ID, dbo.PARTIDAS.CODIGO, " & _
                         "dbo.PARTIDAS.COSTO, dbo.CABEZAS.REFERENCIA, dbo.INVENTARIO.DESCRIPCION  " & _
            "FROM            dbo.CABEZAS INNER JOIN  " & _
                  " dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN  " & _
            " dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO  " & _
            "WHERE    (dbo.CABEZAS.TIPO = N'DEVPOS') AND (dbo.PARTIDAS.CANTIDAD < 0) " & _
            "ORDER BY dbo.CABEZAS.REFERENCIA", Cnx)
        For Each DR In DT.Rows
            ' The matching movement is found in MINV by DOCUMENTO equal to the head's REFERENCIA
            ' and by the same code; DOCUMENTO is the field that Button12 fills.
            DT2 = oConexion.LeerSQL("SELECT COSTO FROM MINV WHERE DOCUMENTO='" & TextoSQL(DR("REFERENCIA")) & "' AND CODIGO='" & TextoSQL(DR("CODIGO")) & "'", Cnx)
            If DT2.Rows.Count > 0 Then
                ' Only the first matching movement's COSTO is copied; lines without a match keep
                ' their cost.
                oConexion.EjecutaSQL("UPDATE PARTIDAS SET COSTO=" & DT2(0)("COSTO") & " WHERE ID= " & DR("ID"), Cnx)
            End If
        Next

        Cnx.Close()
    End Sub
End Class
