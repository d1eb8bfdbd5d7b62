' Rebuilds the cost of outgoing inventory movements by consuming the oldest pending entry layers
' first. Button1_Click first resets the layer state, either for every code or for one code. It
' then walks each code's 'PUBLICO' movements in ID order and calls RestaCapas for each one.
' RestaCapas reads the layers that still have PENDXCOSTEAR, takes the needed quantity, records the
' consumption, and returns the weighted cost that is written to MINV.COSTO. CostoCapas does the
' same selection and averaging without writing anything. Both functions share the Capas array.
Imports System.Data.SqlClient
Public Class frmPeps
    ''' <summary>
    ''' One layer consumed by a movement: the ID of the MINV row supplying it, the quantity taken
    ''' from that row, and its unit cost.
    ''' </summary>
    Private Structure SCapas
        Dim ID As Long
        Dim Cantidad As Double
        Dim Costo As Double
    End Structure
    ''' <summary>
    ''' Shared by CostoCapas and RestaCapas. Each call resets it with ReDim Capas(0), and slot 0 is
    ''' never filled, so real entries start at index 1.
    ''' </summary>
    Dim Capas() As SCapas

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Asks for confirmation first because the rebuild deletes DETALLE_CAPAS rows and
        ' overwrites pending quantities and costs.
        If modInventario.Mensaje.Mensaje("El proceso es delicado, ¿deseas continuar?", "", True, True, True) = False Then
            Exit Sub
        End If
        Dim obj As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        ' The code box is only required when it is visible, and rad1 controls that visibility.
        If txtCodigo.Visible = True And txtCodigo.Text = "" Then
            Call modInventario.Mensaje.Mensaje("Debes especificar el código que deseas auditar.", "", True, False, True)
            txtCodigo.Focus()
            Exit Sub
        End If
        Call obj.Conexion(Conn)
        Try

        Dim Dt As DataTable = New DataTable
        Dim Sql As String
        Dim Cantidad As Double
        Dim Costo As Double
        Dim ID As Long
        Dim Codigo As String

        ' Reset step: clearing the detail rows and setting PENDXCOSTEAR back to CANTIDAD for
        ' positive movements turns every entry back into a full layer. Without this, layers
        ' consumed in an earlier run would stay used up. Rows with zero or negative quantity stay
        ' at 0 and are never picked as layers.
        If radTodos.Checked = True Then
            Sql = "DELETE FROM DETALLE_CAPAS"
            obj.EjecutaSQL(Sql, Conn)
            Sql = "UPDATE MINV SET PENDXCOSTEAR=0"
            obj.EjecutaSQL(Sql, Conn)
            Sql = "UPDATE MINV SET PENDXCOSTEAR=CANTIDAD WHERE CANTIDAD>0"
            obj.EjecutaSQL(Sql, Conn)
        Else
            ' Same reset limited to one code. Detail rows are matched through the MINV row of the
            ' layer they consumed.
            Sql = "DELETE d from DETALLE_CAPAS d INNER JOIN MINV m ON  d.IDCAPA = m.ID WHERE m.CODIGO=@Codigo"
            EjecutaPorCodigo(Sql, txtCodigo.Text, Conn)
            Sql = "UPDATE MINV SET PENDXCOSTEAR=0 WHERE CODIGO=@Codigo"
            EjecutaPorCodigo(Sql, txtCodigo.Text, Conn)
            Sql = "UPDATE MINV SET PENDXCOSTEAR=CANTIDAD WHERE CANTIDAD>0 AND CODIGO=@Codigo"
            EjecutaPorCodigo(Sql, txtCodigo.Text, Conn)
        End If

        Dim TD As DataTable = New DataTable
        If radTodos.Checked = True Then
            TD = obj.LeerSQL("SELECT CODIGO FROM INVENTARIO ORDER BY CODIGO", Conn)
        Else
            'MANDA AUDITAR SOLO UN CODIGO
            TD = LeerPorCodigo("SELECT CODIGO FROM INVENTARIO WHERE CODIGO=@Codigo", txtCodigo.Text, Conn)
        End If

        For Each fila As DataRow In TD.Rows
            Dim Mov As DataTable = New DataTable
            ' Only 'PUBLICO' movements consume layers. Reading them in ascending ID means earlier
            ' movements take the oldest layers first.
            Mov = LeerPorCodigo("SELECT ID, CODIGO, CANTIDAD FROM MINV WHERE CODIGO=@Codigo AND TIPO_DOCTO='PUBLICO' ORDER BY ID ASC", fila.Item(0), Conn)
            For Each Movimiento In Mov.Rows
                Codigo = Movimiento.Item("CODIGO")
                ' The sign of the stored quantity is dropped, so the movement always consumes a
                ' positive amount.
                Cantidad = Math.Abs(Movimiento.Item("CANTIDAD"))
                ID = Movimiento.Item("ID")

                Costo = RestaCapas(ID, Codigo, Cantidad)
                ' The invariant culture keeps the decimal point in the SQL literal no matter what
                ' the machine's regional settings are.
                Sql = "UPDATE MINV SET COSTO=" & Costo.ToString(Globalization.CultureInfo.InvariantCulture) & " WHERE ID=" & ID
                obj.EjecutaSQL(Sql, Conn)

            Next
        Next
        MsgBox("Listo#")
        Finally
            ' Runs even if a step throws, so the connection is released.
            Conn.Dispose()
        End Try

    End Sub
    Private Function LeerPorCodigo(ByVal Sql As String, ByVal Codigo As Object, ByVal Conn As SqlConnection) As DataTable
        Dim Tabla As New DataTable
        Using Cmd As New SqlCommand(Sql, Conn)
            Cmd.Parameters.AddWithValue("@Codigo", If(Codigo, DBNull.Value))
            Using Da As New SqlDataAdapter(Cmd)
                Da.Fill(Tabla)
            End Using
        End Using
        Return Tabla
    End Function
    Private Sub EjecutaPorCodigo(ByVal Sql As String, ByVal Codigo As Object, ByVal Conn As SqlConnection)
        Using Cmd As New SqlCommand(Sql, Conn)
            Cmd.Parameters.AddWithValue("@Codigo", If(Codigo, DBNull.Value))
            Cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Read-only preview: returns the weighted unit cost that taking Cantidad from the oldest
    ''' pending layers of Codigo would give. It changes neither PENDXCOSTEAR nor DETALLE_CAPAS.
    ''' </summary>
    Function CostoCapas(ByVal Codigo As String, ByVal Cantidad As Double) As Double
        Dim Obj As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        Call Obj.Conexion(Conn)
        ReDim Capas(0)
        Dim Items As Long = UBound(Capas)
        Dim Costo As Double
        Dim suma_Cantidad As Double = 0
        Dim Resultado As Double
        Dim Cmd As SqlCommand
        Cmd = New SqlCommand("Select ID, PendxCostear as PEND, COSTO from MINV where Codigo=@Codigo AND PENDXCOSTEAR>0 ORDER BY ID ASC", Conn)
        Cmd.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
        Dim Dr As SqlDataReader
        Dr = Cmd.ExecuteReader
        While Dr.Read
            ' Stops once the requested quantity is covered, so later layers are not read.
            If Cantidad = 0 Then Exit While
            ' The layer is smaller than what is still needed: take all of it and keep going.
            If Cantidad > Dr.Item("PEND") Then
                suma_Cantidad = suma_Cantidad + Dr.Item("PEND")
                Cantidad = Cantidad - Dr.Item("PEND")
                Items = Items + 1
                ReDim Preserve Capas(Items)
                Capas(Items).ID = Dr.Item("ID")
                Capas(Items).Cantidad = Dr.Item("PEND")
                Capas(Items).Costo = Dr.Item("COSTO")

            ElseIf Cantidad = Dr.Item("PEND") Then
                suma_Cantidad = suma_Cantidad + Dr.Item("PEND")
                Items = Items + 1
                ReDim Preserve Capas(Items)
                Capas(Items).ID = Dr.Item("ID")
                Capas(Items).Cantidad = Cantidad
                Capas(Items).Costo = Dr.Item("COSTO")
                Cantidad = 0
            ElseIf Cantidad < Dr.Item("PEND") Then
                suma_Cantidad = suma_Cantidad + Cantidad
                Items = Items + 1
                ReDim Preserve Capas(Items)
                Capas(Items).ID = Dr.Item("ID")
                Capas(Items).Cantidad = Cantidad
                Capas(Items).Costo = Dr.Item("COSTO")
                Cantidad = 0
            End If
        End While
        Dr.Close()
        Conn.Close()

        Dim Sumas_Costos As Double = 0
        Dim Suma_Cantidades As Double = 0
        For item As Integer = 1 To UBound(Capas)
            Sumas_Costos = Sumas_Costos + (Capas(item).Cantidad * Capas(item).Costo)
            Suma_Cantidades = Suma_Cantidades + Capas(item).Cantidad
        Next

        ' Returns zero when no pending layer was found, which avoids dividing by zero.
        If Suma_Cantidades = 0 Then
            Resultado = 0
        Else
            Resultado = Sumas_Costos / Suma_Cantidades
            Resultado = Math.Round(Resultado, 2)
        End If
        Conn.Close()
        Return Resultado
    End Function

    ''' <summary>
    ''' Consumes Cantidad for movement IDCapa from the oldest pending layers of Codigo and returns
    ''' their weighted unit cost rounded to 2 decimals. Example: Cantidad 10, with layers PEND 4 at
    ''' cost 5 and PEND 8 at cost 6. The first layer is taken whole (4, leaving 6). The second gives
    ''' 6. The result is (4*5 + 6*6) / 10 = 5.6.
    ''' </summary>
    Private Function RestaCapas(ByVal IDCapa As Long, ByVal Codigo As String, ByVal Cantidad As Double) As Double

        Cantidad = Math.Abs(Cantidad)
        Dim Obj As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        Dim Cmd As SqlCommand
        Cmd = New SqlCommand

        Call Obj.Conexion(Conn)
        ReDim Capas(0)

        Dim Costo As Double
        Dim Suma_Cantidad As Double = 0
        Dim Resultado As Double

        Dim Indice As Long = 0
        Dim RowsAfected As Long
        Dim Dr As SqlDataReader
        Dim Sql As String
        '-----------------------------------------------------------
        Dim CostoRestante As Double = 0
        Dim CapaRestante As Double = 0

        ' Layers must be read in ascending ID, because the caller's resets and the ordering of
        ' movements both rely on the oldest stock going first.
        Cmd = New SqlCommand("Select ID, PendxCostear as PEND, COSTO from MINV where Codigo=@Codigo AND PENDXCOSTEAR>0 ORDER BY ID ASC", Conn)
        Cmd.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
        Dr = Cmd.ExecuteReader

        While Dr.Read
            If Cantidad = 0 Then Exit While
            ' Same three cases as CostoCapas. The quantity stored per layer is what this movement
            ' takes from it, not the layer's full pending amount.
            If Cantidad > Dr.Item("PEND") Then
                Suma_Cantidad = Suma_Cantidad + Dr.Item("PEND")
                Cantidad = Cantidad - Dr.Item("PEND")
                Indice = Indice + 1
                ReDim Preserve Capas(Indice)
                Capas(Indice).ID = Dr.Item("ID")
                Capas(Indice).Cantidad = Dr.Item("PEND")
                Capas(Indice).Costo = Dr.Item("COSTO")

            ElseIf Cantidad = Dr.Item("PEND") Then
                Suma_Cantidad = Suma_Cantidad + Dr.Item("PEND")
                Indice = Indice + 1
                ReDim Preserve Capas(Indice)
                Capas(Indice).ID = Dr.Item("ID")
                Capas(Indice).Cantidad = Cantidad
                Capas(Indice).Costo = Dr.Item("COSTO")
                Cantidad = 0
            ElseIf Cantidad < Dr.Item("PEND") Then
                Suma_Cantidad = Suma_Cantidad + Cantidad
                Indice = Indice + 1
                ReDim Preserve Capas(Indice)
                Capas(Indice).ID = Dr.Item("ID")
                Capas(Indice).Cantidad = Cantidad
                Capas(Indice).Costo = Dr.Item("COSTO")
                Cantidad = 0
            End If
        End While
        ' The reader has to be closed before the UPDATE and INSERT commands below run on the same
        ' connection, because a connection normally allows only one open reader.
        Dr.Close()
        Dim Sumas_Costos As Double = 0
        Dim Suma_Cantidades As Double = 0

        ' Weighted average: the sum of quantity times cost over the sum of quantities taken. Any
        ' part of Cantidad that no layer covered is left out.
        For item As Integer = 1 To UBound(Capas)
            Sumas_Costos = Sumas_Costos + (Capas(item).Cantidad * Capas(item).Costo)
            Suma_Cantidades = Suma_Cantidades + Capas(item).Cantidad
        Next

        If Suma_Cantidades = 0 Then
            Resultado = 0
        Else
            Resultado = Sumas_Costos / Suma_Cantidades
            Resultado = Math.Round(Resultado, 2)
        End If

        ' For each layer used, its pending quantity is reduced so later movements cannot take the
        ' same stock again. A detail row also records which layer (IDCAPA) this movement (IDMINV)
        ' consumed, along with the quantity and cost.
        For item As Integer = 1 To UBound(Capas)
            Sql = "UPDATE MINV SET PENDXCOSTEAR= PENDXCOSTEAR - " & Capas(item).Cantidad.ToString(Globalization.CultureInfo.InvariantCulture) & " WHERE ID=" & Capas(item).ID
            Cmd = New SqlCommand(Sql, Conn)
            RowsAfected = Cmd.ExecuteNonQuery

            Sql = "INSERT INTO DETALLE_CAPAS (IDCAPA, CANTIDAD, COSTO, IDMINV) VALUES (" & Capas(item).ID & "," & Capas(item).Cantidad.ToString(Globalization.CultureInfo.InvariantCulture) & "," & Capas(item).Costo.ToString(Globalization.CultureInfo.InvariantCulture) & "," & IDCapa & ")"
            Cmd = New SqlCommand(Sql, Conn)
            RowsAfected = Cmd.ExecuteNonQuery
        Next
        Conn.Close()
        Return Resultado
    End Function

    Private Sub rad1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad1.CheckedChanged
        ' The code box is shown only while rad1, the single-code option, is selected.
        txtCodigo.Visible = rad1.Checked
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
