' Loads promotion policies for this form and reads grid rows, using a business date taken from
' Conf.ini. Variables reads one grid row into a RenglonLLeno, writing 0 or "" back into any empty
' cell it meets. CargaPoliticasCabeza and CargaPoliticasPartidas run only when PROMOCIONESFACT in
' Conf.ini is true. They rebuild the form-level arrays PromoCabeza, PromoPart, PromoPrecio and
' PromoDescto from POLITICAS, POL_INVENTARIO and POL_DOCTOS, and dated policies are checked
' against DameFechaPOS. Every array, and every nested Codigos or Doctos array, is filled from
' index 1 and leaves slot 0 empty.
Partial Public Class frmRemisionesVidrios
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Gathers quantity, price, discount, code, description, VAT and IEPS for grid row Renglon,
    ''' looking each column up by name. A cell that is Nothing or DBNull is overwritten in the grid
    ''' itself, with 0 for numbers or "" for text, so later reads of that row find a value.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno
        Dim Cantidad As Double
        Dim Codigo As String
        Dim PDescto As Double
        Dim Precio As Double
        Dim PIEPS As Double
        Dim PIVA As Double
        Dim Descripcion As String
        Dim X As RenglonLLeno
        ' Nothing covers a cell that was never set, and DBNull covers a bound cell whose database
        ' value is null; both get the same treatment.
        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        Else
            ' Val reads only the leading number of the cell's text. For example, "12.5 m" gives
            ' 12.5, and "abc" gives 0 without raising an error.
            Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        ElseIf Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        Else
            Precio = Val(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        ElseIf Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        Else
            PDescto = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
        End If

        ' Code and description are taken as text without Val, so a code such as "007" keeps its
        ' leading zeros.
        If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        ElseIf Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        Else
            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
        End If

        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        ElseIf Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        Else
            Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
        End If

        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        ElseIf Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        Else
            PIVA = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        ElseIf Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        Else
            PIEPS = Val(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
        End If
        ' Each field of the result comes from the local values above, which already hold the 0 or
        ' "" defaults.
        X.Cantidad = Cantidad
        X.Codigo = Codigo
        X.PDescto = PDescto
        X.Precio = Precio
        X.PIEPS = PIEPS
        X.PIVA = PIVA
        X.Descripcion = Descripcion
        Return X
    End Function

    ''' <summary>
    ''' Builds a "dd/MM/yy" string; the returned Date is built from the same day, month and year
    ''' and carries no time of day. For example, 5 March 2024 gives "05/03/24".
    ''' </summary>
    Public Function DameFechaPOS() As Date
        ' The date comes from the FECHA key in the DATOS section of Conf.ini, with DateTime.Now
        ' passed as the last argument.
        Dim Fecha As Date = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FECHA", DateTime.Now)
        Dim DiaF As String
        Dim MesF As String
        Dim AnioF As String

        DiaF = Fecha.Day.ToString
        MesF = Fecha.Month.ToString
        AnioF = Fecha.Year.ToString
        AnioF = AnioF.Substring(2, 2)
        If DiaF.Length = 1 Then
            DiaF = "0" & DiaF
        End If
        If MesF.Length = 1 Then
            MesF = "0" & MesF
        End If


        ' Building the Date from year, month and day only drops any time of day. A stored value of
        ' 5 March 2024 at 18:30 returns 5 March 2024 at 00:00, which keeps the inclusive range
        ' checks in the loaders exact to the day.
        Return New Date(Fecha.Year, Fecha.Month, Fecha.Day)
    End Function

    ''' <summary>
    ''' Rebuilds PromoCabeza from active policies of type DOCUMENTO. Each entry keeps the discount
    ''' percent, the offer price and the list of linked document keys.
    ''' </summary>
    Private Sub CargaPoliticasCabeza()
        Dim Conex As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand
        Dim I As Integer
        Dim I1 As Integer
        Dim Dt1 As New DataTable
        Dim Dt2 As New DataTable
        Dim SQL As String
        Dim SQLAux As String
        Dim Docto As Integer
        Dim Rw As DataRow
        Dim Rw2 As DataRow
        Dim FechaF As Date
        Dim FechaI As Date
        Dim Fecha As Date
        ' When promotions are off, the sub returns before touching PromoCabeza, so the array keeps
        ' whatever it held before.
        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)) Then
            Exit Sub
        End If
        ' The connection is obtained before the Try block, and the Finally block below closes it.
        Conex.Conexion(Conn)
        Try
        SQL = ""
        SQL = SQL & "SELECT POLITICAS.CLAVE, POLITICAS.STATUS, POLITICAS.VIGENCIA, POLITICAS.FECHAI, POLITICAS.FECHAF, POLITICAS.SEAPLICA, " &
                    "POLITICAS.CUANTO, POLITICAS.CANTIDAD,  POLITICAS.TIPOOFERTA, POLITICAS.PORC_DESCTO, POLITICAS.PRECIO_OFERTA, " &
                    "POLITICAS.PRECIO FROM POLITICAS " _
        & " WHERE POLITICAS.STATUS='A' " _
        & " AND POLITICAS.TIPOPOLITICA='DOCUMENTO'"
        Dt1 = Conex.LeerSQL(SQL, Conn)
        I = 0
        ' The array is reset to a single unused slot 0, so a reload never keeps policies from an
        ' earlier call.
        ReDim PromoCabeza(0)
        I = 0
        If Dt1.Rows.Count > 0 Then
            For Each Rw In Dt1.Rows
                ' Only policies flagged VIGENCIA are tested against their dates, and undated
                ' policies are always kept. Both ends of the range count: with FECHAI 1 March,
                ' FECHAF 31 March and a business date of 31 March, the policy is kept. A business
                ' date of 1 April skips it.
                If Rw.Item("VIGENCIA") = True Then
                    FechaI = CDate(Rw.Item("FECHAI"))
                    FechaF = CDate(Rw.Item("FECHAF"))
                    Fecha = DameFechaPOS()
                    If FechaI <= Fecha And FechaF >= Fecha Then
                    Else
                        Continue For
                    End If
                End If
                I += 1
                ReDim Preserve PromoCabeza(I)
                PromoCabeza(I).Descto = Rw.Item("PORC_DESCTO")
                PromoCabeza(I).Precio = Rw.Item("PRECIO_OFERTA")
                I1 = 0
                ' Single quotes in the key are doubled so the value stays inside the SQL string
                ' literal, for example A'1 becomes A''1.
                SQLAux = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Rw.Item("CLAVE").ToString(), "'", "''") & "'"
                Dt2 = Conex.LeerSQL(SQLAux, Conn)
                If Dt2.Rows.Count > 0 Then
                    ' Doctos is sized to the row count and filled from index 1, so three linked
                    ' documents land in slots 1 to 3. A policy with no links leaves Doctos
                    ' unresized.
                    ReDim Preserve PromoCabeza(I).Doctos(Dt2.Rows.Count)
                End If
                For Each Rw2 In Dt2.Rows
                    I1 += 1
                    PromoCabeza(I).Doctos(I1) = Rw2.Item("CLAVE_DOCTO")
                Next
            Next
        End If
        Finally
            ' The Finally block closes the connection even when a query throws. With no Catch, the
            ' exception still reaches the caller.
            Conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds three item-level promotion arrays from active PARTIDAS policies linked to at least
    ''' one document: PromoPart for offer prices, PromoPrecio for price-list changes and PromoDescto
    ''' for discounts. Each entry carries its item codes from POL_INVENTARIO and its document keys
    ''' from POL_DOCTOS.
    ''' </summary>
    Private Sub CargaPoliticasPartidas()
        Dim Conex As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand
        Dim Dt1 As New DataTable
        Dim Dt2 As New DataTable
        Dim Dt3 As New DataTable
        Dim SQL As String
        Dim SQLAux As String
        Dim Docto As Integer
        Dim Dr As DataRow
        Dim Dr2 As DataRow
        Dim Dr3 As DataRow
        Dim FechaF As Date
        Dim FechaI As Date
        Dim Fecha As Date
        Dim I As Integer
        Dim I1 As Integer

        ' The same Conf.ini switch gates this loader, so with promotions off all three arrays keep
        ' their previous contents.
        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)) Then
            Exit Sub
        End If

        Conex.Conexion(Conn)
        Try
        I = 0
        ' The INNER JOIN drops policies with no POL_DOCTOS link. A policy with several links
        ' returns one row, so it becomes one entry. Rows come largest CANTIDAD
        ' first, so a scan from index 1 meets the highest quantity tier first.
        SQL = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION," & _
" dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF,  " & _
" dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA, dbo.POLITICAS.SEAPLICA " & _
" FROM         dbo.POLITICAS INNER JOIN " & _
" (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL" & _
" WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' AND dbo.POLITICAS.TIPOOFERTA = 'PRECIOOFERTA' AND dbo.POLITICAS.STATUS = 'A'" & _
" ORDER BY dbo.POLITICAS.CANTIDAD DESC"
        Dt1 = Conex.LeerSQL(SQL, Conn)
        ' Only PromoPart is reset here. PromoPrecio and PromoDescto are reset just before their
        ' own queries below.
        ReDim PromoPart(0)
        I = 0
        If Dt1.Rows.Count > 0 Then
            For Each Dr In Dt1.Rows
                ' Only this first list drops dated policies outside their window, using the same
                ' inclusive rule on both ends as CargaPoliticasCabeza.
                If Dr.Item("VIGENCIA") = True Then

                    FechaI = CDate(Dr.Item("FECHAI"))
                    FechaF = CDate(Dr.Item("FECHAF"))
                    Fecha = DameFechaPOS()
                    If FechaI <= Fecha And FechaF >= Fecha Then
                    Else
                        Continue For
                    End If
                End If
                I += 1
                ReDim Preserve PromoPart(I)
                PromoPart(I).Clave = Dr.Item("CLAVE")
                PromoPart(I).Vigencia = Dr.Item("VIGENCIA")
                ' The dates and the VIGENCIA flag are stored with each entry even after the filter
                ' has passed.
                PromoPart(I).FechaI = Dr.Item("FECHAI")
                PromoPart(I).FechaF = Dr.Item("FECHAF")
                PromoPart(I).Cantidad = Dr.Item("CANTIDAD")
                PromoPart(I).PrecioOferta = Dr.Item("PRECIO_OFERTA")
                PromoPart(I).SeAplica = Dr.Item("SEAPLICA")
                I1 = 0
                ' The codes are filled from index 1. A policy covering items X and Y gets
                ' Codigos(1)=X and Codigos(2)=Y.
                SQLAux = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(Dr.Item("CLAVE").ToString(), "'", "''") & "'"
                Dt2 = Conex.LeerSQL(SQLAux, Conn)
                If Dt2.Rows.Count > 0 Then
                    ReDim Preserve PromoPart(I).Codigos(Dt2.Rows.Count)
                End If
                For Each Dr2 In Dt2.Rows
                    I1 += 1
                    PromoPart(I).Codigos(I1) = Dr2.Item("CODIGO")
                Next
                I1 = 0
                ' Document keys are read per policy. The DISTINCT subquery only limits which
                ' policies appear and does not limit these rows.
                SQLAux = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Dr.Item("CLAVE").ToString(), "'", "''") & "'"
                Dt3 = Conex.LeerSQL(SQLAux, Conn)
                If Dt3.Rows.Count > 0 Then
                    ReDim Preserve PromoPart(I).Doctos(Dt3.Rows.Count)
                End If
                For Each Dr3 In Dt3.Rows
                    I1 += 1
                    PromoPart(I).Doctos(I1) = Dr3.Item("CLAVE_DOCTO")
                Next
            Next
        End If

        ' Price-list policies use the same join and descending CANTIDAD order, but read the PRECIO
        ' column instead of PRECIO_OFERTA and SEAPLICA.
        SQL = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION," & _
" dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF,  " & _
" dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO " & _
" FROM         dbo.POLITICAS INNER JOIN " & _
" (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL" & _
" WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' AND dbo.POLITICAS.TIPOOFERTA = 'PRECIO' AND dbo.POLITICAS.STATUS = 'A'" & _
" ORDER BY dbo.POLITICAS.CANTIDAD DESC"
        Dt1 = Conex.LeerSQL(SQL, Conn)
        ReDim PromoPrecio(0)
        I = 0
        If Dt1.Rows.Count > 0 Then

            ' This list applies no date filter, so every active row is kept, with Vigencia, FechaI
            ' and FechaF stored on the entry.
            For Each Dr In Dt1.Rows
                I += 1
                ReDim Preserve PromoPrecio(I)
                PromoPrecio(I).Clave = Dr.Item("CLAVE")
                PromoPrecio(I).Vigencia = Dr.Item("VIGENCIA")
                PromoPrecio(I).FechaI = Dr.Item("FECHAI")
                PromoPrecio(I).FechaF = Dr.Item("FECHAF")
                PromoPrecio(I).Cantidad = Dr.Item("CANTIDAD")
                ' The PRECIO column is stored as ListaPrecios on the entry.
                PromoPrecio(I).ListaPrecios = Dr.Item("PRECIO")

                SQLAux = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(Dr.Item("CLAVE").ToString(), "'", "''") & "'"
                Dt2 = Conex.LeerSQL(SQLAux, Conn)
                I1 = 0
                If Dt2.Rows.Count > 0 Then
                    ReDim Preserve PromoPrecio(I).Codigos(Dt2.Rows.Count)
                End If
                For Each Dr2 In Dt2.Rows
                    I1 += 1
                    PromoPrecio(I).Codigos(I1) = Dr2.Item("CODIGO")
                Next
                I1 = 0
                SQLAux = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Dr.Item("CLAVE").ToString(), "'", "''") & "'"
                Dt3 = Conex.LeerSQL(SQLAux, Conn)
                If Dt3.Rows.Count > 0 Then
                    ReDim Preserve PromoPrecio(I).Doctos(Dt3.Rows.Count)
                End If
                For Each Dr3 In Dt3.Rows
                    I1 += 1
                    PromoPrecio(I).Doctos(I1) = Dr3.Item("CLAVE_DOCTO")
                Next
            Next
        End If

        ' Discount policies use the same join and order, and read PORC_DESCTO.
        SQL = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION," & _
" dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF,  " & _
" dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PORC_DESCTO " & _
" FROM         dbo.POLITICAS INNER JOIN " & _
" (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL" & _
" WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' AND dbo.POLITICAS.TIPOOFERTA = 'DESCUENTO' AND dbo.POLITICAS.STATUS = 'A'" & _
" ORDER BY dbo.POLITICAS.CANTIDAD DESC"
        Dt1 = Conex.LeerSQL(SQL, Conn)
        ReDim PromoDescto(0)
        I = 0
        If Dt1.Rows.Count > 0 Then

            ' As with price-list policies, every active discount row is kept regardless of its
            ' dates, and for tiers of 10, 5 and 1 units the entries land at indices 1, 2 and 3.
            For Each Dr In Dt1.Rows
                I += 1
                ReDim Preserve PromoDescto(I)
                PromoDescto(I).Clave = Dr.Item("CLAVE")
                PromoDescto(I).Vigencia = Dr.Item("VIGENCIA")
                PromoDescto(I).FechaI = Dr.Item("FECHAI")
                PromoDescto(I).FechaF = Dr.Item("FECHAF")
                PromoDescto(I).Cantidad = Dr.Item("CANTIDAD")
                PromoDescto(I).PDescto = Dr.Item("PORC_DESCTO")
                SQLAux = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(Dr.Item("CLAVE").ToString(), "'", "''") & "'"
                Dt2 = Conex.LeerSQL(SQLAux, Conn)
                I1 = 0
                If Dt2.Rows.Count > 0 Then
                    ReDim Preserve PromoDescto(I).Codigos(Dt2.Rows.Count)
                End If
                For Each Dr2 In Dt2.Rows
                    I1 += 1
                    PromoDescto(I).Codigos(I1) = Dr2.Item("CODIGO")
                Next
                I1 = 0
                SQLAux = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Dr.Item("CLAVE").ToString(), "'", "''") & "'"
                Dt3 = Conex.LeerSQL(SQLAux, Conn)
                If Dt3.Rows.Count > 0 Then
                    ReDim Preserve PromoDescto(I).Doctos(Dt3.Rows.Count)
                End If
                For Each Dr3 In Dt3.Rows
                    I1 += 1
                    PromoDescto(I).Doctos(I1) = Dr3.Item("CLAVE_DOCTO")
                Next
            Next
        End If
        Finally
            ' The connection is closed after all three lists are built, or after any failed query.
            Conn.Close()
        End Try
    End Sub
End Class
