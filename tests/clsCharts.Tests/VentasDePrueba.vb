''' <summary>
''' Three products and six point-of-sale tickets over the last three days (with their stock movements, sales
''' negative as clsMinv records them), one purchase and one stock entry three days back.
''' </summary>
Public Module VentasDePrueba
    ''' <summary>
    ''' Rows are seeded only while CABEZAS is empty. The ChartsTests constructor calls this on every
    ''' test, so the rows are loaded once per database.
    ''' </summary>
    Public Sub Carga(ByVal Base As BaseDePrueba)
        If Base.Escalar("SELECT COUNT(*) FROM CABEZAS") > 0 Then Exit Sub
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, LINEA, MARCA, PROVEEDOR, PRECIO1, STATUS, ROTACION) VALUES ('CAF01', 'CAFE MOLIDO', 'ABARROTES', 'SOLEIL', '1', 120, 'A', 'A')")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, LINEA, MARCA, PROVEEDOR, PRECIO1, STATUS, ROTACION) VALUES ('AZU01', 'AZUCAR 1KG', 'ABARROTES', 'DULCINA', '1', 35, 'A', 'B')")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, LINEA, MARCA, PROVEEDOR, PRECIO1, STATUS, ROTACION) VALUES ('JAB01', 'JABON LAVANDA', 'LIMPIEZA', 'NUBE', '1', 22, 'A', 'C')")
        ' Each entry holds the days back, code, pieces, price and cost. The tickets total 360 +
        ' 175 + 220 + 240 + 280 + 120 = 1,395.
        Dim Ventas = {({2, "CAF01", 3, 120, 80}), ({2, "AZU01", 5, 35, 25}), ({1, "JAB01", 10, 22, 12}), ({1, "CAF01", 2, 120, 80}), ({0, "AZU01", 8, 35, 25}), ({0, "CAF01", 1, 120, 80})}
        For Each V In Ventas
            Dim Fecha As String = Format(Date.Today.AddDays(-V(0)), "yyyyMMdd")
            Base.Escalar("INSERT INTO CABEZAS (TIPO, FECHA, USUARIO, STATUS, TOTAL) VALUES ('V', '" & Fecha & "', 'ADMIN', 'A', " & V(2) * V(3) & ")")
            ' MAX(ID) ties the line to the header inserted just before it.
            Base.Escalar("INSERT INTO PARTIDAS (IDVENTA, CODIGO, CANTIDAD, PRECIO_CON_DESC, PRECIO_POLITICA, COSTO) SELECT MAX(ID), '" & V(1) & "', " & V(2) & ", " & V(3) & ", " & V(3) & ", " & V(4) & " FROM CABEZAS")
            ' A sale takes stock out, so it is recorded as a negative quantity.
            Base.Escalar("INSERT INTO MINV (TD, FECHA, CODIGO, CANTIDAD, COSTO, PRECIO) VALUES ('V', '" & Fecha & "', '" & V(1) & "', " & -V(2) & ", " & V(4) & ", " & V(3) & ")")
        Next
        Dim Antes As String = Format(Date.Today.AddDays(-3), "yyyyMMdd")
        ' After the sales, CAF01 ends at 20 − 6 = 14 and AZU01 at 30 − 13 = 17.
        Base.Escalar("INSERT INTO MINV (TD, FECHA, CODIGO, CANTIDAD, COSTO) VALUES ('CM', '" & Antes & "', 'CAF01', 20, 80)")
        Base.Escalar("INSERT INTO MINV (TD, FECHA, CODIGO, CANTIDAD, COSTO) VALUES ('ES', '" & Antes & "', 'AZU01', 30, 25)")
    End Sub

    Public Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        ' Returns the first control of that name at any depth. If none exists, the index throws.
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function
End Module
