' Applies and removes promotion rules on the sale grid of this point-of-sale form. Header
' promotions switch the price list or set a general discount when the current note appears in a
' promotion's document list. When an item leaves the sale, part-promotion totals are reduced and
' the grid rows of its "X" and "K" promotions are deleted. Prices are read from INVENTARIO using
' the column named by the selected price list.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    Private Sub PoliticaCabeza()
        ' Promotions must be switched on in Conf.ini; a missing key defaults to False, so nothing
        ' is applied.
        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", CStr(False))) Then Exit Sub
        If noCumpleHora() Then Exit Sub
        If Editar Then Exit Sub
        Try
            ' Arrays are walked from index 1, so element 0 is never read. The first matching
            ' promotion wins, and its Precio takes precedence over its Descto.
            For I = 1 To UBound(PromoCabeza)
                For n = 1 To UBound(PromoCabeza(I).Doctos)
                    If NotaActual = PromoCabeza(I).Doctos(n) Then
                        If PromoCabeza(I).Precio > 0 Then
                            PrecioActual = PromoCabeza(I).Precio
                            ' PrecioActual is 1-based, so price list 2 selects combo index 1.
                            cboPrecio.SelectedIndex = PrecioActual - 1
                        ElseIf PromoCabeza(I).Descto > 0 Then
                            txtDescuentoGeneral.Valor = PromoCabeza(I).Descto
                        End If
                        Exit Sub
                    End If
                Next
            Next
            'Si no hay Descuentos o Precios
            txtDescuentoGeneral.Valor = 0
            ' With no match, the general discount is cleared and the combo falls back to the
            ' current price list.
            cboPrecio.SelectedIndex = PrecioActual - 1
            Exit Sub
        Catch Err As Exception
            MsgBox("Error al Aplicar Politicas en Cabeza" & vbCr & Err.Message)
        End Try
    End Sub

    Private Sub RestaTodasPromociones(Codigo As String, Acumulado As Double, Precio As Double)
        'RESTAR LAS PROMOCIONES
        For I = 1 To UBound(PromoPart)
            For n = 1 To UBound(PromoPart(I).Codigos)
                If PromoPart(I).Codigos(n) = Codigo Then
                    ' Every promotion that lists the code loses the quantity, and its amount drops
                    ' by quantity times price; for example, 3 units at 10 subtract 30.
                    PromoPart(I).Acumulados = PromoPart(I).Acumulados - Acumulado
                    PromoPart(I).MontoReal = PromoPart(I).MontoReal - (Acumulado * Precio)
                End If
            Next
        Next
    End Sub

    Private Sub BorraPoliticas(ByVal CodigoBorrado As String)
        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", CStr(False))) Then Exit Sub
        'PROMOCIONES PARTICIPANTES
        Do
            ' Removing a row shifts the indexes, so each removal jumps to Salir and restarts the
            ' scan. Exit Do is reached only after a full pass removes nothing.
            For Fila = Grid.Rows.Count - 1 To 0 Step -1
                '---
                For I = 1 To UBound(PromoPart)
                    For n = 1 To UBound(PromoPart(I).Codigos)
                        If CodigoBorrado = PromoPart(I).Codigos(n) And _
                        Grid.Item(Grid.Columns("CODIGO").Index, Fila).Value = PromoPart(I).Clave And _
                        Grid.Item(Grid.Columns("POLITICA").Index, Fila).Value = "X" Then
                            Grid.Rows.RemoveAt(Fila)
                            GoTo Salir
                        End If
                    Next
                Next
                '---
            Next
            Exit Do
Salir:
        Loop
        'QUITAR PROMOCIONES KITT
        Do
            ' Kit rows marked "K" are purged the same way, using the kit's content codes.
            For Fila = Grid.Rows.Count - 1 To 0 Step -1
                '---
                For I = 1 To UBound(PromoKitt)
                    For n = 1 To UBound(PromoKitt(I).Contenido)
                        If CodigoBorrado = PromoKitt(I).Contenido(n).Codigo And _
                        Grid.Item(Grid.Columns("CODIGO").Index, Fila).Value = PromoKitt(I).Clave And _
                        Grid.Item(Grid.Columns("POLITICA").Index, Fila).Value = "K" Then
                            Grid.Rows.RemoveAt(Fila)
                            GoTo SalirKitt
                        End If
                    Next
                Next
                '---
            Next
            Exit Do
SalirKitt:
        Loop
    End Sub

    Private Function DamePrecio(Codigo As String) As Double
        Dim clConexion As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection
        Dim Dt As New DataTable
        Call clConexion.Conexion(Conexion)
        ' The combo text is used as the column name, so it must match an INVENTARIO column.
        Dim Comando As New SqlCommand("SELECT " & cboPrecio.Text & " FROM INVENTARIO WHERE CODIGO=@CODIGO", Conexion)
        Comando.Parameters.AddWithValue("@CODIGO", If(Codigo, ""))
        Dim Adaptador As New SqlDataAdapter(Comando)
        Adaptador.Fill(Dt)
        Conexion.Close()
        ' This fails with an exception when no inventory row has the code.
        Return Dt.Rows(0)(0)
    End Function
End Class
