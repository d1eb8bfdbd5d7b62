' Reads one row of the form's Grid into a RenglonLLeno, filling empty cells as it goes, and loads
' the promotion policies from the POLITICAS, POL_DOCTOS and POL_INVENTARIO tables. The two loaders
' run only when the PROMOCIONESFACT entry of Conf.ini is true. When they run, they rebuild the
' shared arrays PromoCabeza, PromoPart, PromoPrecio and PromoDescto from scratch. Slot 0 of each
' array, and of every nested Codigos or Doctos array, is left empty, so real entries start at
' index 1. Date-limited policies are checked against DameFechaPOS, which takes the working date
' from Conf.ini when that entry is set. Each loader reads the policies, then runs one query per
' policy for its document keys and, for line policies, its item codes, and closes the connection
' in a Finally block.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsCrearTablas.clsCrearTablas
Imports clsClientes.clsClientes
Imports clsFiltroVistas.clsFiltroVistas
Imports clsCFDI.clsCFDI
Imports clsProcedures.clsProcedures
Imports clsAccesos.clsAccesos
Imports clsCalculos.clsCalculos
Imports clsInventario.clsInventario
Imports clsDocto.clsDocto
imports clsMinv.clsMovInv
imports clsFormasPago.clsFormasPago
imports clsCxC.clsCxC
Imports clsFacturas.modFacturas


Partial Public Class frmRemisiones
    Inherits System.Windows.Forms.Form

#Region "DECLARACION DE VARIABLES GLOBALES"


#End Region

