' Turns invoice grid rows into typed line values and loads promotion policies from the database
' into the PromoCabeza, PromoPart, PromoPrecio and PromoDescto arrays. Variables reads one grid
' row and writes 0 or an empty string back into any empty cell, so the grid and the returned
' RenglonLLeno agree. DameFechaPOS supplies the working date from Conf.ini, and both loaders
' compare policy date ranges against it. CargaPoliticasCabeza fills document-level policies and
' CargaPoliticasPartidas fills line-level ones; both do nothing unless the PROMOCIONESFACT setting
' is true. Every array they build is 1-based, with slot 0 left unused.
Imports clsConexiones.clsConexiones
Imports clsProcedures.clsProcedures
Imports ClassLibrary1.Class1
Imports ReportesImpresiones.ReportesImp
Imports clsFiltroVistas.clsFiltrar
Imports clsCalculos.clsCalculos
Imports clsCrypto.clsEncripta
Imports clsTermica80.clsTermica

Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads seven cells of grid row Renglon by column name and returns them as a RenglonLLeno
    ''' through the function's own name. A missing or database-null cell is replaced in the grid
    ''' itself, with 0 for numeric columns and an empty string for CODIGO and DESCRIPCION, so
    ''' calling this also normalises the row.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno


        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String
        Dim PDescto As Double
        Dim PIva As Double
        Dim PIEPS As Double
        Dim Precio As Double


        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then

            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        Else
            ' Val reads the leading number and stops at the first character it cannot parse, with
            ' a period as decimal separator: "12.5 m" gives 12.5, "1,5" gives 1 and "abc" gives 0,
            ' so bad text yields 0 rather than an error.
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

        ' The percentage columns are read the same way, and no range is checked, so a value such
        ' as 150 in %DESCTO is passed on unchanged.
        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then

            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        ElseIf Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        Else
            PDescto = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
        End If

        ' Text columns get an empty string rather than 0, so Codigo and Descripcion in the result
        ' are never Nothing.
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
            PIva = 0
        ElseIf Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIva = 0
        Else
            PIva = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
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


        ' The result is filled only after every cell has been normalised, so a default written
        ' into the grid above and the returned value match.
        Variables.Cantidad = Cantidad
        Variables.Codigo = Codigo
        Variables.PDescto = PDescto
        Variables.Precio = Precio
        Variables.PIEPS = PIEPS
        Variables.PIVA = PIva
        Variables.Descripcion = Descripcion

    End Function


    ''' <summary>
    ''' Returns the working date from the FECHA key of section DATOS in the Conf.ini file under
    ''' AppPath(). Both loaders call it once per policy row, so the file is read again for each row.
    ''' </summary>
    Public Function DameFechaPOS() As Date

        Dim Fecha As Date
        Dim Dia As String
        Dim Mes As String
        Dim anio As String

        Fecha = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FECHA", Date.Now)

        Dia = Fecha.Day.ToString
        Mes = Fecha.Month.ToString
        anio = Fecha.Year.ToString

        ' The year string keeps its last two digits, and below Dia and Mes are padded to two
        ' digits, so day 7 becomes "07".
        anio = anio.Substring(2, 2)

        If Dia.Length = 1 Then
            Dia = "0" & Dia
        End If

        If Mes.Length = 1 Then
            Mes = "0" & Mes
        End If

        ' The returned Date is built from the same day, month and year and has no time of day.
        DameFechaPOS = New Date(Fecha.Year, Fecha.Month, Fecha.Day)

    End Function


    ''' <summary>
    ''' Rebuilds PromoCabeza from active DOCUMENTO policies whose validity window contains the
    ''' working date, keeping for each one its discount percentage, its offer price and the document
    ''' keys it applies to.
    ''' </summary>
    Private Sub CargaPoliticasCabeza()



        ' When PROMOCIONESFACT is false the method returns without touching PromoCabeza, so any
        ' earlier contents stay as they were.
        If CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", CStr(False))) = False Then

        Else

            Dim conn As New clsConexiones.clsConexiones
            Dim Cnn As New SqlClient.SqlConnection
            Dim Politicas As New DataTable
            Dim PolDocs As New DataTable
            Dim SQL As String
            Dim I As Integer
            Dim J As Integer

            Dim SQLDocs As String

            Dim row As Object
            Dim FechaI As Date
            Dim FechaF As Date
            Dim Fecha As Date


            ' Conexion is called before Try, so the Finally that closes Cnn is reached only once
            ' Conexion has returned.
            conn.Conexion(Cnn)
            Try


            ' There is no ORDER BY, so PromoCabeza entries follow whatever order the server
            ' returns; only STATUS 'A' is loaded.
            SQL = "SELECT POLITICAS.CLAVE, POLITICAS.STATUS, POLITICAS.VIGENCIA, POLITICAS.FECHAI, POLITICAS.FECHAF, POLITICAS.SEAPLICA, POLITICAS.CUANTO, " &
                  "POLITICAS.CANTIDAD,  POLITICAS.TIPOOFERTA, POLITICAS.PORC_DESCTO, POLITICAS.PRECIO_OFERTA, POLITICAS.PRECIO " &
                  "FROM POLITICAS  WHERE POLITICAS.STATUS='A'  AND POLITICAS.TIPOPOLITICA='DOCUMENTO'"

            Politicas = conn.LeerSQL(SQL, Cnn)
            I = 0
            ' Resetting to a one-element array discards earlier policies. Entries are written from
            ' index 1, so afterwards the upper bound equals the number of policies kept, with 0
            ' meaning none.
            ReDim PromoCabeza(0)

            I = 0

            If Politicas.Rows.Count > 0 Then

                For Each row In Politicas.Rows
                    ' A policy with VIGENCIA false is skipped outright; one with VIGENCIA true is
                    ' kept only when the working date lies within FECHAI to FECHAF, both ends
                    ' included.
                    If row("VIGENCIA") = True Then
                        FechaI = row("FECHAI")
                        FechaF = row("FECHAF")
                        Fecha = DameFechaPOS()
                        ' DameFechaPOS returns midnight, so a FECHAF of that same day at midnight
                        ' still qualifies, but a FECHAI of that same day at 09:00 fails the test
                        ' until the next day.
                        If FechaI <= Fecha And FechaF >= Fecha Then

                        Else
                            Continue For
                        End If

                    Else
                        Continue For
                    End If

                    I = I + 1
                    ReDim Preserve PromoCabeza(I)

                    PromoCabeza(I).Descto = row("PORC_DESCTO")
                    PromoCabeza(I).Precio = row("PRECIO_OFERTA")

                    J = 0

                    ' Single quotes in the policy key are doubled so the key stays inside the SQL
                    ' string literal.
                    SQLDocs = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(row("CLAVE").ToString, "'", "''") & "'"
                    PolDocs = conn.LeerSQL(SQLDocs, Cnn)

                    ' Doctos is sized to the row count and filled from index 1: with 3 linked
                    ' documents it gets indices 0 to 3 and uses 1 to 3. With none, Doctos is not
                    ' resized, and code reading it must allow for that.
                    If PolDocs.Rows.Count > 0 Then
                        ReDim Preserve PromoCabeza(I).Doctos(PolDocs.Rows.Count)
                    End If

                    For Each row2 In PolDocs.Rows
                        J = J + 1
                        PromoCabeza(I).Doctos(J) = row2("CLAVE_DOCTO")
                    Next

                Next

            End If

            Finally
                Cnn.Close()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds three line-level arrays from PARTIDAS policies, one per offer type: PromoPart for
    ''' PRECIOOFERTA, PromoPrecio for PRECIO and PromoDescto for DESCUENTO. Each entry carries its
    ''' product codes from POL_INVENTARIO and its document keys from POL_DOCTOS. Only PromoPart is
    ''' filtered here by validity and date; the other two keep every active policy together with its
    ''' Vigencia and date range.
    ''' </summary>
    Private Sub CargaPoliticasPartidas()

        If CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", CStr(False))) = False Then

        Else


            Dim conn As New clsConexiones.clsConexiones
            Dim Cnn As New SqlClient.SqlConnection
            Dim Politicas As New DataTable
            Dim PolInv As New DataTable
            Dim PolDocs As New DataTable
            Dim PolsDocs As DataRow
            Dim row As DataRow
            Dim SQL As String
            Dim I As Integer
            Dim J As Integer
            Dim SQLInv As String
            Dim SQLDocs As String
            Dim FechaI As Date
            Dim FechaF As Date
            Dim Fecha As Date

            ' J and Ll fill PromoPart's Codigos and Doctos, K and M those of PromoPrecio, N and O
            ' those of PromoDescto; each is reset to 0 before its own loop.
            Dim K, Ll, M, N, O As Integer

            conn.Conexion(Cnn)
            Try


            ' The INNER JOIN with POL_DOCTOS leaves out policies linked to no document. A policy
            ' linked to several documents comes back once, as one entry. Rows are ordered by
            ' CANTIDAD, highest first.
            SQL = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " &
                  "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA, dbo.POLITICAS.SEAPLICA " &
                  " FROM         dbo.POLITICAS INNER JOIN " &
                  " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL " &
                  "WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' " &
                  "AND dbo.POLITICAS.TIPOOFERTA = 'PRECIOOFERTA' AND dbo.POLITICAS.STATUS = 'A' ORDER BY dbo.POLITICAS.CANTIDAD DESC"

            Politicas = conn.LeerSQL(SQL, Cnn)
            I = 0
            ' Rows arrive by CANTIDAD descending and skipped rows do not advance I, so kept
            ' quantities 10, 5 and 1 land at indices 1, 2 and 3, and PromoPart(1) holds the
            ' largest.
            ReDim PromoPart(0)


            I = 0

            If Politicas.Rows.Count > 0 Then

                For Each row In Politicas.Rows
                    If row("VIGENCIA") = True Then
                        FechaI = row("FECHAI")
                        FechaF = row("FECHAF")
                        Fecha = DameFechaPOS()
                        If FechaI <= Fecha And FechaF >= Fecha Then

                        Else
                            Continue For
                        End If
                    Else
                        Continue For
                    End If

                    I = I + 1
                    ReDim Preserve PromoPart(I)

                    PromoPart(I).Clave = row("CLAVE")
                    PromoPart(I).Vigencia = row("VIGENCIA")
                    PromoPart(I).FechaI = row("FECHAI")
                    PromoPart(I).FechaF = row("FECHAF")
                    PromoPart(I).Cantidad = row("CANTIDAD")
                    PromoPart(I).PrecioOferta = row("PRECIO_OFERTA")
                    ' SEAPLICA is loaded only for this offer type; the other two queries do not
                    ' select it.
                    PromoPart(I).SeAplica = row("SEAPLICA")

                    J = 0

                    SQLInv = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(row("CLAVE").ToString, "'", "''") & "'"
                    PolInv = conn.LeerSQL(SQLInv, Cnn)

                    ' Codigos follows the same 1-based pattern as Doctos; a policy with no
                    ' POL_INVENTARIO rows leaves Codigos unresized.
                    If PolInv.Rows.Count > 0 Then
                        ReDim Preserve PromoPart(I).Codigos(PolInv.Rows.Count)
                    End If

                    For Each row2 As DataRow In PolInv.Rows
                        J = J + 1
                        PromoPart(I).Codigos(J) = row2("CODIGO")
                    Next

                    ' Because of the INNER JOIN, every policy returned here had at least one
                    ' POL_DOCTOS row when the first query ran, so Doctos is normally resized
                    ' below.
                    Ll = 0

                    SQLDocs = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(row("CLAVE").ToString, "'", "''") & "'"
                    PolDocs = conn.LeerSQL(SQLDocs, Cnn)

                    If PolDocs.Rows.Count > 0 Then
                        ReDim Preserve PromoPart(I).Doctos(PolDocs.Rows.Count)
                    End If

                    For Each PolsDocs In PolDocs.Rows
                        Ll = Ll + 1
                        PromoPart(I).Doctos(Ll) = PolsDocs("CLAVE_DOCTO")
                    Next
                Next
            End If


            ' Second pass over PRECIO policies with the same join and ordering; it selects PRECIO
            ' instead of PRECIO_OFERTA.
            SQL = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " &
                  "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO " &
                  " FROM         dbo.POLITICAS INNER JOIN " &
                  " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL " &
                  "WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' " &
                  "AND dbo.POLITICAS.TIPOOFERTA = 'PRECIO' AND dbo.POLITICAS.STATUS = 'A' ORDER BY dbo.POLITICAS.CANTIDAD DESC"


            Politicas = conn.LeerSQL(SQL, Cnn)
            ReDim PromoPrecio(0)
            I = 0

            If Politicas.Rows.Count > 0 Then

                ' There is no VIGENCIA or date check in this loop: every active PRECIO policy
                ' becomes an entry, with its validity flag and dates stored alongside it.
                For Each row In Politicas.Rows
                    I = I + 1
                    ReDim Preserve PromoPrecio(I)

                    PromoPrecio(I).Clave = row("CLAVE")
                    PromoPrecio(I).Vigencia = row("VIGENCIA")
                    PromoPrecio(I).FechaI = row("FECHAI")
                    PromoPrecio(I).FechaF = row("FECHAF")
                    PromoPrecio(I).Cantidad = row("CANTIDAD")
                    ' ListaPrecios takes the policy's PRECIO column as it is.
                    PromoPrecio(I).ListaPrecios = row("PRECIO")

                    SQLInv = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(row("CLAVE").ToString, "'", "''") & "'"
                    PolInv = conn.LeerSQL(SQLInv, Cnn)
                    K = 0

                    If PolInv.Rows.Count > 0 Then
                        ReDim Preserve PromoPrecio(I).Codigos(PolInv.Rows.Count)
                    End If
                    For Each row2 As DataRow In PolInv.Rows
                        K = K + 1
                        PromoPrecio(I).Codigos(K) = row2("CODIGO")
                    Next
                    M = 0

                    SQLDocs = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(row("CLAVE").ToString, "'", "''") & "'"
                    PolDocs = conn.LeerSQL(SQLDocs, Cnn)

                    If PolDocs.Rows.Count > 0 Then
                        ReDim Preserve PromoPrecio(I).Doctos(PolDocs.Rows.Count)
                    End If

                    For Each PolsDocs In PolDocs.Rows
                        M = M + 1
                        PromoPrecio(I).Doctos(M) = PolsDocs("CLAVE_DOCTO")
                    Next
                Next
            End If


            ' Third pass over DESCUENTO policies, again ordered by CANTIDAD descending;
            ' PORC_DESCTO is stored in PDescto.
            SQL = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " &
                  "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PORC_DESCTO " &
                  " FROM         dbo.POLITICAS INNER JOIN " &
                  " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL " &
                  "WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' " &
                  "AND dbo.POLITICAS.TIPOOFERTA = 'DESCUENTO' AND dbo.POLITICAS.STATUS = 'A' ORDER BY dbo.POLITICAS.CANTIDAD DESC"

            Politicas = conn.LeerSQL(SQL, Cnn)
            ' PromoDescto is reset the same way, so a run that finds no DESCUENTO policies leaves
            ' it with only the unused slot 0.
            ReDim PromoDescto(0)

            I = 0

            If Politicas.Rows.Count > 0 Then

                ' As with PromoPrecio, no validity or date filtering is done here; every active
                ' policy is kept in CANTIDAD order.
                For Each row In Politicas.Rows
                    I = I + 1
                    ReDim Preserve PromoDescto(I)

                    PromoDescto(I).Clave = row("CLAVE")
                    PromoDescto(I).Vigencia = row("VIGENCIA")
                    PromoDescto(I).FechaI = row("FECHAI")
                    PromoDescto(I).FechaF = row("FECHAF")
                    PromoDescto(I).Cantidad = row("CANTIDAD")
                    PromoDescto(I).PDescto = row("PORC_DESCTO")

                    SQLInv = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(row("CLAVE").ToString, "'", "''") & "'"
                    PolInv = conn.LeerSQL(SQLInv, Cnn)
                    N = 0

                    If PolInv.Rows.Count > 0 Then
                        ReDim Preserve PromoDescto(I).Codigos(PolInv.Rows.Count)
                    End If

                    For Each row2 As DataRow In PolInv.Rows
                        N = N + 1
                        PromoDescto(I).Codigos(N) = row2("CODIGO")
                    Next

                    O = 0

                    SQLDocs = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(row("CLAVE").ToString, "'", "''") & "'"
                    PolDocs = conn.LeerSQL(SQLDocs, Cnn)

                    If PolDocs.Rows.Count > 0 Then
                        ReDim Preserve PromoDescto(I).Doctos(PolDocs.Rows.Count)
                    End If

                    For Each PolsDocs In PolDocs.Rows
                        O = O + 1
                        PromoDescto(I).Doctos(O) = PolsDocs("CLAVE_DOCTO")
                    Next
                Next
            End If

            ' The connection is closed once all three arrays are filled, or when an error occurs. The same connection
            ' is reused for every per-policy query.
            Finally
                Cnn.Close()
            End Try

        End If

    End Sub


End Class
