''' <summary>
''' Computes loyalty points for a sale note, adds them to both the customer's balance and the note
''' header, then tells the user how many were earned or removed. Each product line earns quantity
''' times price times the product's NUMLIBRE1 percentage, and the sum is scaled by the share of the
''' note total not covered by Aplicados. AcumulaPuntos opens the module-level connection through the
''' shared cls object and closes it itself. The Atomico variants run every read and update on the
''' caller's connection and transaction, so the points change commits or rolls back with the
''' caller's work. The customer key MOSTR exits before anything is read or written.
''' </summary>
Module modPuntos
    Dim cls As New clsConexiones.clsConexiones
    Dim cnl As SqlClient.SqlConnection

    Public Sub AcumulaPuntos(dtPuntos As DataTable, Cliente As String, IDNota As Long, TotalNota As Double, Aplicados As Double, Optional Resta As Boolean = False)
        If Cliente = "MOSTR" Then Exit Sub

        cls.Conexion(cnl)
        Dim oDR As DataRow
        Dim Puntos2 As Double
        Dim Puntos3 As Double

        Try
        Puntos2 = 0
        For Each oDR In dtPuntos.Rows
            ' Example: 2 units at price 50 for a product whose NUMLIBRE1 is 10 add 2 * 10 / 100 *
            ' 50 = 10 points.
            Puntos2 = Puntos2 + (oDR("CANTIDAD") * CuantosPuntos(oDR("CODIGO"), cnl, cls) / 100 * oDR("PRECIO"))
        Next
        ' Scales by the unapplied fraction of the note: 10 points with TotalNota 200 and Aplicados
        ' 50 give 10 * 150 / 200 = 7.5.
        Puntos3 = Puntos2 * (TotalNota - Aplicados) / TotalNota
        Puntos3 = Math.Round(Puntos3, 2)

        ' The same formula serves returns and cancellations, and negating it takes back exactly
        ' the amount that was earned.
        If Resta Then Puntos3 *= -1

        ' A zero result skips both updates, so the customer balance and the note's PUNTOS always
        ' move together by the same amount.
        If Puntos3 <> 0 Then
            cls.EjecutaSQL("UPDATE CLIENTES SET PUNTOS=PUNTOS + " & Puntos3 & " WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", cnl)
            cls.EjecutaSQL("UPDATE CABEZAS SET PUNTOS=PUNTOS + " & Puntos3 & " WHERE ID=" & IDNota, cnl)
        End If
        Finally
            ' Closing in Finally releases the connection even when a lookup or update throws; the
            ' message below is only reached on success.
            cnl.Close()
        End Try

        If Puntos3 > 0 Then
            Mensaje.Mensaje("Puntos ganados en esta compra o liquidación de nota " & Puntos3, "", True, False, True)
        ElseIf Puntos3 < 0 Then
            Mensaje.Mensaje("Puntos retirados en esta devolución o cancelación de nota " & Puntos3, "", True, False, True)
        End If

    End Sub
    Public Function AcumulaPuntosAtomicoAbonos(Cliente As String, IDNota As Long, TotalNota As Double, Aplicados As Double, cnl As SqlClient.SqlConnection, Trans As SqlClient.SqlTransaction, Optional Resta As Boolean = False) As String

        AcumulaPuntosAtomicoAbonos = ""
        If Cliente = "MOSTR" Then Exit Function

        Dim DT As New DataTable
        ' Loads the note's own lines from PARTIDAS and uses PRECIO_LISTA as the price, instead of
        ' taking the line table from the caller.
        DT = cls.LeerSQLAtomico("SELECT CODIGO, CANTIDAD, PRECIO_LISTA AS PRECIO FROM PARTIDAS WHERE IDVENTA=" & IDNota, cnl, Trans)
        Dim oDR
        Dim Puntos2 As Double
        Dim Puntos3 As Double

        Puntos2 = 0
        For Each oDR In DT.Rows
            Puntos2 = Puntos2 + (oDR("CANTIDAD") * (CuantosPuntosAtomico(oDR("CODIGO"), cnl, Trans) / 100 * oDR("PRECIO")))
        Next
        Puntos3 = Puntos2 * (TotalNota - Aplicados) / TotalNota
        Puntos3 = Math.Round(Puntos3, 2)

        If Resta Then Puntos3 *= -1

        If Puntos3 <> 0 Then
            cls.EjecutaSQLAtomico("UPDATE CLIENTES SET PUNTOS=PUNTOS + " & Puntos3 & " WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", cnl, Trans)
            cls.EjecutaSQLAtomico("UPDATE CABEZAS SET PUNTOS=PUNTOS + " & Puntos3 & " WHERE ID=" & IDNota, cnl, Trans)
        End If

        If Puntos3 > 0 Then
            Mensaje.Mensaje("Puntos ganados en esta compra o liquidación de nota " & Puntos3, "", True, False, True)
        ElseIf Puntos3 < 0 Then
            Mensaje.Mensaje("Puntos retirados en esta devolución o cancelación de nota " & Puntos3, "", True, False, True)
        End If

    End Function
    Public Function AcumulaPuntosAtomico(dtPuntos As DataTable, Cliente As String, IDNota As Long, TotalNota As Double, Aplicados As Double, cnl As SqlClient.SqlConnection, Trans As SqlClient.SqlTransaction, Optional Resta As Boolean = False) As String
        ' The returned string is set to empty here and is not changed anywhere in this function.
        AcumulaPuntosAtomico = ""
        If Cliente = "MOSTR" Then Exit Function

        Dim Puntos3 As Double
        Dim Puntos2 As Double

        Puntos2 = 0
        For Each oDR In dtPuntos.Rows
            Puntos2 = Puntos2 + (oDR("CANTIDAD") * (CuantosPuntosAtomico(oDR("CODIGO"), cnl, Trans) / 100 * oDR("PRECIO")))
        Next
        Puntos3 = Puntos2 * (TotalNota - Aplicados) / TotalNota
        Puntos3 = Math.Round(Puntos3, 2)

        If Resta Then Puntos3 *= -1

        If Puntos3 <> 0 Then
            cls.EjecutaSQLAtomico("UPDATE CLIENTES SET PUNTOS=PUNTOS + " & Puntos3 & " WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", cnl, Trans)
            cls.EjecutaSQLAtomico("UPDATE CABEZAS SET PUNTOS=PUNTOS + " & Puntos3 & " WHERE ID=" & IDNota, cnl, Trans)
        End If

        If Puntos3 > 0 Then
            Mensaje.Mensaje("Puntos ganados en esta compra o liquidación de nota " & Puntos3, "", True, False, True)
        ElseIf Puntos3 < 0 Then
            Mensaje.Mensaje("Puntos retirados en esta devolución o cancelación de nota " & Puntos3, "", True, False, True)
        End If

    End Function
    Private Function CuantosPuntos(ByVal Codigo As String, ByVal cnl As SqlClient.SqlConnection, ByVal cls As clsConexiones.clsConexiones) As Double
        Dim dtX As New DataTable

        dtX = cls.LeerSQL("SELECT NUMLIBRE1 FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", cnl)
        ' Takes the first column of the first row; if the code has no INVENTARIO row, the table is
        ' empty and this indexing throws.
        Return dtX(0)(0)

    End Function
    Private Function CuantosPuntosAtomico(ByVal Codigo As String, ByVal cnl As SqlClient.SqlConnection, Trans As SqlClient.SqlTransaction) As Double
        Dim dtX As New DataTable
        ' Runs inside the caller's transaction, so the lookup sees that transaction's uncommitted
        ' changes and does not open a separate session.
        dtX = cls.LeerSQLAtomico("SELECT NUMLIBRE1 FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", cnl, Trans)
        Return dtX(0)(0)
    End Function

End Module