#Region "DECLARACION DE FUNCIONES Y SUBRUTINAS"


    ''' <summary>
    ''' Returns the seven values of grid row Renglon as a RenglonLLeno. Reading a row also changes
    ''' it: any cell that is Nothing or DBNull is overwritten in the grid with 0, or with "" for the
    ''' text columns. Callers therefore always see a filled row afterwards. A missing column name
    ''' makes Grid.Columns(...) return Nothing and the call throw.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno

        Dim cant As Double
        Dim cod As String
        Dim desc As String
        Dim pDescto As Double
        Dim pIEPS As Double
        Dim pIVA As Double
        Dim precio As Double

        ' Nothing and DBNull are tested separately because an unbound new row gives Nothing while
        ' a bound row gives DBNull. Both end as 0 in the grid and in cant.
        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            cant = 0.0
        Else
            If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
                cant = 0.0
            Else
                ' Val reads the leading number of the cell text and stops at the first character
                ' it cannot parse. It uses "." as the decimal mark, so "12.5" gives 12.5, "3 pzas"
                ' gives 3, "1,5" gives 1 and "abc" gives 0.
                cant = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
            End If
        End If

        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            precio = 0.0
        Else
            If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
                precio = 0.0
            Else
                precio = Val(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)
            End If
        End If

        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            pDescto = 0.0
        Else
            If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
                pDescto = 0.0
            Else
                pDescto = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
            End If
        End If


        ' CODIGO and DESCRIPCION are taken as text without Val, so a numeric cell value is
        ' converted to its string form by the implicit cast.
        If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            cod = ""
        Else
            If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
                cod = ""
            Else
                cod = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
            End If
        End If

        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            desc = ""
        Else
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
                desc = ""
            Else
                desc = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
            End If
        End If


        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            pIVA = 0.0
        Else
            If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
                pIVA = 0.0
            Else
                pIVA = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
            End If
        End If


        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            pIEPS = 0.0
        Else
            If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
                pIEPS = 0.0
            Else
                pIEPS = Val(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
            End If
        End If

        ' The fields are assigned through the function name, which acts as the return variable; no
        ' explicit Return is needed.
        Variables.Cantidad = cant
        Variables.Codigo = cod
        Variables.PDescto = pDescto
        Variables.Precio = precio
        Variables.PIEPS = pIEPS
        Variables.PIVA = pIVA
        Variables.Descripcion = desc

    End Function

    ''' <summary>
    ''' Builds the point-of-sale date as dd/MM/yy text. The returned Date is built from the same
    ''' day, month and year and has no time of day.
    ''' </summary>
    Public Function DameFechaPOS() As Date

        Dim Dia As String
        Dim Mes As String
        Dim Anio As String
        Dim FechaIni As Date

        ' Without a FECHA entry, the default Date.Now is used, so the result is today; a
        ' configured FECHA lets the point of sale work with a fixed date.
        FechaIni = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FECHA", Date.Now)

        Dia = FechaIni.Day.ToString
        Mes = FechaIni.Month.ToString
        Anio = FechaIni.Year.ToString
        Anio = Anio.Substring(2, 2)

        If Dia.Length = 1 Then
            Dia = "0" & Dia
        End If

        If Mes.Length = 1 Then
            Mes = "0" & Mes
        End If

        ' Rebuilding from year, month and day drops the time, so a FECHA holding 14:30 becomes
        ' midnight of that day. This keeps the FECHAI/FECHAF range checks in the loaders from
        ' depending on the time of day.
        DameFechaPOS = New Date(FechaIni.Year, FechaIni.Month, FechaIni.Day)

    End Function

    ''' <summary>
    ''' Rebuilds PromoCabeza from the active policies of type DOCUMENTO. Each entry holds the
    ''' policy's discount percent, offer price and the document keys linked to it in POL_DOCTOS.
    ''' </summary>
    Private Sub CargaPoliticasCabeza()

        Dim Aplica As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False))
        Dim clsCnx As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim Conexion As SqlConnection = New SqlConnection
        Dim DTPoliticas As DataTable = New DataTable
        Dim DTDoctos As DataTable = New DataTable
        Dim Fila As DataRow
        Dim i As Integer
        Dim i2 As Integer
        Dim Sql As String

        Dim SqlDocto As String
        Dim Fecha As Date
        Dim FechaI As Date
        Dim FechaF As Date

        ' With the flag off, the method returns before the ReDim, so PromoCabeza keeps whatever it
        ' held before this call.
        If Aplica = False Then
            Exit Sub
        End If

        clsCnx.Conexion(Conexion)
        Try

        Sql = "SELECT POLITICAS.CLAVE, POLITICAS.STATUS, POLITICAS.VIGENCIA, POLITICAS.FECHAI, POLITICAS.FECHAF, POLITICAS.SEAPLICA, POLITICAS.CUANTO, POLITICAS.CANTIDAD, " & _
              " POLITICAS.TIPOOFERTA, POLITICAS.PORC_DESCTO, POLITICAS.PRECIO_OFERTA, POLITICAS.PRECIO FROM POLITICAS " & _
              " WHERE POLITICAS.STATUS='A' " & _
              " AND POLITICAS.TIPOPOLITICA='DOCUMENTO'"

        DTPoliticas = clsCnx.LeerSQL(Sql, Conexion)

        i = 0
        ' Resets the array to a single unused slot 0; the counter i is raised before each store,
        ' so the first policy lands in index 1.
        ReDim PromoCabeza(0)
        i = 0

        If DTPoliticas.Rows.Count > 0 Then

            For Each Fila In DTPoliticas.Rows

                ' Only policies with VIGENCIA true are date-limited; a policy with VIGENCIA false
                ' skips this block and is always loaded.
                If Fila("VIGENCIA") = True Then

                    FechaI = Fila("FECHAI")
                    FechaF = Fila("FECHAF")

                    ' DameFechaPOS re-reads Conf.ini on each date-limited row, so a change to
                    ' FECHA during the loop would affect later rows.
                    Fecha = DameFechaPOS()

                    ' The range is inclusive on both ends: with FECHAI and FECHAF both equal to
                    ' the working date, the policy is kept; one day past FECHAF, it is skipped by
                    ' the empty Then branch.
                    If FechaI <= Fecha And FechaF >= Fecha Then

                    Else

                        Continue For

                    End If


                End If

                i += 1

                ReDim Preserve PromoCabeza(i)

                PromoCabeza(i).Descto = Fila("PORC_DESCTO")
                PromoCabeza(i).Precio = Fila("PRECIO_OFERTA")

                i2 = 0

                ' Appending "" turns a DBNull key into an empty string, and Replace doubles each
                ' single quote, so a key O'X is sent as 'O''X' inside the literal.
                SqlDocto = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Fila("CLAVE") & "", "'", "''") & "'"

                DTDoctos = clsCnx.LeerSQL(SqlDocto, Conexion)

                If DTDoctos.Rows.Count > 0 Then
                    ' Doctos is sized to the row count, so with three linked documents it gets
                    ' indexes 0 to 3 and the loop below fills 1 to 3.
                    ReDim Preserve PromoCabeza(i).Doctos(DTDoctos.Rows.Count)
                Else

                    ' The entry was already added above with its discount and price. With no
                    ' linked documents, it stays in PromoCabeza with Doctos left unset.
                    Continue For

                End If


                For Each FilaDocto In DTDoctos.Rows

                    i2 += 1

                    PromoCabeza(i).Doctos(i2) = FilaDocto("CLAVE_DOCTO")

                Next


            Next

        End If


        Finally
            ' Runs whether the reads finish or throw, so the connection opened before the Try is
            ' always closed.
            Conexion.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds three arrays of line-level policies, one per TIPOOFERTA. PRECIOOFERTA goes to
    ''' PromoPart, PRECIO goes to PromoPrecio and DESCUENTO goes to PromoDescto. Each entry carries
    ''' its item codes from POL_INVENTARIO and its document keys from POL_DOCTOS. All three share
    ''' one connection and the same 1-based layout.
    ''' </summary>
    Private Sub CargaPoliticasPartidas()

        Dim Aplica As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False))
        Dim clsCnx As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim Conexion As SqlConnection = New SqlConnection
        Dim DTPoliticas As DataTable = New DataTable
        Dim DTItems As DataTable = New DataTable
        Dim DTDoctos As DataTable = New DataTable
        Dim Fila As DataRow
        Dim Fila2 As DataRow
        Dim Fila3 As DataRow
        Dim i As Integer
        Dim SqlItems As String
        Dim SqlDocto As String
        Dim SqlPoliticas As String
        Dim i2 As Integer
        Dim FechaI As Date
        Dim FechaF As Date
        Dim Fecha As Date

        Dim J As Integer
        Dim J2 As Integer
        Dim J3 As Integer

        If Aplica = False Then
            Exit Sub
        End If

        clsCnx.Conexion(Conexion)
        Try

        DTPoliticas = New DataTable
        i = 0


        ' Because of the inner join, only policies linked to at least one document are returned. A
        ' policy linked to several documents comes back once, so it gets one entry.
        SqlPoliticas = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " & _
          " dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA, dbo.POLITICAS.SEAPLICA " & _
          " FROM         dbo.POLITICAS INNER JOIN " & _
          " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL " & _
          "WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' AND dbo.POLITICAS.TIPOOFERTA = 'PRECIOOFERTA' AND dbo.POLITICAS.STATUS = 'A' ORDER BY dbo.POLITICAS.CANTIDAD DESC"

        ' Rows come sorted by CANTIDAD descending, so index 1 of each array holds the policy with
        ' the largest quantity and a forward scan meets the highest threshold first.
        DTPoliticas = clsCnx.LeerSQL(SqlPoliticas, Conexion)

        i = 0

        ReDim PromoPart(0)

        i = 0


        If DTPoliticas.Rows.Count > 0 Then

            For Each Fila In DTPoliticas.Rows

                ' Of the three arrays, only PromoPart is filtered here by the working date.
                ' PromoPrecio and PromoDescto keep every active policy along with its Vigencia,
                ' FechaI and FechaF for later checks.
                If Fila("VIGENCIA") = True Then

                    FechaI = Fila("FECHAI")
                    FechaF = Fila("FECHAF")

                    Fecha = DameFechaPOS()

                    If FechaI <= Fecha And FechaF >= Fecha Then

                    Else

                        Continue For

                    End If

                End If

                ' i only advances for kept policies, so PromoPart has no gaps for policies skipped
                ' by date.
                i = i + 1

                ReDim Preserve PromoPart(i)

                PromoPart(i).Clave = Fila("CLAVE")
                PromoPart(i).Vigencia = Fila("VIGENCIA")
                PromoPart(i).FechaI = Fila("FECHAI")
                PromoPart(i).FechaF = Fila("FECHAF")
                PromoPart(i).Cantidad = Fila("CANTIDAD")
                PromoPart(i).PrecioOferta = Fila("PRECIO_OFERTA")
                PromoPart(i).SeAplica = Fila("SEAPLICA")

                J = 0

                SqlItems = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(Fila("CLAVE") & "", "'", "''") & "'"

                DTItems = clsCnx.LeerSQL(SqlItems, Conexion)

                ' A policy with no rows in POL_INVENTARIO gets no ReDim, so its Codigos stays
                ' unset rather than an empty array, and the loop below does nothing.
                If DTItems.Rows.Count > 0 Then
                    ReDim Preserve PromoPart(i).Codigos(DTItems.Rows.Count)
                End If


                For Each Fila2 In DTItems.Rows

                    J = J + 1

                    PromoPart(i).Codigos(J) = Fila2("CODIGO")

                Next

                J2 = 0

                SqlDocto = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Fila("CLAVE") & "", "'", "''") & "'"

                DTDoctos = clsCnx.LeerSQL(SqlDocto, Conexion)

                ' Because the policy query joins on POL_DOCTOS, at least one row is expected here
                ' unless links were removed between the two queries.
                If DTDoctos.Rows.Count > 0 Then
                    ReDim Preserve PromoPart(i).Doctos(DTDoctos.Rows.Count)
                End If


                For Each Fila3 In DTDoctos.Rows

                    J2 = J2 + 1

                    PromoPart(i).Doctos(J2) = Fila3("CLAVE_DOCTO")

                Next

            Next

        End If

        ' Second pass, for PRICE-type line policies. The same DTPoliticas table variable is
        ' replaced by the new result, which is safe because the previous rows are no longer read.
        SqlPoliticas = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " & _
          " dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO " & _
          " FROM         dbo.POLITICAS INNER JOIN " & _
          " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL " & _
          "WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' AND dbo.POLITICAS.TIPOOFERTA = 'PRECIO' AND dbo.POLITICAS.STATUS = 'A' ORDER BY dbo.POLITICAS.CANTIDAD DESC"

        DTPoliticas = clsCnx.LeerSQL(SqlPoliticas, Conexion)

        i = 0

        ' Resetting PromoPrecio here means an earlier failure in the PRECIOOFERTA pass leaves this
        ' array untouched, since the exception skips straight to the Finally.
        ReDim PromoPrecio(0)
        i = 0

        If DTPoliticas.Rows.Count > 0 Then

            For Each Fila In DTPoliticas.Rows

                ' Every returned row is stored, with no VIGENCIA test, so the count of entries
                ' equals the row count.
                i = i + 1

                ReDim Preserve PromoPrecio(i)

                PromoPrecio(i).Clave = Fila("CLAVE")
                PromoPrecio(i).Vigencia = Fila("VIGENCIA")
                PromoPrecio(i).FechaI = Fila("FECHAI")
                PromoPrecio(i).FechaF = Fila("FECHAF")
                PromoPrecio(i).Cantidad = Fila("CANTIDAD")
                ' The PRECIO column of the policy is stored as ListaPrecios, not as an amount
                ' field like PRECIO_OFERTA.
                PromoPrecio(i).ListaPrecios = Fila("PRECIO")

                SqlItems = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(Fila("CLAVE") & "", "'", "''") & "'"

                DTItems = clsCnx.LeerSQL(SqlItems, Conexion)

                ' J3 is reset for each policy because it indexes the Codigos array of the current
                ' entry only.
                J3 = 0
                If DTItems.Rows.Count > 0 Then
                    ReDim Preserve PromoPrecio(i).Codigos(DTItems.Rows.Count)
                End If


                For Each Fila2 In DTItems.Rows

                    J3 = J3 + 1
                    PromoPrecio(i).Codigos(J3) = Fila2("CODIGO")

                Next

                i2 = 0

                SqlDocto = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Fila("CLAVE") & "", "'", "''") & "'"

                DTDoctos = clsCnx.LeerSQL(SqlDocto, Conexion)

                If DTDoctos.Rows.Count > 0 Then
                    ReDim Preserve PromoPrecio(i).Doctos(DTDoctos.Rows.Count)
                End If

                For Each Fila3 In DTDoctos.Rows

                    i2 = i2 + 1

                    PromoPrecio(i).Doctos(i2) = Fila3("CLAVE_DOCTO")

                Next

            Next

        End If

        ' Third pass, for DISCOUNT-type line policies, which keep PORC_DESCTO as PDescto instead
        ' of a price.
        SqlPoliticas = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " & _
       " dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PORC_DESCTO " & _
       " FROM         dbo.POLITICAS INNER JOIN " & _
       " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL " & _
       "WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' AND dbo.POLITICAS.TIPOOFERTA = 'DESCUENTO' AND dbo.POLITICAS.STATUS = 'A' ORDER BY dbo.POLITICAS.CANTIDAD DESC"


        DTPoliticas = clsCnx.LeerSQL(SqlPoliticas, Conexion)

        i = 0

        ' Same reset pattern: slot 0 unused, counter raised before each store.
        ReDim PromoDescto(0)
        i = 0

        If DTPoliticas.Rows.Count > 0 Then

            For Each Fila In DTPoliticas.Rows

                i = i + 1

                ReDim Preserve PromoDescto(i)

                PromoDescto(i).Clave = Fila("CLAVE")
                PromoDescto(i).Vigencia = Fila("VIGENCIA")
                PromoDescto(i).FechaI = Fila("FECHAI")
                PromoDescto(i).FechaF = Fila("FECHAF")
                PromoDescto(i).Cantidad = Fila("CANTIDAD")
                PromoDescto(i).PDescto = Fila("PORC_DESCTO")

                SqlItems = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(Fila("CLAVE") & "", "'", "''") & "'"

                DTItems = clsCnx.LeerSQL(SqlItems, Conexion)

                ' J3 is reused from the PRECIO pass, so it must be reset here before filling the
                ' new entry's Codigos.
                J3 = 0
                If DTItems.Rows.Count > 0 Then
                    ReDim Preserve PromoDescto(i).Codigos(DTItems.Rows.Count)
                End If


                For Each Fila2 In DTItems.Rows

                    J3 = J3 + 1
                    PromoDescto(i).Codigos(J3) = Fila2("CODIGO")

                Next

                ' i2 was last left at the document count of the final PRECIO policy, so it is
                ' reset per policy before indexing Doctos.
                i2 = 0

                SqlDocto = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Fila("CLAVE") & "", "'", "''") & "'"

                DTDoctos = clsCnx.LeerSQL(SqlDocto, Conexion)

                If DTDoctos.Rows.Count > 0 Then
                    ReDim Preserve PromoDescto(i).Doctos(DTDoctos.Rows.Count)
                End If

                For Each Fila3 In DTDoctos.Rows

                    i2 = i2 + 1

                    PromoDescto(i).Doctos(i2) = Fila3("CLAVE_DOCTO")

                Next

            Next

        End If

        Finally
            ' Closes the single connection used by all three passes, including when one of the
            ' reads throws partway through.
            Conexion.Close()
        End Try

    End Sub
#End Region
End Class
