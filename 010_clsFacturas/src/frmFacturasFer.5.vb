' Reads invoice grid lines and loads the promotion rules that the invoice form applies. Variables
' turns one grid row into a RenglonLLeno record and writes defaults back into any empty cells.
' CargaPoliticasCabeza fills PromoCabeza with document-level policies. CargaPoliticasPartidas
' fills PromoPart, PromoPrecio and PromoDescto with line-item policies. Both loaders run only when
' the PROMOCIONESFACT switch in Conf.ini is not False; each opens one connection through
' clsConexiones, rebuilds its arrays from index 1 with slot 0 left empty, and closes the
' connection in Finally. The date used for validity checks comes from DameFechaPOS, which prefers
' a FECHA value in Conf.ini over the clock.
Imports clsMensaje.clsMensaje
Imports clsAccesos.clsAccesos
Imports clsClientes.clsClientes
Imports System.Data.SqlClient
Imports clsProcedures.clsProcedures
Imports clsInventario.clsInventario
Imports clsConexiones.clsConexiones
Imports clsCrearTablas.clsCrearTablas
Imports clsCalculos.clsCalculos
Imports clsDocto.clsDocto
Imports clsFormasPago.clsFormasPago
Imports ReportesImpresiones.clsReportesFacturas
Imports clsCxC.clsCxC
Imports ClassLibrary1.clsMensajes
Imports clsCrypto.clsCrypto
Imports clsCFDI.clsCFDI
Imports clsFiltroVistas.clsFiltroVistas
Imports AyudaClientes.clsAyuda
Imports clsMinv.clsMinv
Imports BigText
Imports Newtonsoft.Json
Imports clsTermica80.clsTermica80

Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads one grid row, by index, into a RenglonLLeno. Any of the seven cells that is Nothing or
    ''' DBNull is written back into the grid as 0, or as "" for CODIGO and DESCRIPCION, so
    ''' afterwards the row holds no empty cells. Numeric cells go through Val, which reads only the
    ''' leading number, accepts only a period as the decimal point and never throws: "12.5 pzas"
    ''' gives 12.5, "1,5" gives 1 and "abc" gives 0. Cells are found by column name, so renaming a
    ''' grid column breaks this method.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno
        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String
        Dim PDescto As Double
        Dim PIEPS As Double
        Dim Precio As Double
        Dim PIVA As Double
        If Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        ElseIf Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        Else
            Cantidad = Val(Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value)
        End If

        If Grid(Grid.Columns("PRECIO").Index, Renglon).Value Is Nothing Then
            Grid(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        ElseIf Grid(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
            Grid(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        Else
            Precio = Val(Grid(Grid.Columns("PRECIO").Index, Renglon).Value)
        End If

        If Grid(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Grid(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        ElseIf Grid(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            Grid(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        Else
            PDescto = Val(Grid(Grid.Columns("%DESCTO").Index, Renglon).Value)
        End If

        If Grid(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        ElseIf Grid(Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then
            Grid(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        Else
            ' The code is taken as text, not through Val, so leading zeros and letters are kept: a
            ' cell holding "007A" yields "007A", and a numeric cell value becomes its string form.
            Codigo = Grid(Grid.Columns("CODIGO").Index, Renglon).Value
        End If

        If Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        ElseIf Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
            Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        Else
            Descripcion = Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value
        End If

        If Grid(Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then
            Grid(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        ElseIf Grid(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            Grid(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        Else
            PIVA = Val(Grid(Grid.Columns("%IVA").Index, Renglon).Value)
        End If

        If Grid(Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then
            Grid(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        ElseIf Grid(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            Grid(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        Else
            PIEPS = Val(Grid(Grid.Columns("%IEPS").Index, Renglon).Value)
        End If

        ' The record is built after every cell was read, so it holds the replaced defaults rather
        ' than nulls.
        Dim Resultado As New RenglonLLeno
        Resultado.Cantidad = Cantidad
        Resultado.Codigo = Codigo
        Resultado.PDescto = PDescto
        Resultado.Precio = Precio
        Resultado.PIEPS = PIEPS
        Resultado.PIVA = PIVA
        Resultado.Descripcion = Descripcion

        Return Resultado

    End Function


    ''' <summary>
    ''' Returns the working date for promotion checks. It reads the FECHA value under DATOS in
    ''' Conf.ini, passes the current moment as the fallback argument, and strips the result to
    ''' midnight. When FECHA is set, promotions are checked against it instead of the machine clock.
    ''' </summary>
    Public Function DameFechaPOS() As Date
        Dim FechaPOS As Date = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FECHA", DateTime.Now)
        Dim Dia As String = FechaPOS.Day.ToString
        Dim Mes As String = FechaPOS.Month.ToString
        Dim Year As String
        Year = FechaPOS.Year.ToString
        ' Substring(2, 2) keeps the last two digits of a four-digit year.
        Year = Year.Substring(2, 2)

        ' Day and month values with one digit are padded to two characters, so 7 becomes "07".
        If Dia.Length = 1 Then

            Dia = "0" & Dia

        End If

        If mes.Length = 1 Then

            Mes = "0" & Mes

        End If

        ' The date is returned from its parts, so the machine's date order does not matter. Any
        ' time of day is dropped.
        Return FechaPOS.Date

    End Function


    ''' <summary>
    ''' Rebuilds PromoCabeza from the active DOCUMENTO policies whose VIGENCIA flag is on and whose
    ''' FECHAI to FECHAF range contains DameFechaPOS. Each kept policy fills one slot from 1 upward,
    ''' holding its discount percentage, its offer price and the keys of the documents it covers.
    ''' When the switch is off the array is not touched, so any earlier contents remain.
    ''' </summary>
    Private Sub CargaPoliticasCabeza()

        ' Any value read from DATOS/PROMOCIONESFACT other than False turns the loading on; False
        ' is passed as the fallback argument.
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False) = False Then


        Else

            Dim iConx As New clsConexiones.clsConexiones
            Dim Conn As New SqlConnection
            Dim dt As New DataTable
            Dim dtPoliticas As New DataTable
            Dim SQL As String
            Dim SQL1 As String
            Dim i As Integer

            ' The connection is handed to clsConexiones for opening. The Finally below closes it
            ' after all the queries, or as soon as one throws.
            iConx.Conexion(conn)
            Try

            SQL = "SELECT POLITICAS.CLAVE, POLITICAS.STATUS, POLITICAS.VIGENCIA, POLITICAS.FECHAI, POLITICAS.FECHAF, " & _
                  "POLITICAS.SEAPLICA, POLITICAS.CUANTO, POLITICAS.CANTIDAD, " & _
                  " POLITICAS.TIPOOFERTA, POLITICAS.PORC_DESCTO, POLITICAS.PRECIO_OFERTA, POLITICAS.PRECIO " & _
                  "FROM POLITICAS  WHERE POLITICAS.STATUS='A' " & _
                  " AND POLITICAS.TIPOPOLITICA='DOCUMENTO'"


            dt = iConx.LeerSQL(SQL, Conn)

            i = 0
            ' ReDim to a single element discards policies from any earlier load. Slot 0 is never
            ' filled, so the upper bound equals the number of policies kept: three valid policies
            ' leave bounds 0 to 3.
            ReDim PromoCabeza(0)

            i = 0

            If dt.Rows.Count > 0 Then

                For Each row In dt.Rows
                    'Checamos la vigencia de la política
                    If row("VIGENCIA") = True Then
                        'Checamos fechas
                        Dim FechaI As Date = row("FECHAI")
                        Dim FechaF As Date = row("FECHAF")
                        ' HoyFecha carries no time of day. A FECHAF stored with a time therefore
                        ' still covers that whole day, while a FECHAI later than midnight today is
                        ' not yet in range.
                        Dim HoyFecha As Date = DameFechaPOS()

                        ' Both bounds are inclusive, so a range from day 1 to day 5 matches on day
                        ' 1 and on day 5. The filter runs in code, so expired policies are still
                        ' read from the database and then skipped.
                        If FechaI <= HoyFecha And FechaF >= HoyFecha Then

                            i = i + 1
                            ReDim Preserve PromoCabeza(i)
                            PromoCabeza(i).Descto = row("PORC_DESCTO")
                            PromoCabeza(i).Precio = row("PRECIO_OFERTA")

                            Dim j As Integer = 0

                            ' Single quotes in the policy key are doubled so the key fits inside
                            ' the SQL string literal. This query runs once for each kept policy,
                            ' over the same open connection.
                            SQL = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(row("CLAVE").ToString(), "'", "''") & "'"
                            dtPoliticas = iConx.LeerSQL(SQL, Conn)

                            If dtPoliticas.Rows.Count > 0 Then
                                ' Doctos is sized to the row count, so two linked documents give
                                ' bounds 0 to 2 and j fills 1 and 2. With no linked documents
                                ' Doctos is not resized and the loop adds nothing.
                                ReDim Preserve PromoCabeza(i).Doctos(dtPoliticas.Rows.Count)
                            End If

                            For Each row1 In dtPoliticas.Rows
                                j = j + 1
                                PromoCabeza(i).Doctos(j) = row1("CLAVE_DOCTO")
                            Next

                        End If

                    End If
                Next

            End If


            Finally
            ' There is no Catch. A failing query still closes the connection, but the exception
            ' reaches the caller, and PromoCabeza keeps whatever entries were added before the
            ' failure.
            conn.Close()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds three line-item arrays from active PARTIDAS policies, one array per TIPOOFERTA:
    ''' PromoPart for PRECIOOFERTA, PromoPrecio for PRECIO and PromoDescto for DESCUENTO. Each entry
    ''' holds the policy key, its validity fields, the CANTIDAD threshold, product codes from
    ''' POL_INVENTARIO and document keys from POL_DOCTOS, stored from index 1. Only PromoPart is
    ''' filtered here by VIGENCIA and DameFechaPOS. The other two arrays keep every active policy
    ''' that is linked to a document.
    ''' </summary>
    Private Sub CargaPoliticasPartidas()

        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False) = False Then
        Else

            Dim iConx As New clsConexiones.clsConexiones
            Dim Conn As New SqlConnection
            Dim dt As DataTable
            Dim dtInventario As New DataTable
            Dim dtPoliticas As New DataTable
            Dim row As DataRow
            Dim SQL As String
            Dim SQL1 As String

            dt = New DataTable
            dtInventario = New DataTable

            iConx.Conexion(Conn)
            Try

            ' The join on DISTINCT CLAVE_POL keeps only policies linked to at least one document
            ' and returns each of them once; without DISTINCT, a policy with three documents would
            ' appear three times. ORDER BY CANTIDAD DESC puts the largest quantity threshold in
            ' slot 1, and the date filter below keeps that order.
            SQL = "SELECT " & _
                    "    dbo.POLITICAS.CLAVE, " & _
                    "dbo.POLITICAS.DESCRIPCION, " & _
                    "dbo.POLITICAS.VIGENCIA, " & _
                    "dbo.POLITICAS.FECHAI, " & _
                    "dbo.POLITICAS.FECHAF, " & _
                    "  dbo.POLITICAS.CANTIDAD, " & _
                    "dbo.POLITICAS.PRECIO_OFERTA, " & _
                    "dbo.POLITICAS.SEAPLICA " & _
                    " FROM " & _
                    "        dbo.POLITICAS " & _
                    "INNER JOIN  (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL" &
                    " WHERE " & _
                    "dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' " & _
                    "AND dbo.POLITICAS.TIPOOFERTA = 'PRECIOOFERTA' " & _
                    "AND dbo.POLITICAS.STATUS = 'A' ORDER BY dbo.POLITICAS.CANTIDAD DESC"

            dt = iConx.LeerSQL(SQL, Conn)
            Dim i As Integer = 0

            ' PromoPart is reset to one empty slot, so a reload replaces its contents instead of
            ' adding to them.
            ReDim PromoPart(0)

            If dt.Rows.Count > 0 Then
                For Each row In dt.Rows
                    If row("VIGENCIA") = True Then
                        'Checamos fechas
                        Dim FechaI As Date = row("FECHAI")
                        Dim FechaF As Date = row("FECHAF")
                        Dim HoyFecha As Date = DameFechaPOS()

                        If FechaI <= HoyFecha And FechaF >= HoyFecha Then
                            i = i + 1
                            ReDim Preserve PromoPart(i)

                            PromoPart(i).Clave = row("CLAVE")
                            PromoPart(i).Vigencia = row("VIGENCIA")
                            PromoPart(i).FechaI = row("FECHAI")
                            PromoPart(i).FechaF = row("FECHAF")
                            PromoPart(i).Cantidad = row("CANTIDAD")
                            PromoPart(i).PrecioOferta = row("PRECIO_OFERTA")
                            PromoPart(i).SeAplica = row("SEAPLICA")

                            Dim dtCodigos As DataTable
                            Dim j As Integer = 0

                            ' Codigos is sized and filled like Doctos: N product codes take
                            ' indexes 1 to N, and a policy with no codes leaves the array
                            ' unresized.
                            SQL1 = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(row("CLAVE").ToString(), "'", "''") & "'"
                            dtCodigos = iConx.LeerSQL(SQL1, Conn)

                            If dtCodigos.Rows.Count > 0 Then
                                ReDim Preserve PromoPart(i).Codigos(dtCodigos.Rows.Count)
                            End If

                            For Each row1 In dtCodigos.Rows

                                j = j + 1
                                PromoPart(i).Codigos(j) = row1("CODIGO")

                            Next

                            Dim dtDoctos As DataTable
                            Dim k As Integer = 0

                            SQL1 = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(row("CLAVE").ToString(), "'", "''") & "'"
                            dtDoctos = iConx.LeerSQL(SQL1, Conn)

                            If dtDoctos.Rows.Count > 0 Then
                                ReDim Preserve PromoPart(i).Doctos(dtDoctos.Rows.Count)
                            End If

                            For Each row1 In dtDoctos.Rows

                                k = k + 1
                                PromoPart(i).Doctos(k) = row1("CLAVE_DOCTO")

                            Next

                        End If

                    End If

                Next

            End If

            ' Same join and ordering as the first query, but for PRECIO offers, reading the PRECIO
            ' column in place of PRECIO_OFERTA and SEAPLICA.
            SQL = "SELECT " & _
                "    dbo.POLITICAS.CLAVE, " & _
                "dbo.POLITICAS.DESCRIPCION, " & _
                "dbo.POLITICAS.VIGENCIA, " & _
                "dbo.POLITICAS.FECHAI, " & _
                "dbo.POLITICAS.FECHAF, " & _
                "  dbo.POLITICAS.CANTIDAD, " & _
                "dbo.POLITICAS.PRECIO " & _
                " FROM " & _
                "        dbo.POLITICAS " & _
                "INNER JOIN  (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL" &
                " WHERE " & _
                "dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' " & _
                "AND dbo.POLITICAS.TIPOOFERTA = 'PRECIO' " & _
                "AND dbo.POLITICAS.STATUS = 'A' ORDER BY dbo.POLITICAS.CANTIDAD DESC"

            dt = iConx.LeerSQL(SQL, Conn)

            ' i restarts at zero because each array has its own numbering. The dt from the
            ' previous pass is replaced.
            i = 0

            ReDim PromoPrecio(0)

            If dt.Rows.Count > 0 Then
                ' There is no VIGENCIA or date check in this loop: every returned row gets a slot,
                ' with Vigencia, FechaI and FechaF copied as they are stored.
                For Each row In dt.Rows

                    i = i + 1
                    ReDim Preserve PromoPrecio(i)

                    PromoPrecio(i).Clave = row("CLAVE")
                    PromoPrecio(i).Vigencia = row("VIGENCIA")
                    PromoPrecio(i).FechaI = row("FECHAI")
                    PromoPrecio(i).FechaF = row("FECHAF")
                    PromoPrecio(i).Cantidad = row("CANTIDAD")
                    ' ListaPrecios receives the policy's PRECIO column value as stored; nothing is
                    ' computed from it here.
                    PromoPrecio(i).ListaPrecios = row("PRECIO")

                    Dim dtCodigos As DataTable
                    Dim j As Integer = 0

                    SQL1 = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(row("CLAVE").ToString(), "'", "''") & "'"
                    dtCodigos = iConx.LeerSQL(SQL1, Conn)

                    If dtCodigos.Rows.Count > 0 Then
                        ReDim Preserve PromoPrecio(i).Codigos(dtCodigos.Rows.Count)
                    End If

                    For Each row1 In dtCodigos.Rows

                        j = j + 1
                        PromoPrecio(i).Codigos(j) = row1("CODIGO")

                    Next

                    Dim dtDoctos As DataTable
                    Dim k As Integer = 0

                    SQL1 = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(row("CLAVE").ToString(), "'", "''") & "'"
                    dtDoctos = iConx.LeerSQL(SQL1, Conn)

                    If dtDoctos.Rows.Count > 0 Then
                        ReDim Preserve PromoPrecio(i).Doctos(dtDoctos.Rows.Count)
                    End If

                    For Each row1 In dtDoctos.Rows

                        k = k + 1
                        PromoPrecio(i).Doctos(k) = row1("CLAVE_DOCTO")

                    Next

                Next

            End If

            ' Third pass, for DESCUENTO offers. PORC_DESCTO is read into PDescto, and the same
            ' join, ordering and unfiltered loading are used.
            SQL = "SELECT " & _
                    "    dbo.POLITICAS.CLAVE, " & _
                    "dbo.POLITICAS.DESCRIPCION, " & _
                    "dbo.POLITICAS.VIGENCIA, " & _
                    "dbo.POLITICAS.FECHAI, " & _
                    "dbo.POLITICAS.FECHAF, " & _
                    "  dbo.POLITICAS.CANTIDAD, " & _
                    "dbo.POLITICAS.PORC_DESCTO " & _
                    " FROM " & _
                    "        dbo.POLITICAS " & _
                    "INNER JOIN  (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL" &
                    " WHERE " & _
                    "dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' " & _
                    "AND dbo.POLITICAS.TIPOOFERTA = 'DESCUENTO' " & _
                    "AND dbo.POLITICAS.STATUS = 'A' ORDER BY dbo.POLITICAS.CANTIDAD DESC"

            dt = iConx.LeerSQL(SQL, Conn)

            i = 0

            ReDim PromoDescto(0)

            If dt.Rows.Count > 0 Then
                For Each row In dt.Rows

                    i = i + 1
                    ReDim Preserve PromoDescto(i)

                    PromoDescto(i).Clave = row("CLAVE")
                    PromoDescto(i).Vigencia = row("VIGENCIA")
                    PromoDescto(i).FechaI = row("FECHAI")
                    PromoDescto(i).FechaF = row("FECHAF")
                    PromoDescto(i).Cantidad = row("CANTIDAD")
                    PromoDescto(i).PDescto = row("PORC_DESCTO")

                    Dim dtCodigos As DataTable
                    Dim j As Integer = 0

                    SQL1 = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(row("CLAVE").ToString(), "'", "''") & "'"
                    dtCodigos = iConx.LeerSQL(SQL1, Conn)

                    If dtCodigos.Rows.Count > 0 Then
                        ReDim Preserve PromoDescto(i).Codigos(dtCodigos.Rows.Count)
                    End If

                    For Each row1 In dtCodigos.Rows

                        j = j + 1
                        PromoDescto(i).Codigos(j) = row1("CODIGO")

                    Next

                    Dim dtDoctos As DataTable
                    Dim k As Integer = 0

                    SQL1 = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(row("CLAVE").ToString(), "'", "''") & "'"
                    dtDoctos = iConx.LeerSQL(SQL1, Conn)

                    If dtDoctos.Rows.Count > 0 Then
                        ReDim Preserve PromoDescto(i).Doctos(dtDoctos.Rows.Count)
                    End If

                    For Each row1 In dtDoctos.Rows

                        k = k + 1
                        PromoDescto(i).Doctos(k) = row1("CLAVE_DOCTO")

                    Next

                Next

            End If
            Finally
            ' Closes the one connection shared by all three passes. If a query throws, the arrays
            ' already rebuilt keep their new entries, the array being filled is left partial, and
            ' the arrays not yet reached keep their earlier contents.
            conn.Close()
            End Try

        End If

    End Sub


End Class
