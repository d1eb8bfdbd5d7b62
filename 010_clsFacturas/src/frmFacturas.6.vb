' Loads active promotion policies from SQL Server into the form's shared arrays, and reads one
' invoice grid row into a RenglonLLeno value. CargaPoliticasCabeza fills PromoCabeza with
' document-level policies. CargaPoliticasPartidas fills PromoPart, PromoPrecio and PromoDescto
' with line-level policies, each carrying the item codes and document keys it covers. Both loaders
' return at once unless the PROMOCIONESFACT flag in Conf.ini is true. Both rebuild their arrays
' from index 1 and leave slot 0 empty. DameFechaPOS supplies the business date used to test
' validity windows.
Imports clsConexiones.clsConexiones
Imports clsAccesos.clsAccesos
Imports clsMensaje.clsMensaje
Imports clsFiltroVistas.clsFiltroVistas
Imports Newtonsoft.Json

Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Normalizes one grid row. Each empty cell (Nothing or DBNull) is written back into the grid
    ''' as 0 for numeric columns, or as an empty string for CODIGO and DESCRIPCION, so later reads
    ''' of the row find a value. Numbers go through Val, which reads only the leading numeric part
    ''' with a period as the decimal mark: "12.5" gives 12.5, "1,5" gives 1 and "abc" gives 0.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno
        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String
        Dim PDescto As Double
        Dim Precio As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        ' Nested single-line If: the Nothing test runs first, then the DBNull test, so only a real
        ' value reaches Val.
        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0 : Cantidad = 0 Else If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0 : Cantidad = 0 Else Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)

        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is Nothing Then Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0 : Precio = 0 Else If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0 : Precio = 0 Else Precio = Val(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)

        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0 : PDescto = 0 Else If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0 : PDescto = 0 Else PDescto = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)

        ' Text columns skip Val; a non-empty cell is converted to String as it stands, with no
        ' trimming.
        If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = "" : Codigo = "" Else If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = "" : Codigo = "" Else Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value

        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = "" : Descripcion = "" Else If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = "" : Descripcion = "" Else Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value

        ' %IVA and %IEPS follow the same Nothing, DBNull, Val pattern, so a blank tax percentage
        ' reaches the caller as 0.
        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0 : PIVA = 0 Else If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0 : PIVA = 0 Else PIVA = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0 : PIEPS = 0 Else If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0 : PIEPS = 0 Else PIEPS = Val(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)

        ' The returned value copies the seven normalized fields; the only effect on the grid is
        ' the blank-to-default writes above.
        Dim Var As RenglonLLeno
        Var.Cantidad = Cantidad
        Var.Codigo = Codigo
        Var.PDescto = PDescto
        Var.Precio = Precio
        Var.PIEPS = PIEPS
        Var.PIVA = PIVA
        Var.Descripcion = Descripcion
        Return Var
    End Function

    ''' <summary>
    ''' Reads FECHA from Conf.ini, falling back to the current time. It then rebuilds the date as a
    ''' day-first "dd/MM/yy" string, which is parsed back to Date in that exact format on return. Day 5 of
    ''' month 3 gives "05/03/" plus the last two digits of the year. The rebuilt value carries no
    ''' time of day, so the loaders' range checks compare whole days.
    ''' </summary>
    Function DameFechaPOS() As Date
        ' The INI value, or Date.Now when FECHA is absent, is held in the function's own return
        ' variable before being reduced to its date parts below.
        DameFechaPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FECHA", Date.Now)

        Dim Dia As String = ""
        Dim Mes As String = ""
        Dim Ano As String = ""
        Dia = DameFechaPOS.Day.ToString
        Mes = DameFechaPOS.Month.ToString
        Ano = DameFechaPOS.Year.ToString
        ' Substring(2, 2) keeps the last two digits of a four-digit year, so 2024 becomes "24".
        ' ParseExact then restores the century through the invariant calendar's two-digit-year
        ' rule.
        Ano = Ano.Substring(2, 2)
        ' Single digits are padded because "dd" and "MM" in ParseExact expect two digits. For
        ' example, "5/03/24" would not match the format and would throw.
        If Dia.Length = 1 Then Dia = "0" & Dia
        If Mes.Length = 1 Then Mes = "0" & Mes

        Return Date.ParseExact(Dia & "/" & Mes & "/" & Ano, "dd/MM/yy", System.Globalization.CultureInfo.InvariantCulture)
    End Function
    Private Sub CargaPoliticasCabeza()
        ' CBool on the INI value, which defaults to False, switches the feature. When it is off,
        ' the method returns before the ReDim, so PromoCabeza keeps whatever it held before.
        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)) Then Exit Sub
        Dim Acceso As New clsConexiones.clsConexiones
        Dim SqlCon As New SqlClient.SqlConnection
        Dim DtCabezas As New DataTable
        Dim Doctos As New DataTable
        Dim SQL As String
        ' The connection is prepared before Try, so the Finally close covers failures in the
        ' queries and loops but not in Conexion itself.
        Acceso.Conexion(SqlCon)
        Try
        SQL = "SELECT POLITICAS.CLAVE, POLITICAS.STATUS, POLITICAS.VIGENCIA, POLITICAS.FECHAI, POLITICAS.FECHAF, POLITICAS.SEAPLICA, " & _
        "POLITICAS.CUANTO, POLITICAS.CANTIDAD,  POLITICAS.TIPOOFERTA, POLITICAS.PORC_DESCTO, POLITICAS.PRECIO_OFERTA, POLITICAS.PRECIO FROM POLITICAS " & _
        " WHERE POLITICAS.STATUS='A' " & _
        " AND POLITICAS.TIPOPOLITICA='DOCUMENTO'"
        DtCabezas = Acceso.LeerSQL(SQL, SqlCon)
        Dim ConRenglon As Integer = 0
        ' Resets PromoCabeza to a single unused slot 0. Each matching policy is appended from
        ' index 1 by growing the array one element at a time with ReDim Preserve.
        ReDim PromoCabeza(0)
        If DtCabezas.Rows.Count > 0 Then
            For Each Renglon As Object In DtCabezas.Rows
                ' A row is kept only when VIGENCIA is true and FECHAI <= POS date <= FECHAF. For a
                ' window from 01/03 to 31/03, a POS date of 15/03 is kept and 01/04 is skipped.
                ' DameFechaPOS runs once per bound, rereading Conf.ini each time, and And
                ' evaluates both comparisons.
                If Renglon("VIGENCIA") = True Then
                    If CDate(Renglon("FECHAI")) <= DameFechaPOS() And CDate(Renglon("FECHAF")) >= DameFechaPOS() Then
                        ConRenglon += 1
                        ReDim Preserve PromoCabeza(ConRenglon)
                        ' Only the discount percentage and the offer price are stored. SEAPLICA,
                        ' CUANTO, CANTIDAD, TIPOOFERTA and PRECIO are selected but not copied
                        ' here.
                        PromoCabeza(ConRenglon).Descto = Renglon("PORC_DESCTO")
                        PromoCabeza(ConRenglon).Precio = Renglon("PRECIO_OFERTA")
                        Dim ConElem As Integer = 0
                        ' Single quotes in the key are doubled so the value stays inside the SQL
                        ' string literal.
                        Dim Cadena As String = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Renglon("CLAVE").ToString().Replace("'", "''") & "'"
                        Doctos = Acceso.LeerSQL(Cadena, SqlCon)
                        ' Doctos is sized to Rows.Count, which gives Count+1 slots with index 0
                        ' unused: three linked documents fill Doctos(1) to Doctos(3). With no
                        ' rows, the entry gets no Doctos array.
                        If Doctos.Rows.Count > 0 Then ReDim Preserve PromoCabeza(ConRenglon).Doctos(Doctos.Rows.Count)
                        For Each Renglon2 As Object In Doctos.Rows
                            ConElem += 1
                            PromoCabeza(ConRenglon).Doctos(ConElem) = Renglon2("CLAVE_DOCTO")
                        Next
                    End If
                End If
            Next
        End If
        Finally
        ' Closes the connection whether the loop finishes or a read throws partway; in the second
        ' case PromoCabeza holds only the entries added so far.
        SqlCon.Close()
        End Try
    End Sub

    Private Sub CargaPoliticasPartidas()
        ' Same PROMOCIONESFACT gate as CargaPoliticasCabeza. When the flag is off, PromoPart,
        ' PromoPrecio and PromoDescto are all left untouched.
        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)) Then Exit Sub
        Dim Acceso As New clsConexiones.clsConexiones
        Dim SqlCon As New SqlClient.SqlConnection
        Dim DtPartidas As New DataTable
        ' One connection serves all three policy queries and every per-policy lookup of codes and
        ' documents.
        Acceso.Conexion(SqlCon)
        Try
        Dim Codigos As New DataTable
        Dim Doctos As New DataTable
        Dim SQL As String
        Dim SQL2 As String
        Dim Contador As Integer = 0

        ' The inner join on POL_DOCTOS drops policies with no linked document. It yields one row,
        ' and so one array entry, per policy. Sorting by CANTIDAD descending puts the
        ' largest quantity threshold at index 1.
        SQL = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF,  " & _
        " dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA, dbo.POLITICAS.SEAPLICA " & _
        " FROM         dbo.POLITICAS INNER JOIN " & _
        " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL" & _
        " WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS'" & _
        " AND dbo.POLITICAS.TIPOOFERTA = 'PRECIOOFERTA'" & _
        " AND dbo.POLITICAS.STATUS = 'A'" & _
        " ORDER BY dbo.POLITICAS.CANTIDAD DESC"
        DtPartidas = Acceso.LeerSQL(SQL, SqlCon)
        ' Each of the three arrays is reset to one empty slot just before its query, so a rerun
        ' replaces the previous entries rather than appending to them.
        ReDim PromoPart(0)
        Contador = 0
        If DtPartidas.Rows.Count > 0 Then
            For Each Renglon As DataRow In DtPartidas.Rows
                If Renglon("VIGENCIA") = True Then
                    ' Only this first group applies the VIGENCIA and date window at load time.
                    ' Kept rows stay in the query's CANTIDAD DESC order.
                    If CDate(Renglon("FECHAI")) <= DameFechaPOS() And CDate(Renglon("FECHAF")) >= DameFechaPOS() Then
                        Contador = Contador + 1
                        ReDim Preserve PromoPart(Contador)
                        PromoPart(Contador).Clave = Renglon("CLAVE")
                        PromoPart(Contador).Vigencia = Renglon("VIGENCIA")
                        PromoPart(Contador).FechaI = Renglon("FECHAI")
                        PromoPart(Contador).FechaF = Renglon("FECHAF")
                        PromoPart(Contador).Cantidad = Renglon("CANTIDAD")
                        PromoPart(Contador).PrecioOferta = Renglon("PRECIO_OFERTA")
                        PromoPart(Contador).SeAplica = Renglon("SEAPLICA")
                        Dim ConElem As Integer = 0
                        Dim Cadena As String = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Renglon("CLAVE").ToString().Replace("'", "''") & "'"
                        Codigos = Acceso.LeerSQL(Cadena, SqlCon)
                        ' Codigos holds the POL_INVENTARIO item codes the policy covers and is
                        ' 1-based like Doctos: two codes fill Codigos(1) and Codigos(2).
                        If Codigos.Rows.Count > 0 Then ReDim Preserve PromoPart(Contador).Codigos(Codigos.Rows.Count)
                        For Each Renglon2 As DataRow In Codigos.Rows
                            ConElem += 1
                            PromoPart(Contador).Codigos(ConElem) = Renglon2("CODIGO")
                        Next
                        Dim ConElem2 As Integer = 0
                        Dim Cadena2 As String = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Renglon("CLAVE").ToString().Replace("'", "''") & "'"
                        Doctos = Acceso.LeerSQL(Cadena2, SqlCon)
                        ' Document keys come from POL_DOCTOS and are stored with the same 1-based
                        ' layout as Codigos.
                        If Doctos.Rows.Count > 0 Then ReDim Preserve PromoPart(Contador).Doctos(Doctos.Rows.Count)
                        For Each Renglon2 As DataRow In Doctos.Rows
                            ConElem2 += 1
                            PromoPart(Contador).Doctos(ConElem2) = Renglon2("CLAVE_DOCTO")
                        Next
                    End If
                End If
            Next
        End If
        ' Second query: same join, filter and CANTIDAD DESC ordering as the first, but for
        ' TIPOOFERTA 'PRECIO'. It reads PRECIO in place of PRECIO_OFERTA and SEAPLICA.
        SQL2 = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF,  " & _
        " dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO " & _
        " FROM         dbo.POLITICAS INNER JOIN " & _
        " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL" & _
        " WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS'" & _
        " AND dbo.POLITICAS.TIPOOFERTA = 'PRECIO'" & _
        " AND dbo.POLITICAS.STATUS = 'A'" & _
        " ORDER BY dbo.POLITICAS.CANTIDAD DESC"
        ' DtPartidas is reused, and this assignment replaces the first result set.
        DtPartidas = Acceso.LeerSQL(SQL2, SqlCon)
        ReDim PromoPrecio(0)
        Contador = 0
        If DtPartidas.Rows.Count > 0 Then
            ' Unlike PromoPart, every returned row is loaded with no VIGENCIA or date check.
            ' Vigencia, FechaI and FechaF are stored, so the window can only be tested from the
            ' array.
            For Each Renglon As DataRow In DtPartidas.Rows
                Contador = Contador + 1
                ReDim Preserve PromoPrecio(Contador)
                PromoPrecio(Contador).Clave = Renglon("CLAVE")
                PromoPrecio(Contador).Vigencia = Renglon("VIGENCIA")
                PromoPrecio(Contador).FechaI = Renglon("FECHAI")
                PromoPrecio(Contador).FechaF = Renglon("FECHAF")
                PromoPrecio(Contador).Cantidad = Renglon("CANTIDAD")
                PromoPrecio(Contador).ListaPrecios = Renglon("PRECIO")
                Dim Cadena As String = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Renglon("CLAVE").ToString().Replace("'", "''") & "'"
                Codigos = Acceso.LeerSQL(Cadena, SqlCon)
                Dim ConElem As Integer = 0
                ' A policy with no POL_INVENTARIO rows gets no Codigos array, while its Doctos is
                ' still filled below.
                If Codigos.Rows.Count > 0 Then ReDim Preserve PromoPrecio(Contador).Codigos(Codigos.Rows.Count)
                For Each Renglon2 As DataRow In Codigos.Rows
                    ConElem += 1
                    PromoPrecio(Contador).Codigos(ConElem) = Renglon2("CODIGO")
                Next
                Dim ConElem2 As Integer = 0
                Dim Cadena2 As String = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Renglon("CLAVE").ToString().Replace("'", "''") & "'"
                Doctos = Acceso.LeerSQL(Cadena2, SqlCon)
                If Doctos.Rows.Count > 0 Then ReDim Preserve PromoPrecio(Contador).Doctos(Doctos.Rows.Count)
                For Each Renglon2 As DataRow In Doctos.Rows
                    ConElem2 += 1
                    PromoPrecio(Contador).Doctos(ConElem2) = Renglon2("CLAVE_DOCTO")
                Next
            Next
        End If
        ' Third query: DESCUENTO policies, with PORC_DESCTO carried into PDescto. Like
        ' PromoPrecio, they load without the date filter, largest CANTIDAD first.
        SQL2 = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF,  " & _
        " dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PORC_DESCTO " & _
        " FROM         dbo.POLITICAS INNER JOIN " & _
        " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL" & _
        " WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS'" & _
        " AND dbo.POLITICAS.TIPOOFERTA = 'DESCUENTO'" & _
        " AND dbo.POLITICAS.STATUS = 'A'" & _
        " ORDER BY dbo.POLITICAS.CANTIDAD DESC"
        DtPartidas = Acceso.LeerSQL(SQL2, SqlCon)
        ReDim PromoDescto(0)
        Contador = 0
        If DtPartidas.Rows.Count > 0 Then
            For Each Renglon As DataRow In DtPartidas.Rows
                Contador = Contador + 1
                ReDim Preserve PromoDescto(Contador)
                PromoDescto(Contador).Clave = Renglon("CLAVE")
                PromoDescto(Contador).Vigencia = Renglon("VIGENCIA")
                PromoDescto(Contador).FechaI = Renglon("FECHAI")
                PromoDescto(Contador).FechaF = Renglon("FECHAF")
                PromoDescto(Contador).Cantidad = Renglon("CANTIDAD")
                PromoDescto(Contador).PDescto = Renglon("PORC_DESCTO")
                Dim Cadena As String = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Renglon("CLAVE").ToString().Replace("'", "''") & "'"
                Codigos = Acceso.LeerSQL(Cadena, SqlCon)
                Dim ConElem As Integer = 0
                ' Same 1-based sizing: Rows.Count of 4 allocates Codigos(0 To 4) and fills indexes
                ' 1 to 4.
                If Codigos.Rows.Count > 0 Then ReDim Preserve PromoDescto(Contador).Codigos(Codigos.Rows.Count)
                For Each Renglon2 As DataRow In Codigos.Rows
                    ConElem += 1
                    PromoDescto(Contador).Codigos(ConElem) = Renglon2("CODIGO")
                Next
                Dim ConElem2 As Integer = 0
                Dim Cadena2 As String = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Renglon("CLAVE").ToString().Replace("'", "''") & "'"
                Doctos = Acceso.LeerSQL(Cadena2, SqlCon)
                If Doctos.Rows.Count > 0 Then ReDim Preserve PromoDescto(Contador).Doctos(Doctos.Rows.Count)
                For Each Renglon2 As DataRow In Doctos.Rows
                    ConElem2 += 1
                    PromoDescto(Contador).Doctos(ConElem2) = Renglon2("CLAVE_DOCTO")
                Next
            Next
        End If

        Finally
        ' Closes the shared connection even when any of the three query groups throws. Arrays
        ' already rebuilt keep their new contents, and a partly built one keeps the entries added
        ' so far.
        SqlCon.Close()
        End Try
    End Sub
End Class
