' Records inventory movements for a point-of-sale program and applies them to SQL Server.
' AddPartida and its variants build movement rows in memory, in the table that Inicializa or
' InicializaInsumo creates. Depending on flags read from Conf.ini, they can also expand kits,
' consume components, open larger presentations or price exits from PEPS layers. SalidaAtomica,
' EntradaAtomica and SalidaInsumo then turn each pending row into an INSERT into MINV plus updates
' to INVENTARIO, LOTES and DETALLE_CAPAS, all inside the caller's SqlTransaction. Conversiones,
' Conversion, SalidaConversion and EntradaConversion repeat the same exit-then-entry pattern on
' the dtConv scratch table. The Temp fields, Capas and the cost flags are shared between calls, so
' the order of calls on one instance matters.
Imports System.Data.SqlClient

Public Class clsMinv
    ''' <summary>
    ''' Main movement table. It is Nothing until Inicializa runs. AddPartida, AddPartidaPEPS and
    ''' AddPartidaCancelación append rows to it, and ValidaInventarioAtomica, Conversiones,
    ''' SalidaAtomica and EntradaAtomica read every row in it.
    ''' </summary>
    Private dt As DataTable
    ''' <summary>
    ''' Separate movement table for AddPartidaInsumo and SalidaInsumo. It is created only by
    ''' InicializaInsumo, so that call must come first.
    ''' </summary>
    Private dtInsumo As DataTable
    ''' <summary>
    ''' Row under construction. Because it is a shared field, every Add method overwrites it,
    ''' including nested AddPartida calls made while a kit is expanded.
    ''' </summary>
    Private dr As DataRow
    Private vSuma As Boolean
    Private vResta As Boolean
    ''' <summary>
    ''' Set to BodOrigen by every Add method and forced to "MATRIZ" by the conversion and atomic
    ''' exit paths. It always holds the warehouse of the last row touched.
    ''' </summary>
    Private Bodega As String
    ''' <summary>
    ''' When True, EntradaAtomica recomputes COSTO_PROM as a weighted average. It starts False, so
    ''' callers set CostoPromedio before EntradaAtomica. EntradaConversion switches it on and leaves
    ''' it on for this instance.
    ''' </summary>
    Private vCostoPromedio As Boolean
    ''' <summary>
    ''' When True, EntradaAtomica and EntradaConversion write Ult_Costo from the row cost with taxes
    ''' added back. It starts False, like vCostoPromedio.
    ''' </summary>
    Private vUltimoCosto As Boolean
    ''' <summary>
    ''' User, document, folio and date of the latest Add call. They are taken before any
    ''' cancellation prefix is applied. Conversion reuses TempUsuario for its rows and overwrites
    ''' TempFecha and TempFolioDocumento.
    ''' </summary>
    Private TempUsuario As String
    Private TempDocumento As String
    Private TempFolioDocumento As Long
    Private TempFecha As Date
    ''' <summary>
    ''' Scratch table used by Conversion. It holds a single row at a time: first the package exit
    ''' for SalidaConversion, then the component entry for EntradaConversion.
    ''' </summary>
    Private dtConv As New DataTable
    ''' <summary>
    ''' PEPS layers taken by the last CostoCapas or RestaCapas call. Slot 0 is never filled, and
    ''' each call restarts the array with ReDim Capas(0).
    ''' </summary>
    Private Capas() As SCapas
    Property CostoPromedio() As Boolean
        Get
            Return vCostoPromedio
        End Get
        Set(ByVal Value As Boolean)
            vCostoPromedio = Value
        End Set
    End Property
    Property UltimoCosto() As Boolean
        Get
            Return vUltimoCosto
        End Get
        Set(ByVal Value As Boolean)
            vUltimoCosto = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds dt through clsCrearTablas.TablaMINV, which receives Suma. Calling it again replaces
    ''' dt and drops any rows not yet written, so it belongs at the start of each document.
    ''' </summary>
    Public Sub Inicializa(ByVal Suma As Boolean, ByVal Resta As Boolean)

        Dim crea As New clsCrearTablas.clsCrearTablas

        dt = crea.TablaMINV(Suma)
        vSuma = Suma
        vResta = Resta

    End Sub
    ''' <summary>
    ''' Gives dtInsumo a fresh table shaped like the main one built with Suma False. Pending insumo
    ''' rows are discarded.
    ''' </summary>
    Public Sub InicializaInsumo()

        Dim crea As New clsCrearTablas.clsCrearTablas

        dtInsumo = crea.TablaMINV(False)

    End Sub
    ''' <summary>
    ''' Turns Nothing or DBNull into an empty string and anything else into CStr text. A missing
    ''' code is therefore sent as '' and simply matches no rows.
    ''' </summary>
    Private Function TextoSQL(ByVal Valor As Object) As String
        If Valor Is Nothing OrElse IsDBNull(Valor) Then
            Return ""
        End If
        Return CStr(Valor)
    End Function
    Private Function LeerPorCodigo(ByVal Query As String, ByVal Codigo As String, ByVal cnl As SqlConnection) As DataTable
        Dim dtRes As New DataTable
        Dim cmdRes As New SqlCommand(Query, cnl)
        cmdRes.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        Dim daRes As New SqlDataAdapter(cmdRes)
        daRes.Fill(dtRes)
        Return dtRes
    End Function
    ''' <summary>
    ''' Variant of AddPartida whose cost always comes from the PEPS layers, whatever Costo is
    ''' passed, and which returns that cost to the caller. It has no kit or component expansion. It
    ''' marks every entry as a new layer, with no PEPS flag check.
    ''' </summary>
    Public Function AddPartidaPEPS(ByVal TD As String, ByVal Codigo As String, ByVal Cantidad As Double, _
                             ByVal Costo As Double, ByVal Precio As Double, ByVal Fecha As Date, ByVal Cliente As String, _
                             ByVal Proveedor As String, ByVal Usuario As String, ByVal Vendedor As String, _
                             ByVal Documento As String, ByVal Folio As Long, ByVal Suma As Boolean, ByVal Resta As Boolean, _
                             ByVal BodOrigen As String, Optional ByVal BodDestino As String = "", Optional ByVal CANCELACION As Boolean = False, _
                             Optional ByVal Tipo As String = "", Optional ByVal Existencia As Double = 0) As Double

        ' The Temp fields are captured before the cancellation step, so TempDocumento keeps the
        ' document name without the "C_" prefix.
        TempUsuario = Usuario
        TempDocumento = Documento
        TempFolioDocumento = Folio
        TempFecha = Fecha

        Dim varKITTS As Boolean

        ' A cancellation inverts the movement. An entry with Suma True and Resta False for
        ' document "VTA" becomes an exit of "C_VTA", so the row later gets a negative CANTIDAD.
        If CANCELACION = True Then
            Documento = "C_" & Documento
            Suma = Not (Suma)
            Resta = Not (Resta)
        End If

        varKITTS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "KITTS", False)

        Dim varContenidoGrabado As Double = 0
        Dim varContenido As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONTENIDO", False)

        ' With CONTENIDO on, a sale (TD "V") that takes at least the stock passed in Existencia
        ' triggers an automatic opening of packages. PRESENTACIONES rows whose CODIGOCOMP is this
        ' code name a package code in CODIGO that holds CONTENIDO units. Only the first match is
        ' used.
        If varContenido = True And Resta = True And Existencia <= Cantidad And TD = "V" Then

            'GRABA DOCUMENTO CONTENIDO
            Dim vario As New clsConexiones.clsConexiones
            Dim cnl As New SqlConnection
            vario.Conexion(cnl)


            Dim q As String = "SELECT        dbo.PRESENTACIONES.CODIGO, dbo.PRESENTACIONES.UMEDIDA, dbo.PRESENTACIONES.CODIGOCOMP, dbo.PRESENTACIONES.CONTENIDO, dbo.INVENTARIO.COSTO_PROM, dbo.INVENTARIO.P_IVA, " & _
                                " dbo.INVENTARIO.P_IEPS, dbo.INVENTARIO.DESCRIPCION " & _
                                " FROM dbo.PRESENTACIONES INNER JOIN " & _
                                " dbo.INVENTARIO ON dbo.PRESENTACIONES.CODIGO = dbo.INVENTARIO.CODIGO " & _
                                " WHERE PRESENTACIONES.CODIGOCOMP=@Codigo"


            ' This local dt hides the class field dt until End If. The row added after this block
            ' goes to the field, not to this query result.
            Dim dt As DataTable = LeerPorCodigo(q, Codigo, cnl)
            Dim Contendio As Long
            Dim dtResp As DataTable
            Dim CostoConv As Double
            Dim Cantidad2 As Long = 0
            Dim Existencia2 As Double
            Dim ContBox As Long


            If dt.Rows.Count > 0 Then

                Contendio = dt(0).Item("CONTENIDO")

                '---DIVIDE
                Cantidad2 = 0
                Existencia2 = 0

                ' Unit cost of the component is the package average cost split by its content, so
                ' 90 / 6 = 15. A package cost of zero or less gives 0.
                If dt(0).Item("COSTO_PROM") > 0 Then
                    CostoConv = dt(0).Item("COSTO_PROM") / Contendio
                Else
                    CostoConv = 0
                End If


                ' Works out how many packages to open. With content 12 and a sale of 5, one
                ' package is opened and gives 12 units. With a sale of 30 and stock 4, DivRem(26,
                ' 12) = 2 with remainder 2, plus 1 gives 3 packages and 36 units. The +1 is added
                ' whatever the remainder, so a shortage of 24 also gives 3.
                If Contendio > Cantidad Then
                    Cantidad2 = 1
                    Existencia2 = Contendio
                Else

                    Cantidad2 = Math.DivRem(CInt(Cantidad) - CInt(Existencia), Contendio, ContBox) + 1
                    Existencia2 = Cantidad2 * Contendio

                End If


                'GRABA SALIDA
                dtResp = vario.LeerSQL("SELECT FOLIO FROM DEF_DOCTOS WHERE CLAVE='SALCONV'", cnl)
                ' Takes the package code out of stock, Cantidad2 units at the package COSTO_PROM.
                GrabaSalida(dtResp(0).Item(0), Usuario, dt(0).Item("CODIGO"), Cantidad2, dt(0).Item("COSTO_PROM"))

                '---GRABA ENTRADA
                dtResp = vario.LeerSQL("SELECT FOLIO FROM DEF_DOCTOS WHERE CLAVE='ENTCONV'", cnl)

                ' Puts Existencia2 units of the component code into stock at CostoConv. This is a
                ' separate committed transaction from the exit above.
                GrabaEntrada(dtResp(0).Item(0), Usuario, dt(0).Item("CODIGOCOMP"), Existencia2, CostoConv)

            Else

            End If

            cnl.Close()

        End If

        ' The caller's Costo is replaced by the weighted PEPS cost of the oldest open layers.
        ' CostoCapas reads MINV on its own connection and changes nothing.
        Costo = CostoCapas(Codigo, Cantidad)
        dr = dt.NewRow()

        dr("TD") = TD

        dr("TIPO_DOCTO") = Documento
        dr("FOLIO_DOCTO") = Folio
        dr("DOCUMENTO") = Documento & "-" & Folio.ToString
        dr("FECHA") = Fecha
        dr("CODIGO") = Codigo
        ' Entries are stored positive and exits negative. If both flags are True, the entry wins.
        ' If neither is set, CANTIDAD and PENDXCOSTEAR keep the column defaults from TablaMINV.
        If Suma = True Then
            dr("CANTIDAD") = Cantidad
            dr("PENDXCOSTEAR") = 0
        ElseIf Resta = True Then

            dr("CANTIDAD") = -Cantidad
            dr("PENDXCOSTEAR") = 0

        End If
        dr("COSTO") = Costo
        dr("PRECIO") = Precio
        dr("USUARIO") = Usuario
        dr("VENDEDOR") = Vendedor
        dr("AFECTA_INV") = True
        dr("BOD_ORIGEN") = BodOrigen
        dr("BOD_DESTINO") = BodDestino
        dr("CLIENTE") = Cliente
        dr("PROVEEDOR") = Proveedor
        dr("TIPO") = Tipo

        If Resta = True Then
        End If

        ' An entry's full quantity becomes a new open PEPS layer. Later exits consume it through
        ' CostoCapas and RestaCapas, oldest MINV ID first.
        If Suma Then
            dr("PENDXCOSTEAR") = Cantidad
        End If

        dt.Rows.Add(dr)
        Bodega = BodOrigen

        Return Costo

    End Function
    ''' <summary>
    ''' Main way to add a movement. In order, it can redirect the code (CARNES), add kit component
    ''' exits (KITTS), add component consumption on entries (INSUMO) and open packages (CONTENIDO).
    ''' It then prices exits from PEPS layers (PEPS) and finally appends the row to dt. Component
    ''' rows are added through recursive calls to this same method.
    ''' </summary>
    Public Sub AddPartida(ByVal TD As String, ByVal Codigo As String, ByVal Cantidad As Double, _
                             ByVal Costo As Double, ByVal Precio As Double, ByVal Fecha As Date, ByVal Cliente As String, _
                             ByVal Proveedor As String, ByVal Usuario As String, ByVal Vendedor As String, _
                             ByVal Documento As String, ByVal Folio As Long, ByVal Suma As Boolean, ByVal Resta As Boolean, _
                             ByVal BodOrigen As String, Optional ByVal BodDestino As String = "", Optional ByVal CANCELACION As Boolean = False, _
                             Optional ByVal Tipo As String = "", Optional ByVal Existencia As Double = 0)

        ' With CARNES on, a non-empty INVENTARIO.TXTLIBRE2 replaces the code, and every later step
        ' uses the replacement. The lookup reads dtl(0), so the code must exist in INVENTARIO.
        Dim varCarnes As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARNES", False)

        If varCarnes = True Then
            Dim cnll As New clsConexiones.clsConexiones
            Dim cnln As New SqlConnection
            cnll.Conexion(cnln)
            Dim dtl As DataTable = LeerPorCodigo("SELECT TXTLIBRE2 FROM INVENTARIO " & _
                                                " WHERE  CODIGO = @Codigo", Codigo, cnln)

            If dtl(0).Item("TXTLIBRE2") Is DBNull.Value = False Then
                If dtl(0).Item("TXTLIBRE2") <> "" Then
                    Codigo = dtl(0).Item("TXTLIBRE2")
                End If
            End If
            cnln.Close()

        End If

        ' The Temp fields take the redirected code's call data but not the cancellation prefix
        ' added just below.
        TempUsuario = Usuario
        TempDocumento = Documento
        TempFolioDocumento = Folio
        TempFecha = Fecha

        Dim varPEPS As Boolean
        Dim varKITTS As Boolean

        If CANCELACION = True Then
            Documento = "C_" & Documento
            Suma = Not (Suma)
            Resta = Not (Resta)
        End If

        varKITTS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "KITTS", False)

        Dim kittCostfinal As Double = 0.0
        ' With KITTS on, an exit of a kit first adds an exit row for each component listed in
        ' KITTS under CODIGOPADRE. Each component row has quantity component CANTIDAD times kit
        ' Cantidad, cost 0 and Tipo "E". CANCELACION is passed False because Suma and Resta have
        ' already been flipped here.
        If varKITTS = True And Resta = True Then
            Dim cnl As New clsConexiones.clsConexiones
            Dim cn As New SqlConnection
            cnl.Conexion(cn)
            Dim dtl As DataTable = LeerPorCodigo("SELECT        dbo.KITTS.CANTIDAD, dbo.KITTS.CODIGO, dbo.INVENTARIO.COSTO_PROM, dbo.INVENTARIO.P_IVA AS IVA, dbo.INVENTARIO.P_IEPS AS IEPS" & _
                " FROM dbo.INVENTARIO INNER JOIN" & _
                         " dbo.KITTS ON dbo.INVENTARIO.CODIGO = dbo.KITTS.CODIGO " & _
                " WHERE  dbo.KITTS.CODIGOPADRE = @Codigo", Codigo, cn)

            For Each dre As DataRow In dtl.Rows
                ' The recursive call runs every flag check again for the component, so a component
                ' that is itself a kit expands one level deeper. Its rows are added to dt before
                ' the parent row.
                Call AddPartida(TD, dre.Item("CODIGO"), dre.Item("CANTIDAD") * Cantidad, 0, 0, Fecha, Cliente, _
                         Proveedor, Usuario, Vendedor, Documento, Folio, Suma, Resta, BodOrigen, BodDestino, False, "E", 0)
                Dim CostoSin As Double
                CostoSin = CostoSinImpuestos(dre.Item("COSTO_PROM"), dre.Item("IEPS"), dre.Item("IVA"))

                ' Kit cost is the sum of each component's quantity times its COSTO_PROM less IVA.
                ' Components of 2 at 116 and 1 at 58, both with 16 IVA, give 2 * 100 + 50 = 250.
                ' That is the cost of one kit, not multiplied by Cantidad.
                kittCostfinal += dre.Item("CANTIDAD") * CostoSin
            Next

            cn.Close()

            ' Only a positive total replaces the cost and marks the parent as Tipo "E". With no
            ' components, or with all costs at zero, the caller's Costo and Tipo stand.
            If kittCostfinal > 0 Then
                Costo = kittCostfinal
                Tipo = "E"
            End If
        End If


        Dim varInsumo As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "INSUMO", False)


        ' With INSUMO on, an entry consumes its KITTS components: each is added as an exit at its
        ' own COSTO_PROM. An entry of 10 of a product listing 0.5 of a component adds an exit of 5
        ' of that component. The accumulated total is not assigned to Costo in this branch.
        If varInsumo = True And Suma = True Then
            Dim ckntl As New clsConexiones.clsConexiones
            Dim cntn As New SqlConnection
            ckntl.Conexion(cntn)
            Dim dtli As DataTable = LeerPorCodigo("SELECT        dbo.KITTS.CANTIDAD, dbo.KITTS.CODIGO, dbo.INVENTARIO.COSTO_PROM, dbo.INVENTARIO.P_IVA AS IVA, dbo.INVENTARIO.P_IEPS AS IEPS" & _
                " FROM dbo.INVENTARIO INNER JOIN" & _
                         " dbo.KITTS ON dbo.INVENTARIO.CODIGO = dbo.KITTS.CODIGO " & _
                " WHERE  dbo.KITTS.CODIGOPADRE = @Codigo", Codigo, cntn)

            For Each dr2 As DataRow In dtli.Rows
                ' Suma False and Resta True are passed explicitly, so each component row is an
                ' exit whatever kind the parent was. With KITTS also on, the component can expand
                ' further.
                Call AddPartida(TD, dr2.Item("CODIGO"), dr2.Item("CANTIDAD") * Cantidad, dr2.Item("COSTO_PROM"), 0, Fecha, Cliente, _
                         Proveedor, Usuario, Vendedor, Documento, Folio, False, True, BodOrigen, BodDestino, False, "E", 0)

                Dim CostoSin As Double
                CostoSin = CostoSinImpuestos(dr2.Item("COSTO_PROM"), dr2.Item("IEPS"), dr2.Item("IVA"))

                kittCostfinal += dr2.Item("CANTIDAD") * CostoSin
            Next
            cntn.Close()
        End If

        varCarnes = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONTENIDO", False)
        ' Same package-opening step as in AddPartidaPEPS, using varCarnes as the CONTENIDO flag.
        ' Inside this block, dt is again a local that hides the field.
        If varCarnes = True And Resta = True And Existencia <= Cantidad And TD = "V" Then
            Dim vario As New clsConexiones.clsConexiones
            Dim cnl As New SqlConnection
            vario.Conexion(cnl)


            Dim q As String = "SELECT        dbo.PRESENTACIONES.CODIGO, dbo.PRESENTACIONES.UMEDIDA, dbo.PRESENTACIONES.CODIGOCOMP, dbo.PRESENTACIONES.CONTENIDO, dbo.INVENTARIO.COSTO_PROM, dbo.INVENTARIO.P_IVA, " & _
                                " dbo.INVENTARIO.P_IEPS, dbo.INVENTARIO.DESCRIPCION " & _
                                " FROM dbo.PRESENTACIONES INNER JOIN " & _
                                " dbo.INVENTARIO ON dbo.PRESENTACIONES.CODIGO = dbo.INVENTARIO.CODIGO " & _
                                " WHERE PRESENTACIONES.CODIGOCOMP=@Codigo"


            Dim dt As DataTable = LeerPorCodigo(q, Codigo, cnl)
            Dim Contendio As Long
            Dim dtResp As DataTable
            Dim CostoConv As Double
            Dim Cantidad2 As Long = 0
            Dim Existencia2 As Double
            Dim ContBox As Long


            If dt.Rows.Count > 0 Then

                Contendio = dt(0).Item("CONTENIDO")

                '---DIVIDE
                Cantidad2 = 0
                Existencia2 = 0

                If dt(0).Item("COSTO_PROM") > 0 Then
                    CostoConv = dt(0).Item("COSTO_PROM") / Contendio
                Else
                    CostoConv = 0
                End If


                ' Package count example: content 12, sale 30, stock 4 gives DivRem(26, 12) = 2,
                ' plus 1 gives 3 packages and 36 component units. A sale below the content opens
                ' exactly one package.
                If Contendio > Cantidad Then
                    Cantidad2 = 1
                    Existencia2 = Contendio
                Else

                    Cantidad2 = Math.DivRem(CInt(Cantidad) - CInt(Existencia), Contendio, ContBox) + 1
                    Existencia2 = Cantidad2 * Contendio

                End If


                'GRABA SALIDA
                dtResp = vario.LeerSQL("SELECT FOLIO FROM DEF_DOCTOS WHERE CLAVE='SALCONV'", cnl)
                ' GrabaSalida and GrabaEntrada each commit their own transaction straight away, so
                ' the opened packages are recorded even if the caller's document is later rolled
                ' back.
                GrabaSalida(dtResp(0).Item(0), Usuario, dt(0).Item("CODIGO"), Cantidad2, dt(0).Item("COSTO_PROM"))

                '---GRABA ENTRADA
                dtResp = vario.LeerSQL("SELECT FOLIO FROM DEF_DOCTOS WHERE CLAVE='ENTCONV'", cnl)

                GrabaEntrada(dtResp(0).Item(0), Usuario, dt(0).Item("CODIGOCOMP"), Existencia2, CostoConv)

            Else

            End If

            cnl.Close()

        End If

        varPEPS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PEPS", False)
        ' With PEPS on, an exit's cost becomes the weighted average of the oldest open layers,
        ' rounded to two decimals. Entries keep the cost passed in.
        If varPEPS = True And Resta = True Then
            Costo = CostoCapas(Codigo, Cantidad)
        End If

        dr = dt.NewRow()

        dr("TD") = TD

        dr("TIPO_DOCTO") = Documento
        dr("FOLIO_DOCTO") = Folio
        dr("DOCUMENTO") = Documento & "-" & Folio.ToString
        dr("FECHA") = Fecha
        dr("CODIGO") = Codigo
        ' Entries are stored positive and exits negative. When both flags are True, Suma takes
        ' precedence.
        If Suma = True Then
            dr("CANTIDAD") = Cantidad
            dr("PENDXCOSTEAR") = 0
        ElseIf Resta = True Then

            dr("CANTIDAD") = -Cantidad
            dr("PENDXCOSTEAR") = 0

        End If
        dr("COSTO") = Costo
        dr("PRECIO") = Precio
        dr("USUARIO") = Usuario
        dr("VENDEDOR") = Vendedor
        dr("AFECTA_INV") = True
        dr("BOD_ORIGEN") = BodOrigen
        dr("BOD_DESTINO") = BodDestino
        dr("CLIENTE") = Cliente
        dr("PROVEEDOR") = Proveedor
        dr("TIPO") = Tipo

        If Resta = True Then
        End If

        ' Only with PEPS on does an entry open a layer. Otherwise PENDXCOSTEAR stays 0, and
        ' CostoCapas and RestaCapas never see the row.
        If varPEPS = True And Suma Then
            dr("PENDXCOSTEAR") = Cantidad
        End If

        dt.Rows.Add(dr)
        Bodega = BodOrigen

    End Sub
    ''' <summary>
    ''' Adds a row to dtInsumo with no code redirection, kit or PEPS handling. The row keeps the
    ''' Costo given, and SalidaInsumo later replaces it with the current cost unless the row is Tipo
    ''' "E".
    ''' </summary>
    Public Sub AddPartidaInsumo(ByVal TD As String, ByVal Codigo As String, ByVal Cantidad As Double, _
                         ByVal Costo As Double, ByVal Precio As Double, ByVal Fecha As Date, ByVal Cliente As String, _
                         ByVal Proveedor As String, ByVal Usuario As String, ByVal Vendedor As String, _
                         ByVal Documento As String, ByVal Folio As Long, ByVal Suma As Boolean, ByVal Resta As Boolean, _
                         ByVal BodOrigen As String, Optional ByVal BodDestino As String = "", Optional ByVal CANCELACION As Boolean = False, _
                         Optional ByVal Tipo As String = "", Optional ByVal Existencia As Double = 0)

        TempUsuario = Usuario
        TempDocumento = Documento
        TempFolioDocumento = Folio
        TempFecha = Fecha


        ' A cancellation adds "C_" to the document and swaps entry and exit, as in the other Add
        ' methods.
        If CANCELACION = True Then
            Documento = "C_" & Documento
            Suma = Not (Suma)
            Resta = Not (Resta)
        End If

        Dim varContenido As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONTENIDO", False)

        dr = dtInsumo.NewRow()

        dr("TD") = TD

        dr("TIPO_DOCTO") = Documento
        dr("FOLIO_DOCTO") = Folio
        dr("DOCUMENTO") = Documento & "-" & Folio.ToString
        dr("FECHA") = Fecha
        dr("CODIGO") = Codigo
        ' Entries are positive and exits negative. When both flags are True, the entry wins.
        If Suma = True Then
            dr("CANTIDAD") = Cantidad
            dr("PENDXCOSTEAR") = 0
        ElseIf Resta = True Then

            dr("CANTIDAD") = -Cantidad
            dr("PENDXCOSTEAR") = 0

        End If
        dr("COSTO") = Costo
        dr("PRECIO") = Precio
        dr("USUARIO") = Usuario
        dr("VENDEDOR") = Vendedor
        dr("AFECTA_INV") = True
        dr("BOD_ORIGEN") = BodOrigen
        dr("BOD_DESTINO") = BodDestino
        dr("CLIENTE") = Cliente
        dr("PROVEEDOR") = Proveedor
        dr("TIPO") = Tipo

        If Resta = True Then
        End If


        dtInsumo.Rows.Add(dr)
        Bodega = BodOrigen

    End Sub
    ''' <summary>
    ''' Adds a cancellation row to dt. When the flipped movement is an entry, for example the
    ''' reversal of a sale, kit components are re-entered through AddPartida. There is no package
    ''' opening or PEPS pricing, and PENDXCOSTEAR stays 0.
    ''' </summary>
    Public Sub AddPartidaCancelación(ByVal TD As String, ByVal Codigo As String, ByVal Cantidad As Double, _
                             ByVal Costo As Double, ByVal Precio As Double, ByVal Fecha As Date, ByVal Cliente As String, _
                             ByVal Proveedor As String, ByVal Usuario As String, ByVal Vendedor As String, _
                             ByVal Documento As String, ByVal Folio As Long, ByVal Suma As Boolean, ByVal Resta As Boolean, _
                             ByVal BodOrigen As String, Optional ByVal BodDestino As String = "", Optional ByVal CANCELACION As Boolean = False, _
                             Optional ByVal Tipo As String = "")

        '--CANCELACIONES---
        Dim varCarnes As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARNES", False)

        ' CARNES redirection, as in AddPartida. A non-empty TXTLIBRE2 on the existing INVENTARIO
        ' row replaces the code.
        If varCarnes = True Then
            Dim cnll As New clsConexiones.clsConexiones
            Dim cnla As New SqlConnection
            cnll.Conexion(cnla)
            Dim dtl As DataTable = LeerPorCodigo("SELECT TXTLIBRE2 FROM INVENTARIO " & _
                                                " WHERE  CODIGO = @Codigo", Codigo, cnla)

            If dtl(0).Item("TXTLIBRE2") Is DBNull.Value = False Then
                If dtl(0).Item("TXTLIBRE2") <> "" Then
                    Codigo = dtl(0).Item("TXTLIBRE2")
                End If
            End If
            cnla.Close()

        End If

        TempUsuario = Usuario
        TempDocumento = Documento
        TempFolioDocumento = Folio
        TempFecha = Fecha


        ' The flip happens before the kit check, so the KITTS condition below tests the movement
        ' after reversal.
        If CANCELACION = True Then
            Documento = "C_" & Documento
            Suma = Not (Suma)
            Resta = Not (Resta)
        End If



        Dim varKITTS As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "KITTS", False)

        Dim kittCostfinal2 As Double = 0.0
        ' The component rows go through AddPartida with the flipped flags and CANCELACION False.
        ' On an entry, AddPartida's INSUMO branch can therefore also fire for each component when
        ' that flag is on.
        If varKITTS = True And Suma = True Then
            Dim cnl As New clsConexiones.clsConexiones
            Dim cn As New SqlConnection
            cnl.Conexion(cn)
            Dim dtl As DataTable = LeerPorCodigo("SELECT        dbo.KITTS.CANTIDAD, dbo.KITTS.CODIGO, dbo.INVENTARIO.COSTO_PROM, dbo.INVENTARIO.P_IVA AS IVA, dbo.INVENTARIO.P_IEPS AS IEPS" & _
                                        " FROM dbo.INVENTARIO INNER JOIN" & _
                                                 " dbo.KITTS ON dbo.INVENTARIO.CODIGO = dbo.KITTS.CODIGO " & _
                                        " WHERE  dbo.KITTS.CODIGOPADRE = @Codigo", Codigo, cn)

            For Each dre As DataRow In dtl.Rows
                Call AddPartida(TD, dre.Item("CODIGO"), dre.Item("CANTIDAD") * Cantidad, 0, 0, Fecha, Cliente, _
                                 Proveedor, Usuario, Vendedor, Documento, Folio, Suma, Resta, BodOrigen, BodDestino, False, "E", 0)

                Dim CostoSin As Double
                CostoSin = CostoSinImpuestos(dre.Item("COSTO_PROM"), dre.Item("IEPS"), dre.Item("IVA"))

                ' Kit cost is the sum of component quantity times COSTO_PROM less IVA, for one
                ' kit. A positive total replaces Costo and sets Tipo "E".
                kittCostfinal2 += dre.Item("CANTIDAD") * CostoSin

            Next

            cn.Close()

            If kittCostfinal2 > 0 Then
                Costo = kittCostfinal2
                Tipo = "E"
            End If
        End If

        dr = dt.NewRow()

        dr("TD") = TD

        dr("TIPO_DOCTO") = Documento
        dr("FOLIO_DOCTO") = Folio
        dr("DOCUMENTO") = Documento & "-" & Folio.ToString
        dr("FECHA") = Fecha
        dr("CODIGO") = Codigo
        ' Entries positive, exits negative. The cancellation row never opens a PEPS layer because
        ' PENDXCOSTEAR is always 0.
        If Suma = True Then
            dr("CANTIDAD") = Cantidad
            dr("PENDXCOSTEAR") = 0
        ElseIf Resta = True Then

            dr("CANTIDAD") = -Cantidad
            dr("PENDXCOSTEAR") = 0

        End If
        dr("COSTO") = Costo
        dr("PRECIO") = Precio
        dr("USUARIO") = Usuario
        dr("VENDEDOR") = Vendedor
        dr("AFECTA_INV") = True
        dr("BOD_ORIGEN") = BodOrigen
        dr("BOD_DESTINO") = BodDestino
        dr("CLIENTE") = Cliente
        dr("PROVEEDOR") = Proveedor
        dr("TIPO") = Tipo

        If Resta = True Then
        End If


        dt.Rows.Add(dr)
        Bodega = BodOrigen

    End Sub
    ''' <summary>
    ''' Current cost of a code outside any transaction: COSTO_PROM when the global gloPromedio is
    ''' set, otherwise CTO_PIVOTE, and 0 when the code has no INVENTARIO row. The command carries no
    ''' transaction, so the connection must not have one pending.
    ''' </summary>
    Public Function SoloDameCosto(ByVal Codigo As String, ByVal cnl As SqlConnection) As Double


        Dim Costo As Double = 0
        Dim dtCosto As New DataTable
        Dim cmdCosto As SqlCommand
        Dim daCosto As SqlDataAdapter
        Dim qryCosto As String

        If gloPromedio Then
            qryCosto = "Select COSTO_PROM from Inventario where Codigo=@Codigo"
        Else
            qryCosto = "Select CTO_PIVOTE from Inventario where Codigo=@Codigo"

        End If

        cmdCosto = New SqlCommand(qryCosto, cnl)
        cmdCosto.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        daCosto = New SqlDataAdapter(cmdCosto)

        daCosto.Fill(dtCosto)
        If dtCosto.Rows.Count > 0 Then
            Costo = dtCosto(0).Item(0)
        Else
            Costo = 0
        End If

        Return Costo

    End Function
    ''' <summary>
    ''' Cost recorded on the newest MINV row, highest ID, for a code and document reference such as
    ''' "VTA-15", which matches DOCUMENTO as built by the Add methods. When no such row exists, it
    ''' falls back to DameCostoPromedio within the same transaction.
    ''' </summary>
    Public Function DameCostoPartida(ByVal Codigo As String, ByVal Referencia As String, ByVal cnl As SqlConnection, ByVal trans As SqlTransaction) As Double

        Dim Costo As Double = 0
        Dim dtCosto As New DataTable
        Dim cmdCosto As SqlCommand
        Dim daCosto As SqlDataAdapter
        Dim qryCosto As String

        qryCosto = "Select COSTO from MINV where Codigo=@Codigo AND DOCUMENTO=@Documento ORDER BY ID DESC"
        cmdCosto = New SqlCommand(qryCosto, cnl)
        cmdCosto.Transaction = trans
        cmdCosto.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        cmdCosto.Parameters.AddWithValue("@Documento", TextoSQL(Referencia))
        daCosto = New SqlDataAdapter(cmdCosto)

        daCosto.Fill(dtCosto)

        If dtCosto.Rows.Count > 0 Then
            Costo = dtCosto(0).Item(0)
        Else
            Costo = DameCostoPromedio(Codigo, cnl, trans)
        End If

        Return Costo

    End Function
    ''' <summary>
    ''' Same choice between COSTO_PROM and CTO_PIVOTE as SoloDameCosto, but run inside the caller's
    ''' transaction. It returns 0 for an unknown code.
    ''' </summary>
    Public Function DameCostoPromedio(ByVal Codigo As String, ByVal cnl As SqlConnection, ByVal trans As SqlTransaction) As Double


        Dim Costo As Double = 0
        Dim dtCosto As New DataTable
        Dim cmdCosto As SqlCommand
        Dim daCosto As SqlDataAdapter
        Dim qryCosto As String

        If gloPromedio Then
            qryCosto = "Select COSTO_PROM from Inventario where Codigo=@Codigo"
        Else
            qryCosto = "Select CTO_PIVOTE from Inventario where Codigo=@Codigo"

        End If

        cmdCosto = New SqlCommand(qryCosto, cnl)
        cmdCosto.Transaction = trans
        cmdCosto.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        daCosto = New SqlDataAdapter(cmdCosto)

        daCosto.Fill(dtCosto)
        If dtCosto.Rows.Count > 0 Then
            Costo = dtCosto(0).Item(0)
        Else
            Costo = 0
        End If

        Return Costo

    End Function
    ''' <summary>
    ''' Checks each row of an external table against INVENTARIO.Existencia and fills its FLAG and
    ''' EXISTENCIA columns, so the table needs CODIGO, CANTIDAD, FLAG and EXISTENCIA. If anything is
    ''' short, it shows frmFaltantes and returns the form's Ok. Otherwise it returns True.
    ''' </summary>
    Public Function MostrarFaltantes(ByVal dtInvePos As DataTable) As Boolean

        Dim cnlIMP As New clsConexiones.clsConexiones
        Dim cnIMP As New SqlConnection

        cnlIMP.Conexion(cnIMP)
        Dim cmdIMP As SqlCommand
        Dim qryIMP As String
        Dim drD As DataRow
        Dim dtNohay, dtNoAmostrar As DataTable
        Dim ExistenciaIMP As Double
        Dim hayfaltantes As Boolean = False
        Dim drs As SqlDataReader
        Dim Cantidad As Double

        For Each dr2 As DataRow In dtInvePos.Rows
            qryIMP = "Select Existencia from Inventario where Codigo=@Codigo"
            cmdIMP = New SqlCommand(qryIMP, cnIMP)
            cmdIMP.Parameters.AddWithValue("@Codigo", TextoSQL(dr2("CODIGO")))
            drs = cmdIMP.ExecuteReader
            drs.Read()
            ExistenciaIMP = drs("Existencia")
            ' The absolute quantity is compared, so entries and exits are tested the same way.
            ' Asking for 10 with stock 4 flags the row and stores 4.
            Cantidad = Math.Abs(dr2("CANTIDAD"))
            If ExistenciaIMP < Cantidad Then
                dr2("FLAG") = True
                dr2("EXISTENCIA") = ExistenciaIMP
                hayfaltantes = True
            Else
                dr2("FLAG") = False
                dr2("EXISTENCIA") = 0
            End If
            drs.Close()

        Next
        dtNohay = New DataTable

        dtNohay.Columns.Add("CODIGO")
        dtNohay.Columns.Add("DESCRIPCION")
        dtNohay.Columns.Add("SOLICITADOS")
        dtNohay.Columns.Add("EXISTENCIA")
        dtNohay.Columns.Add("FALTANTES")
        dtNoAmostrar = New DataTable

        If hayfaltantes Then
            For Each dr2 As DataRow In dtInvePos.Rows
                If dr2("FLAG") = True Then
                    drD = dtNohay.NewRow

                    qryIMP = "SELECT DESCRIPCION FROM INVENTARIO WHERE CODIGO=@Codigo"
                    cmdIMP = New SqlCommand(qryIMP, cnIMP)
                    cmdIMP.Parameters.AddWithValue("@Codigo", TextoSQL(dr2("CODIGO")))
                    drs = cmdIMP.ExecuteReader
                    drs.Read()
                    drD("CODIGO") = dr2("CODIGO")
                    drD("DESCRIPCION") = drs("DESCRIPCION")
                    drD("SOLICITADOS") = Math.Abs(dr2("CANTIDAD"))
                    drD("EXISTENCIA") = dr2("EXISTENCIA")
                    ' Shortage is requested minus available, so 10 requested with 4 in stock shows
                    ' 6 missing.
                    drD("FALTANTES") = Math.Abs(dr2("CANTIDAD")) - dr2("EXISTENCIA")
                    dtNohay.Rows.Add(drD)
                    drs.Close()
                End If
            Next
        End If
        cnIMP.Close()

        If dtNohay.Rows.Count > 0 Then
            Dim frmN As New frmFaltantes
            frmN.dtNohay = dtNohay

            frmN.ShowDialog()
            MostrarFaltantes = frmN.Ok
        Else
            MostrarFaltantes = True

        End If

    End Function
    ''' <summary>
    ''' Checks every pending row in dt against INVENTARIO.Existencia inside the transaction and
    ''' marks FLAG and EXISTENCIA. If any row is short, it shows frmNohay and returns False. It
    ''' returns True only when nothing is missing.
    ''' </summary>
    Public Function ValidaInventarioAtomica(ByVal cnl As SqlConnection, ByVal trans As SqlTransaction) As Boolean

        Dim existencia, cantidad As Double
        Dim CMD As SqlCommand
        Dim rowse, nrow As DataRow
        Dim dt2 As DataTable
        Dim rd As SqlDataReader
        Dim Nohay As Boolean = False
        Dim dtNohay As DataTable

        ValidaInventarioAtomica = False

        For Each rowse In dt.Rows

            ' Rows of Tipo "S" are never checked. The atomic writers likewise never change
            ' Existencia for them.
            If rowse.Item("TIPO") <> "S" Then

                CMD = New SqlCommand("Select Existencia from Inventario where Codigo=@Codigo", cnl)
                CMD.Transaction = trans
                CMD.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                rd = CMD.ExecuteReader
                ' A code with no INVENTARIO row counts as stock 0 and is always flagged as short.
                If rd.HasRows = False Then
                    rd.Close()
                    existencia = 0
                    If existencia > 0 Then

                    Else
                        rowse("FLAG") = True
                        rowse("EXISTENCIA") = 0
                        Nohay = True
                    End If

                Else

                    rd.Read()
                    existencia = rd("Existencia")

                    cantidad = Math.Abs(rowse("CANTIDAD"))

                    If existencia < cantidad Then
                        rowse("FLAG") = True
                        rowse("EXISTENCIA") = existencia
                        Nohay = True
                    Else
                        rowse("FLAG") = False
                        rowse("EXISTENCIA") = 0
                    End If

                    rd.Close()
                End If

            End If

        Next
        dtNohay = New DataTable

        dtNohay.Columns.Add("CODIGO")
        dtNohay.Columns.Add("DESCRIPCION")
        dtNohay.Columns.Add("SOLICITADOS")
        dtNohay.Columns.Add("EXISTENCIA")
        dtNohay.Columns.Add("FALTANTES")
        dt2 = New DataTable

        If Nohay = True Then

            For Each rowse In dt.Rows

                If rowse.Item("FLAG") = True Then

                    nrow = dtNohay.NewRow

                    CMD = New SqlCommand("SELECT DESCRIPCION FROM INVENTARIO WHERE CODIGO=@Codigo", cnl)
                    CMD.Transaction = trans
                    CMD.Parameters.AddWithValue("@Codigo", TextoSQL(rowse.Item("CODIGO")))
                    rd = CMD.ExecuteReader
                    rd.Read()
                    nrow("CODIGO") = rowse.Item("CODIGO")
                    nrow("DESCRIPCION") = rd("DESCRIPCION")
                    nrow("SOLICITADOS") = Math.Abs(rowse.Item("CANTIDAD"))
                    nrow("EXISTENCIA") = rowse.Item("EXISTENCIA")
                    ' Missing units are the absolute requested quantity minus the stock recorded
                    ' during the first pass.
                    nrow("FALTANTES") = Math.Abs(rowse.Item("CANTIDAD")) - rowse.Item("EXISTENCIA")
                    dtNohay.Rows.Add(nrow)
                    rd.Close()

                End If
            Next

        End If

        If dtNohay.Rows.Count > 0 Then
            Dim frmNo As New frmNohay
            frmNo.dtNohay = dtNohay
            frmNo.ShowDialog()
            ValidaInventarioAtomica = False
        Else
            ValidaInventarioAtomica = True

        End If

    End Function
    ''' <summary>
    ''' Before writing, finds rows whose stock cannot cover the movement and opens enough packages
    ''' of the matching presentation inside the caller's transaction. Each conversion writes its own
    ''' MINV rows and stock updates through Conversion.
    ''' </summary>
    Public Sub Conversiones(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction)

        Dim Costo, Contenido As Double
        Dim Querys As String
        Dim CMD As SqlCommand
        Dim rd As SqlDataReader
        Dim CodigoExistente As String
        Dim Entra, Sale, CEntra, Existencia As Double

        For Each rowse As DataRow In dt.Rows

            Sale = Math.Abs(rowse("CANTIDAD"))

            Querys = "Select EXISTENCIA FROM INVENTARIO where codigo=@Codigo"
            CMD = New SqlCommand(Querys, cnl)
            CMD.Transaction = Trans
            CMD.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))

            rd = CMD.ExecuteReader()
            rd.Read()
            Existencia = rd("EXISTENCIA")
            rd.Close()

            ' Only rows short of stock continue. The absolute quantity is used, so entries are
            ' tested like exits.
            If Existencia < Sale Then

                Querys = "SELECT CONTENIDO, CODIGO FROM PRESENTACIONES WHERE CODIGOCOMP=@Codigo"
                CMD = New SqlCommand(Querys, cnl)
                CMD.Transaction = Trans
                CMD.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))

                rd = CMD.ExecuteReader()
                rd.Read()

                ' HasRows reflects the result set, so the check holds even though Read already
                ' ran. Without a presentation, the row is left alone.
                If rd.HasRows Then

                    Contenido = rd("CONTENIDO")
                    CodigoExistente = rd("CODIGO")

                    Querys = "Select EXISTENCIA, COSTO_PROM FROM INVENTARIO where codigo=@Codigo"

                    rd.Close()

                    CMD = New SqlCommand(Querys, cnl)
                    CMD.Transaction = Trans
                    CMD.Parameters.AddWithValue("@Codigo", TextoSQL(CodigoExistente))

                    rd = CMD.ExecuteReader()
                    rd.Read()

                    CEntra = rd("EXISTENCIA")
                    Costo = rd(1)

                    rd.Close()

                    ' The package code only needs some positive stock; the number of packages
                    ' opened is not capped by it.
                    If CEntra > 0 Then

                        ' Packages to open is the shortage rounded up. Selling 30 with content 12
                        ' gives 2.5, rounded to 3, so 3 packages leave and 36 units enter.
                        Entra = Sale / Contenido
                        Entra = Math.Ceiling(Entra)

                        If Entra < 1 Then
                            Entra = 1
                        ElseIf Entra < CEntra Then
                        End If


                        ' The order is entering code, leaving code, package cost, units entering,
                        ' packages leaving, content. The component enters and the package leaves.
                        Conversion(rowse("CODIGO"), CodigoExistente, Costo, Contenido * Entra, Entra, Contenido, cnl, Trans)

                    End If

                Else
                    rd.Close()
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Takes FECHA from Conf.ini, today when absent, and rebuilds it from its day, month and full
    ''' year, dropping the time of day.
    ''' </summary>
    Public Function DameFechaPOS() As Date

        ' CDate parses the stored text with the current culture, so FECHA must be written in a
        ' form that culture accepts.
        Dim Fecha As Date = CDate(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FECHA", CStr(Date.Now)))
        Dim Dia As String = Fecha.Day.ToString
        Dim Mes As String = Fecha.Month.ToString

        If Dia.Length = 1 Then
            Dia = "0" & Dia
        End If
        If Mes.Length = 1 Then
            Mes = "0" & Mes
        End If

        Return New Date(Fecha.Year, CInt(Mes), CInt(Dia))

    End Function
    ''' <summary>
    ''' Records one package opening as two MINV movements that share a folio. Each runs against a
    ''' one-row dtConv: first the package exit through SalidaConversion, then the component entry
    ''' through EntradaConversion. The folio counter in Conversiones.ini is advanced afterwards.
    ''' </summary>
    Public Sub Conversion(ByVal CodigoEntra As String, ByVal CodigoSale As String, ByVal Costo As Double, ByVal CantidadEntra As Double, _
                          ByVal CantidadSale As Double, ByVal Contenido As Double, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction)

        TempFecha = DameFechaPOS()
        ' The folio comes from Conversiones.ini and defaults to 1 when the key is missing.
        TempFolioDocumento = CLng(ObtenerDatosIni(AppPath() & "\Conversiones.ini", "DATOS", "FOLIO", CStr(1)))

        Dim crea As New clsCrearTablas.clsCrearTablas
        dtConv = crea.TablaMINV(True)

        'SALIDA DEL PRODUCTO QUE SE CONVIERTE
        Dim drConv As DataRow = dtConv.NewRow()
        drConv("TD") = "ES"
        drConv("TIPO_DOCTO") = "CONV-POS"
        drConv("FOLIO_DOCTO") = TempFolioDocumento
        drConv("DOCUMENTO") = "CONV-POS-" & TempFolioDocumento
        drConv("FECHA") = TempFecha
        drConv("CODIGO") = CodigoSale
        ' The package leaves as a negative quantity. The cost set here is replaced inside
        ' SalidaConversion, which always recomputes it.
        drConv("CANTIDAD") = -CantidadSale
        drConv("PENDXCOSTEAR") = 0
        drConv("COSTO") = Costo
        drConv("PRECIO") = 0
        drConv("USUARIO") = TempUsuario
        drConv("VENDEDOR") = ""
        drConv("AFECTA_INV") = True
        drConv("BOD_ORIGEN") = "MATRIZ"
        drConv("BOD_DESTINO") = ""
        drConv("CLIENTE") = ""
        drConv("PROVEEDOR") = ""
        ' Tipo "I" is neither "S" nor "E", so both the exit and the entry change Existencia.
        drConv("TIPO") = "I"
        dtConv.Rows.Add(drConv)

        SalidaConversion(TempFecha, TempFolioDocumento, cnl, Trans, True)

        ' Clearing the rows keeps the columns, so EntradaConversion sees only the entry row added
        ' next.
        dtConv.Rows.Clear()

        'ENTRADA DEL PRODUCTO CONVERTIDO
        drConv = dtConv.NewRow()
        drConv("TD") = "ES"
        drConv("TIPO_DOCTO") = "CONV+POS"
        drConv("FOLIO_DOCTO") = TempFolioDocumento
        drConv("DOCUMENTO") = "CONV+POS-" & TempFolioDocumento
        drConv("FECHA") = TempFecha
        drConv("CODIGO") = CodigoEntra
        drConv("CANTIDAD") = CantidadEntra
        ' PENDXCOSTEAR equal to the quantity opens a PEPS layer for the units that enter.
        drConv("PENDXCOSTEAR") = CantidadEntra
        ' Unit cost is the package cost split by its content, 120 / 12 = 10, stored without the
        ' IVA that EntradaConversion adds back.
        Dim cmdIva As New SqlCommand("Select P_IVA FROM INVENTARIO where codigo=@Codigo", cnl)
        cmdIva.Transaction = Trans
        cmdIva.Parameters.AddWithValue("@Codigo", TextoSQL(CodigoEntra))
        drConv("COSTO") = CostoSinImpuestos(Costo / Contenido, 0, cmdIva.ExecuteScalar())
        drConv("PRECIO") = 0
        drConv("USUARIO") = TempUsuario
        drConv("VENDEDOR") = ""
        drConv("AFECTA_INV") = True
        drConv("BOD_ORIGEN") = "MATRIZ"
        drConv("BOD_DESTINO") = ""
        drConv("CLIENTE") = ""
        drConv("PROVEEDOR") = ""
        drConv("TIPO") = "I"
        dtConv.Rows.Add(drConv)

        EntradaConversion(TempFecha, TempFolioDocumento, cnl, Trans)

        ' The next folio is written to the file right away. The file is not part of the database
        ' transaction, so a later rollback leaves it advanced.
        EscribirDatosIni(AppPath() & "\Conversiones.ini", "DATOS", "FOLIO", CStr(TempFolioDocumento + 1))

    End Sub
    ''' <summary>
    ''' Writes every dtConv row to MINV as an exit and lowers INVENTARIO.Existencia by its absolute
    ''' quantity, all in the caller's transaction. It returns 1 once the loop completes.
    ''' </summary>
    Public Function SalidaConversion(ByVal Fecha As Date, ByVal Folio As Long, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, _
                                     ByVal SacarconCostoPromedio As Boolean) As Long

        Dim cantidadh As Double
        Dim TotalCostos As Double
        Dim querytablaminv As String
        Dim Fe As String
        Dim Cliente As String
        Dim Codigoh As String
        Dim CMD As SqlCommand
        Dim rowse As DataRow
        Dim filas As Integer
        Dim Proveedor As String
        Dim resminv As Integer
        Dim Contador As Long
        Dim cods As String
        Dim filasminv As String
        Dim paraminv As String
        Dim CMDc As SqlCommand
        Dim P_IEPS, P_IVA As Double
        Dim rc As SqlDataReader
        Dim qryc As String

        If gloPromedio Then
            cods = "COSTO_PROM"
        Else
            cods = "CTO_PIVOTE"
        End If

        ' The argument is overwritten, so every row's cost is always recomputed from INVENTARIO
        ' whatever the caller passes.
        SacarconCostoPromedio = True
        Contador = 0
        Bodega = "MATRIZ"

        ' FLAG, EXISTENCIA and TIPO are left out of the INSERT. The value list below applies the
        ' same filter in the same column order, so names and values line up by position.
        For filas = 0 To dtConv.Columns.Count - 1
            If dtConv.Columns(filas).ColumnName <> "FLAG" And dtConv.Columns(filas).ColumnName <> "EXISTENCIA" And dtConv.Columns(filas).ColumnName <> "TIPO" Then
                querytablaminv = querytablaminv + dtConv.Columns(filas).ColumnName + ","
            End If
        Next

        ' The trailing comma is trimmed. At least one column must pass the filter, or Substring
        ' gets a negative length.
        querytablaminv = querytablaminv.Substring(0, querytablaminv.Length - 1)

        For Each rowse In dtConv.Rows

            Cliente = rowse("CLIENTE")
            Proveedor = rowse("PROVEEDOR")

            If SacarconCostoPromedio Then

                If rowse("TIPO") <> "S" Then
                    qryc = "Select " & cods & ", P_IEPS, P_IVA FROM INVENTARIO where codigo=@Codigo"
                Else
                    qryc = "Select CTO_PIVOTE, P_IEPS, P_IVA FROM INVENTARIO where codigo=@Codigo"
                End If

                CMDc = New SqlCommand(qryc, cnl)
                CMDc.Transaction = Trans
                CMDc.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                rc = CMDc.ExecuteReader
                rc.Read()
                P_IEPS = rc("P_IEPS")
                P_IVA = rc("P_IVA")
                ' Cost is COSTO_PROM or CTO_PIVOTE, depending on gloPromedio, with IVA removed.
                ' Tipo "S" rows always use CTO_PIVOTE.
                rowse("COSTO") = CostoSinImpuestos(rc(0), P_IEPS, P_IVA)
                rc.Close()

            End If

            paraminv = ""
            rowse("FOLIO_DOCTO") = Folio
            CMD = New SqlCommand("", cnl)
            CMD.Transaction = Trans

            For filas = 0 To dtConv.Columns.Count - 1

                If dtConv.Columns(filas).ColumnName <> "FLAG" And dtConv.Columns(filas).ColumnName <> "EXISTENCIA" And dtConv.Columns(filas).ColumnName <> "TIPO" Then
                    ' A column named FOLIO takes the method's Folio argument rather than the row's
                    ' value.
                    If dtConv.Columns(filas).ColumnName = "FOLIO" Then
                        paraminv = paraminv + Folio.ToString
                    ElseIf dtConv.Columns(filas).DataType = Type.GetType("System.String") Then
                        paraminv = paraminv & "@p" & filas & ","
                        CMD.Parameters.AddWithValue("@p" & filas, rowse(filas).ToString)
                    ElseIf dtConv.Columns(filas).DataType = Type.GetType("System.DateTime") Then
                        ' The date becomes text under the current culture. Text of ten characters
                        ' or fewer is read as dd/MM/yyyy and rearranged to yyyyMMdd, and longer
                        ' text is used as it is.
                        Fe = rowse(filas)

                        If Len(Fe) > 10 Then
                        Else
                            Fe = Mid(Fe, 7, 4) + Mid(Fe, 4, 2) + Mid(Fe, 1, 2)
                        End If
                        paraminv = paraminv & "'" & Fe & "',"
                    ElseIf dtConv.Columns(filas).DataType = Type.GetType("System.Boolean") Then
                        If rowse(filas) = True Then
                            paraminv = paraminv & "1 ,"
                        Else
                            paraminv = paraminv & "0 ,"
                        End If
                    Else
                        ' Numeric values are written as their ToString text, so they follow the
                        ' current culture's number format.
                        paraminv = paraminv & rowse(filas).ToString & ","
                    End If
                End If

            Next
            paraminv = paraminv.Substring(0, paraminv.Length - 1)

            filasminv = "Insert into MINV (" & querytablaminv & ") VALUES (" & paraminv & ")"

            CMD.CommandText = filasminv
            resminv = CMD.ExecuteNonQuery
            cantidadh = Math.Abs(rowse.Item("CANTIDAD"))
            TotalCostos = TotalCostos + (rowse.Item("COSTO") * cantidadh)
            Codigoh = rowse("CODIGO")

            ' Rows of Tipo "S" are recorded in MINV but never change Existencia.
            If rowse("TIPO") <> "S" Then
                filasminv = "Update Inventario set Existencia = Existencia - " & cantidadh & ", SINCRONIZAREXIST=1  WHERE CODIGO=@Codigo"

                CMD = New SqlCommand(filasminv, cnl)
                CMD.Transaction = Trans
                CMD.Parameters.AddWithValue("@Codigo", TextoSQL(Codigoh))
                CMD.ExecuteNonQuery()
            End If

        Next

        Contador = 1
        Return Contador

    End Function
    ''' <summary>
    ''' Writes every dtConv row to MINV as an entry and updates INVENTARIO with the new stock, last
    ''' cost and average cost, all in the caller's transaction. It returns 1 once the loop
    ''' completes.
    ''' </summary>
    Public Function EntradaConversion(ByVal Fecha As Date, ByVal Folio As Long, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As Integer

        Dim querytablaminv As String
        Dim PromedioFinal As Double
        Dim Fe As String
        Dim Cliente As String
        Dim CMD As SqlCommand
        Dim rowse As DataRow
        Dim Resultado As Integer = 0

        Bodega = "MATRIZ"
        ' Both flags are forced on and stay on for this instance, so a later EntradaAtomica on the
        ' same object also rewrites the costs.
        vCostoPromedio = True
        vUltimoCosto = True

        Dim TotalCostoAcum As Double
        Dim filas As Integer
        Dim Proveedor As String
        Dim resminv As Integer
        Dim filasminv As String
        Dim paraminv As String
        Dim costoexist, CostoFinal, Existexist, CanAbs As Double
        Dim querypromita As String
        Dim queryprom As String
        Dim fec2 As String
        Dim cmdpromita As SqlCommand
        Dim P_IVA As Double
        Dim rdpromita As SqlDataReader
        Dim cmdlast As SqlCommand
        Dim Pivaa As Double
        Dim rdlast As SqlDataReader

        For filas = 0 To dtConv.Columns.Count - 1
            If dtConv.Columns(filas).ColumnName <> "FLAG" And dtConv.Columns(filas).ColumnName <> "EXISTENCIA" And dtConv.Columns(filas).ColumnName <> "TIPO" Then
                querytablaminv = querytablaminv + dtConv.Columns(filas).ColumnName + ","
            End If
        Next

        querytablaminv = querytablaminv.Substring(0, querytablaminv.Length - 1)

        TotalCostoAcum = 0

        For Each rowse In dtConv.Rows

            paraminv = ""

            Cliente = rowse("CLIENTE")
            Proveedor = rowse("PROVEEDOR")
            CMD = New SqlCommand("", cnl)
            CMD.Transaction = Trans

            For filas = 0 To dtConv.Columns.Count - 1

                If dtConv.Columns(filas).ColumnName <> "FLAG" And dtConv.Columns(filas).ColumnName <> "EXISTENCIA" And dtConv.Columns(filas).ColumnName <> "TIPO" Then

                    If dtConv.Columns(filas).ColumnName = "FOLIO" Then
                        paraminv = paraminv + Folio.ToString
                    ElseIf dtConv.Columns(filas).DataType = Type.GetType("System.String") Then
                        paraminv = paraminv & "@p" & filas & ","
                        CMD.Parameters.AddWithValue("@p" & filas, rowse(filas).ToString)
                    ElseIf dtConv.Columns(filas).DataType = Type.GetType("System.DateTime") Then
                        Fe = rowse(filas)

                        If Len(Fe) > 10 Then
                        Else
                            Fe = Mid(Fe, 7, 4) + Mid(Fe, 4, 2) + Mid(Fe, 1, 2)
                        End If
                        paraminv = paraminv & "'" & Fe & "',"
                    ElseIf dtConv.Columns(filas).DataType = Type.GetType("System.Boolean") Then
                        If rowse(filas) = True Then
                            paraminv = paraminv & "1 ,"
                        Else
                            paraminv = paraminv & "0 ,"
                        End If
                    Else
                        paraminv = paraminv & rowse(filas).ToString & ","
                    End If

                End If
            Next
            paraminv = paraminv.Substring(0, paraminv.Length - 1)

            filasminv = "Insert into MINV (" & querytablaminv & ") VALUES (" & paraminv & ")"

            CMD.CommandText = filasminv
            resminv = CMD.ExecuteNonQuery

            queryprom = ""
            fec2 = Fecha.ToString("yyyyMMdd")
            ' Cost and stock updates run only when the INSERT reported exactly one row.
            If resminv = 1 Then

                If vCostoPromedio = True Then

                    'Traemos exitencia y costo del producto
                    querypromita = "Select EXISTENCIA, COSTO_PROM, P_IEPS, P_IVA FROM INVENTARIO where codigo=@Codigo"
                    cmdpromita = New SqlCommand(querypromita, cnl)
                    cmdpromita.Transaction = Trans
                    cmdpromita.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                    rdpromita = cmdpromita.ExecuteReader()
                    rdpromita.Read()

                    Existexist = rdpromita("EXISTENCIA")
                    costoexist = rdpromita("COSTO_PROM")
                    P_IVA = rdpromita("P_IVA")

                    ' CanAbs keeps the sign of CANTIDAD, so for the entries built by Conversion it
                    ' is the positive quantity that enters.
                    CanAbs = rowse("CANTIDAD")
                    CostoFinal = rowse("COSTO") * (1 + (P_IVA / 100))
                    rdpromita.Close()
                    cmdpromita = Nothing

                    ' Negative stock counts as zero, so the old cost carries no weight. Stock 10
                    ' at 12 plus 20 units at net 10 with 16 IVA (11.6 gross) gives (120 + 232) /
                    ' 30 = 11.73.
                    If Existexist < 0 Then
                        Existexist = 0
                    End If

                    If (Existexist + CanAbs) <> 0.0 Then
                        PromedioFinal = ((Existexist * costoexist) + (CanAbs * CostoFinal)) / (Existexist + CanAbs)
                    Else
                        PromedioFinal = 0.0
                    End If

                End If

                queryprom = ""

                If vUltimoCosto = True Then
                    querypromita = "Select P_IEPS, P_IVA FROM INVENTARIO where codigo=@Codigo"
                    cmdlast = New SqlCommand(querypromita, cnl)
                    cmdlast.Transaction = Trans
                    cmdlast.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                    rdlast = cmdlast.ExecuteReader()
                    rdlast.Read()
                    Pivaa = rdlast("P_IVA")
                    rdlast.Close()
                    cmdlast = Nothing

                    ' Last cost is the row cost with IVA added back, 10 at 16 giving 11.6. It is
                    ' concatenated as text in the current culture.
                    queryprom = " Ult_Costo = " & rowse("COSTO") * (1 + (Pivaa / 100)) & ", "

                End If

                If vCostoPromedio Then
                    queryprom = queryprom & "COSTO_PROM = " & PromedioFinal & ", "
                End If

                ' Stock grows by the signed quantity, and SINCRONIZAREXIST is set to 1 on every
                ' update.
                queryprom = queryprom & " Existencia = EXISTENCIA + " & rowse("CANTIDAD") & ", SINCRONIZAREXIST=1 "

                If rowse("TIPO") <> "S" Then
                    filasminv = "Update Inventario set " & queryprom & " WHERE CODIGO=@Codigo"

                    CMD = New SqlCommand(filasminv, cnl)
                    CMD.Transaction = Trans
                    CMD.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                    resminv = CMD.ExecuteNonQuery
                End If

                TotalCostoAcum = TotalCostoAcum + (rowse("COSTO") * rowse("CANTIDAD"))
            End If

        Next

        Resultado = 1
        Return Resultado

    End Function
    ''' <summary>
    ''' Reads INVENTARIO.Existencia for a code without a transaction, keeping the last row read. It
    ''' returns 0 when the code does not exist.
    ''' </summary>
    Public Function DameExistencia(ByVal Codigo As String, ByVal cnl As SqlConnection) As Double

        Dim cmd As SqlCommand
        Dim Resultado As Double = 0

        cmd = New SqlCommand("Select Existencia from Inventario where Codigo=@Codigo", cnl)
        cmd.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        Dim Existencia As Double
        Dim rd As SqlDataReader = cmd.ExecuteReader
        While rd.Read
            Existencia = rd("Existencia")
        End While
        rd.Close()

        Resultado = Existencia
        Return Resultado

    End Function
    ''' <summary>
    ''' Removes IVA from a tax-inclusive amount: 116 with 16 gives 100, and IVA 0 leaves the amount
    ''' unchanged. IEPS is accepted but not used in the division.
    ''' </summary>
    Private Function CostoSinImpuestos(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double

        Dim p As Double

        p = Precio / (1 + (IVA / 100))

        Return p

    End Function
    ''' <summary>
    ''' Prices an exit by PEPS without changing anything. It walks the open MINV layers of the code
    ''' (PENDXCOSTEAR &gt; 0) from lowest ID up until Cantidad is covered, then returns the weighted
    ''' average cost rounded to two decimals.
    ''' </summary>
    Public Function CostoCapas(ByVal Codigo As String, ByVal Cantidad As Double) As Double

        Dim x As Integer
        Dim clN As New clsConexiones.clsConexiones
        Dim cnL As New SqlConnection
        clN.Conexion(cnL)
        ReDim Capas(0)
        'METODO PEPS


        Dim c As SqlCommand
        Dim cta As Long = UBound(Capas)

        Dim Existencia As Double

        'BUSCAR EL DESPACHO DE VENTAS 
        Existencia = 0
        ' Uses its own connection, outside any transaction, so it cannot see layers written but
        ' not yet committed by the caller's transaction.
        c = New SqlCommand("Select ID, PendxCostear as PEND, COSTO from MINV where Codigo=@Codigo AND PENDXCOSTEAR>0 ORDER BY ID ASC", cnL)
        c.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        Dim rd As SqlDataReader = c.ExecuteReader
        While rd.Read
            If Cantidad = 0 Then
                Exit While
            End If
            ' A layer is taken whole when the need exceeds it, or partly when the need is smaller.
            ' With layers of 5 at 10 and 10 at 13, a need of 9 takes 5 then 4.
            If Cantidad > rd("PEND") Then
                Existencia = Existencia + rd("PEND")
                Cantidad = Cantidad - rd("PEND")
                cta = cta + 1
                ReDim Preserve Capas(cta)
                Capas(cta).ID = rd("ID")
                Capas(cta).Cantidad = rd("PEND")
                Capas(cta).Costo = rd("COSTO")
            ElseIf Cantidad = rd("PEND") Then
                Existencia = Existencia + rd("PEND")
                cta = cta + 1
                ReDim Preserve Capas(cta)
                Capas(cta).ID = rd("ID")
                Capas(cta).Cantidad = Cantidad
                Capas(cta).Costo = rd("COSTO")
                Cantidad = 0
            ElseIf Cantidad < rd("PEND") Then
                Existencia = Existencia + Cantidad
                cta = cta + 1
                ReDim Preserve Capas(cta)
                Capas(cta).ID = rd("ID")
                Capas(cta).Cantidad = Cantidad
                Capas(cta).Costo = rd("COSTO")
                Cantidad = 0


            End If
        End While
        rd.Close()
        cnL.Close()

        'CALCULAR EL COSTO PROMEDIO DE LAS CAPAS
        Dim Costo, TotalSuma As Double
        Costo = 0
        TotalSuma = 0
        ' Weighted average over the captured layers: (5 * 10 + 4 * 13) / 9 = 11.33. Slot 0 is
        ' skipped.
        For x = 1 To UBound(Capas)

            Costo = Costo + (Capas(x).Cantidad * Capas(x).Costo)
            TotalSuma = TotalSuma + (Capas(x).Cantidad)

        Next

        ' No open layers give 0. If the layers cover only part of the need, the average uses just
        ' the covered part.
        If TotalSuma = 0 Then
            CostoCapas = 0
        Else
            CostoCapas = Costo / TotalSuma
            CostoCapas = Math.Round(CostoCapas, 2)
        End If


    End Function
    ''' <summary>
    ''' Consumes PEPS layers for an exit inside the caller's transaction. It takes the oldest open
    ''' layers, lowers their PENDXCOSTEAR and records each piece in DETALLE_CAPAS, linked to the
    ''' newest MINV row.
    ''' </summary>
    Private Function RestaCapas(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Codigo As String, ByVal Cantidad As Double) As Double

        Dim x As Integer
        Dim qry As String
        ' The highest MINV ID is taken as the movement being costed, so this must run right after
        ' that row's INSERT in the same transaction.
        Dim cmd As New SqlCommand("SELECT MAX(ID) FROM MINV", cnl)
        cmd.Transaction = Trans
        Dim CostoSinDespa As Double
        Dim erro, IDH As Long
        Dim rd As SqlDataReader = cmd.ExecuteReader
        rd.Read()
        IDH = rd(0)
        rd.Close()

        ReDim Capas(0)
        'METODO PEPS

        Dim cta As Long = UBound(Capas)
        Dim DespaExiste As Double = 0

        'BUSCAR EL DESPACHO DE VENTAS
        CostoSinDespa = 0
        cmd = New SqlCommand("Select ID, PendxCostear as PEND, COSTO from MINV where Codigo=@Codigo AND PENDXCOSTEAR>0 ORDER BY ID ASC", cnl)
        cmd.Transaction = Trans
        cmd.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        rd = cmd.ExecuteReader
        ' Same walk as CostoCapas: each layer is taken whole or in part until Cantidad reaches 0.
        While rd.Read

            If Cantidad = 0 Then
                Exit While
            End If
            If Cantidad > rd("PEND") Then
                CostoSinDespa = CostoSinDespa + rd("PEND")
                Cantidad = Cantidad - rd("PEND")
                cta = cta + 1
                ReDim Preserve Capas(cta)
                Capas(cta).ID = rd("ID")
                Capas(cta).Cantidad = rd("PEND")
                Capas(cta).Costo = rd("COSTO")
            ElseIf Cantidad = rd("PEND") Then
                CostoSinDespa = CostoSinDespa + rd("PEND")
                cta = cta + 1
                ReDim Preserve Capas(cta)
                Capas(cta).ID = rd("ID")
                Capas(cta).Cantidad = Cantidad
                Capas(cta).Costo = rd("COSTO")
                Cantidad = 0
            ElseIf Cantidad < rd("PEND") Then
                CostoSinDespa = CostoSinDespa + Cantidad
                cta = cta + 1
                ReDim Preserve Capas(cta)
                Capas(cta).ID = rd("ID")
                Capas(cta).Cantidad = Cantidad
                Capas(cta).Costo = rd("COSTO")
                Cantidad = 0


            End If
        End While
        rd.Close()

        ' Each captured layer loses the quantity taken, and a DETALLE_CAPAS row records layer ID,
        ' quantity, cost and the exit's MINV ID.
        For x = 1 To UBound(Capas)
            qry = "UPDATE MINV SET PENDXCOSTEAR= PENDXCOSTEAR - " & Capas(x).Cantidad & " WHERE ID=" & Capas(x).ID
            cmd = New SqlCommand(qry, cnl)
            cmd.Transaction = Trans
            erro = cmd.ExecuteNonQuery()

            qry = "INSERT INTO DETALLE_CAPAS (IDCAPA, CANTIDAD, COSTO, IDMINV) VALUES (" & Capas(x).ID & "," & Capas(x).Cantidad & "," & Capas(x).Costo & "," & IDH & ")"
            cmd = New SqlCommand(qry, cnl)
            cmd.Transaction = Trans
            erro = cmd.ExecuteNonQuery()
        Next

        Return DespaExiste

    End Function
    ''' <summary>
    ''' Writes every dt row as an exit within the caller's transaction. First it checks stock,
    ''' unless negatives are allowed; on any shortage it reports each flagged code, writes nothing
    ''' and returns 0. Otherwise each row is inserted into MINV and lowers Existencia, lots and PEPS
    ''' layers. Supplier or customer totals are then updated and the method returns 1.
    ''' </summary>
    Public Function SalidaAtomica(ByVal Fecha As Date, ByVal Folio As Long, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, _
                        ByVal SacarconCostoPromedio As Boolean, Optional ByVal Compra As Boolean = False, _
                        Optional ByVal Venta As Boolean = False) As Long

        Dim Fe As String
        Dim cantidadh As Double
        Dim Cliente As String
        Dim TotalCostos As Double
        Dim Faltantes As Boolean
        Dim Proveedor As String
        Dim querys2 As String
        Dim querytablaminv As String
        Dim Monto As Double

        ReDim Capas(0)

        Dim CMD As SqlCommand
        Dim Codigoh As String
        Dim Tipo_Docto As String
        Dim rowse As DataRow
        Dim existencia As Double
        Dim filas As Integer

        Dim varPEPS As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PEPS", False)


        Dim rd As SqlDataReader
        Dim resminv As Integer

        Dim Contador As Long = 0

        ' AFECTAINVE defaults to True. When False, nothing is written and 0 is returned.
        Dim Afecta As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTAINVE", True)
        If Afecta = False Then
        Else

            Dim cods As String
            Dim filasminv As String
            Dim paraminv As String
            Dim TD As String
            Dim CMDc As SqlCommand
            Dim P_IEPS, P_IVA As Double
            Dim rc As SqlDataReader
            Dim qryc As String
            Dim FC As Boolean
            Dim dtLotes As DataTable
            Dim daLotes As SqlDataAdapter
            Dim cmdLotes As SqlCommand

            'Hay que costear los items que son salida y hacer un solo costo para cada uno

            If gloPromedio Then
                cods = "COSTO_PROM" 'Si esta programado el promedio por parametro se toma el spiedido desde el servidor
            Else
                cods = "CTO_PIVOTE"
            End If

            ' The argument is overwritten, so costs are recomputed for every row except those
            ' priced by PEPS or marked Tipo "E".
            SacarconCostoPromedio = True

            For filas = 0 To dt.Columns.Count - 1
                If dt.Columns(filas).ColumnName <> "FLAG" And dt.Columns(filas).ColumnName <> "EXISTENCIA" And dt.Columns(filas).ColumnName <> "TIPO" Then
                    querytablaminv = querytablaminv + dt.Columns(filas).ColumnName + ","
                End If
            Next

            querytablaminv = querytablaminv.Substring(0, querytablaminv.Length - 1)

            'VALIDAR EXISTENCIAS
            For Each rowse In dt.Rows

                TD = rowse("TD")

                If rowse("TIPO") <> "S" Then
                    ' The check is skipped entirely when the global varPermitirNegativos is set,
                    ' and then Folio keeps the argument's value.
                    If Not varPermitirNegativos Then

                        CMD = New SqlCommand("Select Existencia from Inventario where Codigo=@Codigo", cnl)
                        CMD.Transaction = Trans
                        CMD.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                        rd = CMD.ExecuteReader
                        rd.Read()
                        If Not rd.HasRows Then
                            existencia = 0
                        Else
                            existencia = rd("Existencia")
                        End If

                        cantidadh = Math.Abs(rowse("CANTIDAD"))
                        Tipo_Docto = rowse("TIPO_DOCTO")
                        ' Folio is replaced by each checked row's FOLIO_DOCTO, and the last value
                        ' is later written into every row.
                        Folio = rowse("FOLIO_DOCTO")

                        If existencia < cantidadh Then
                            rowse("FLAG") = True
                            Faltantes = True
                        End If
                        rd.Close()

                    End If
                End If

            Next

            If Faltantes Then

                For Each rowse In dt.Rows
                    If rowse("FLAG") = True Then
                        Mensaje.Mensaje("No existe el inventario suficiente para el producto " & rowse("CODIGO") & ".", "", True, False, True)
                    End If
                Next

            Else

                For Each rowse In dt.Rows

                    Cliente = rowse("CLIENTE")
                    Proveedor = rowse("PROVEEDOR")

                    ' With PEPS on, the cost set by AddPartida from CostoCapas is kept. Tipo "E"
                    ' rows, such as kit components at zero or kit parents at component cost, also
                    ' keep theirs.
                    If SacarconCostoPromedio And varPEPS = False Then

                        If rowse("TIPO") = "E" Then
                            'No se actualiza el costo
                        Else

                            If rowse("TIPO") <> "S" Then
                                qryc = "Select " & cods & ", P_IEPS, P_IVA FROM INVENTARIO where codigo=@Codigo"
                            Else
                                qryc = "Select CTO_PIVOTE, P_IEPS, P_IVA FROM INVENTARIO where codigo=@Codigo"
                            End If

                            CMDc = New SqlCommand(qryc, cnl)
                            CMDc.Transaction = Trans
                            CMDc.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                            rc = CMDc.ExecuteReader
                            rc.Read()
                            ' Both branches read the same fields. The cost is the selected column,
                            ' COSTO_PROM or CTO_PIVOTE by gloPromedio (always CTO_PIVOTE for Tipo
                            ' "S"), with IVA removed.
                            If cods = "CTO_PIVOTE" Then
                                P_IEPS = rc("P_IEPS")
                                P_IVA = rc("P_IVA")
                                rowse("COSTO") = CostoSinImpuestos(rc(0), P_IEPS, P_IVA)
                                rc.Close()
                            Else

                                P_IEPS = rc("P_IEPS")
                                P_IVA = rc("P_IVA")
                                rowse("COSTO") = CostoSinImpuestos(rc(0), P_IEPS, P_IVA)
                                rc.Close()

                            End If

                        End If

                    End If

                    paraminv = ""
                    rowse("FOLIO_DOCTO") = Folio
                    CMD = New SqlCommand("", cnl)
                    CMD.Transaction = Trans

                    For filas = 0 To dt.Columns.Count - 1

                        If dt.Columns(filas).ColumnName <> "FLAG" And dt.Columns(filas).ColumnName <> "EXISTENCIA" And dt.Columns(filas).ColumnName <> "TIPO" Then
                            If dt.Columns(filas).ColumnName = "FOLIO" Then
                                paraminv = paraminv + Folio.ToString
                            ElseIf dt.Columns(filas).DataType = Type.GetType("System.String") Then
                                paraminv = paraminv & "@p" & filas & ","
                                CMD.Parameters.AddWithValue("@p" & filas, rowse(filas).ToString)
                            ElseIf dt.Columns(filas).DataType = Type.GetType("System.DateTime") Then
                                Fe = rowse(filas)

                                If Len(Fe) > 10 Then
                                Else
                                    Fe = Mid(Fe, 7, 4) + Mid(Fe, 4, 2) + Mid(Fe, 1, 2)
                                End If
                                paraminv = paraminv & "'" & Fe & "',"
                            ElseIf dt.Columns(filas).DataType = Type.GetType("System.Boolean") Then
                                If rowse(filas) = True Then
                                    paraminv = paraminv & "1 ,"
                                Else
                                    paraminv = paraminv & "0 ,"
                                End If
                            Else
                                paraminv = paraminv & rowse(filas).ToString & ","
                            End If
                        End If

                    Next
                    paraminv = paraminv.Substring(0, paraminv.Length - 1)

                    filasminv = "Insert into MINV (" & querytablaminv & ") VALUES (" & paraminv & ")"


                    CMD.CommandText = filasminv
                    resminv = CMD.ExecuteNonQuery
                    cantidadh = Math.Abs(rowse.Item("CANTIDAD"))
                    TotalCostos = TotalCostos + (rowse.Item("COSTO") * cantidadh)
                    Codigoh = rowse("CODIGO")

                    ' Compra values the line at cost and Venta at price. Fe holds the text of the
                    ' last date column formatted for the INSERT.
                    If Compra Then
                        Monto = cantidadh * rowse("COSTO")
                    ElseIf Venta Then
                        Monto = cantidadh * rowse("PRECIO")
                    End If

                    ' Compra lowers the purchase accumulators and Venta raises the sales
                    ' accumulators. With neither, querys2 is empty and only stock changes.
                    If Compra Then
                        querys2 = ",CMPAS_ACUMULADAS_CANT=CMPAS_ACUMULADAS_CANT - " & cantidadh & ", CMPAS_ACUMULADAS_MONTO = CMPAS_ACUMULADAS_MONTO - " & Monto & ", FECHA_ULT_CMPA='" & Fe & "' "
                    ElseIf Venta Then
                        querys2 = ",VTAS_ACUMULADAS_CANT=VTAS_ACUMULADAS_CANT + " & cantidadh & ", VTAS_ACUMULADAS_MONTO=VTAS_ACUMULADAS_MONTO +" & Monto & ", FECHA_ULT_VTA='" & Fe & "' "
                    End If

                    If rowse("TIPO") <> "S" Then
                        filasminv = "Update Inventario set Existencia = Existencia - " & cantidadh & ", SINCRONIZAREXIST=1 " & querys2 & " WHERE CODIGO=@Codigo"

                        CMD = New SqlCommand(filasminv, cnl)
                        CMD.Transaction = Trans
                        CMD.Parameters.AddWithValue("@Codigo", TextoSQL(Codigoh))
                        CMD.ExecuteNonQuery()
                    End If


                    'Actualizar Lotes
                    FC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "LOTES", False)
                    ' With LOTES on, the exit is taken from the code's lots in order of FECHA then
                    ' ID. With lots of 3 and 5 pending, taking 4 empties the first and leaves 4 in
                    ' the second.
                    If FC Then
                        dtLotes = New DataTable
                        cmdLotes = New SqlCommand("Select ID, PENDIENTES FROM LOTES where CODIGO=@Codigo ORDER BY FECHA ASC, ID ASC", cnl)
                        cmdLotes.Transaction = Trans
                        cmdLotes.Parameters.AddWithValue("@Codigo", TextoSQL(Codigoh))
                        daLotes = New SqlDataAdapter(cmdLotes)
                        daLotes.Fill(dtLotes)
                        Dim Saca As Double = cantidadh
                        Dim cmdl As New SqlCommand

                        For Each rowl As DataRow In dtLotes.Rows
                            If Saca >= rowl.Item("PENDIENTES") Then

                                cmdl = New SqlCommand("UPDATE LOTES SET PENDIENTES=0 WHERE ID=" & rowl.Item("ID"), cnl)
                                cmdl.Transaction = Trans
                                resminv = cmdl.ExecuteNonQuery
                                Saca = Saca - rowl.Item("PENDIENTES")
                            Else


                                cmdl = New SqlCommand("UPDATE LOTES SET PENDIENTES=PENDIENTES - " & Saca & " WHERE ID=" & rowl.Item("ID"), cnl)
                                cmdl.Transaction = Trans
                                resminv = cmdl.ExecuteNonQuery
                                Saca = 0
                            End If
                            ' The loop stops once the quantity is used up. Any amount beyond the
                            ' pending lots is not recorded anywhere.
                            If Saca = 0 Then Exit For
                        Next

                    End If

                    ' PEPS layers are consumed after the INSERT so that RestaCapas links
                    ' DETALLE_CAPAS to this row's MINV ID.
                    If varPEPS = True Then
                        RestaCapas(cnl, Trans, Codigoh, cantidadh)
                    End If


                Next

                ' The supplier total drops by the cost of all rows, using the supplier of the last
                ' row.
                If Compra Then
                    'ACTUALIZAR PROVEEDOR
                    filasminv = "Update PROVEEDORES SET CPAS_ACUMULADAS=CPAS_ACUMULADAS - " & TotalCostos & ", FECHA_ULT_CMPA='" & _
                                Fe & "' WHERE CLAVE=@Clave"

                    CMD = New SqlCommand(filasminv, cnl)
                    CMD.Transaction = Trans
                    CMD.Parameters.AddWithValue("@Clave", TextoSQL(Proveedor))
                    resminv = CMD.ExecuteNonQuery
                End If

                ' The customer total rises by TotalCostos, the cost of all rows rather than the
                ' price, using the customer of the last row.
                If Venta Then

                    filasminv = "Update CLIENTES SET VTAS_ACUMULADAS=VTAS_ACUMULADAS + " & TotalCostos & ", FECHA_ULT_VTA='" & Fe & "' WHERE CLAVE=@Clave"

                    CMD = New SqlCommand(filasminv, cnl)
                    CMD.Transaction = Trans
                    CMD.Parameters.AddWithValue("@Clave", TextoSQL(Cliente))
                    resminv = CMD.ExecuteNonQuery
                End If

                Contador = 1

            End If

        End If

        Return Contador

    End Function
    ''' <summary>
    ''' Writes every dtInsumo row as an exit in the caller's transaction. Stock is checked per
    ''' warehouse in Existencias using BOD_ORIGEN, but it is lowered in INVENTARIO. There are no
    ''' lots, PEPS layers or supplier and customer totals. It returns 1 when written and 0 on a
    ''' shortage or when AFECTAINVE is off.
    ''' </summary>
    Public Function SalidaInsumo(ByVal Fecha As Date, ByVal Folio As Long, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, _
                        ByVal SacarconCostoPromedio As Boolean, Optional ByVal Compra As Boolean = False, _
                        Optional ByVal Venta As Boolean = False) As Long

        Dim cantidadh As Double
        Dim TotalCostos As Double
        Dim Faltantes As Boolean
        Dim querytablaminv As String
        Dim Fe As String
        Dim Cliente As String
        Dim Codigoh As String
        Dim CMD As SqlCommand
        Dim Tipo_Docto As String
        Dim rowse As DataRow
        Dim existencia As Double
        Dim filas As Integer
        Dim Proveedor As String

        Dim rd As SqlDataReader
        Dim resminv As Integer

        Dim Contador As Long = 0

        Dim Afecta As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTAINVE", True)
        If Afecta = False Then
        Else

            Dim cods As String
            Dim filasminv As String
            Dim paraminv As String
            Dim TD As String
            Dim Monto As Double
            Dim CMDc As SqlCommand
            Dim P_IEPS, P_IVA As Double
            Dim rc As SqlDataReader
            Dim qryc As String

            'Hay que costear los items que son salida y hacer un solo costo para cada uno

            If gloPromedio Then
                cods = "COSTO_PROM" 'Si esta programado el promedio por parametro se toma el spiedido desde el servidor
            Else
                cods = "CTO_PIVOTE"
            End If

            SacarconCostoPromedio = True

            For filas = 0 To dtInsumo.Columns.Count - 1
                If dtInsumo.Columns(filas).ColumnName <> "FLAG" And dtInsumo.Columns(filas).ColumnName <> "EXISTENCIA" And dtInsumo.Columns(filas).ColumnName <> "TIPO" Then
                    querytablaminv = querytablaminv + dtInsumo.Columns(filas).ColumnName + ","
                End If
            Next

            querytablaminv = querytablaminv.Substring(0, querytablaminv.Length - 1)

            'VALIDAR EXISTENCIAS POR BODEGA
            For Each rowse In dtInsumo.Rows

                TD = rowse("TD")

                If rowse("TIPO") <> "S" Then
                    If Not varPermitirNegativos Then

                        ' A code with no Existencias row for that warehouse counts as stock 0.
                        CMD = New SqlCommand("Select Existencia from Existencias where Codigo=@Codigo and BODEGA=@Bodega", cnl)
                        CMD.Transaction = Trans
                        CMD.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                        CMD.Parameters.AddWithValue("@Bodega", TextoSQL(rowse("BOD_ORIGEN")))
                        rd = CMD.ExecuteReader
                        rd.Read()
                        If Not rd.HasRows Then
                            existencia = 0
                        Else
                            existencia = rd("Existencia")
                        End If

                        cantidadh = Math.Abs(rowse("CANTIDAD"))
                        Tipo_Docto = rowse("TIPO_DOCTO")
                        Folio = rowse("FOLIO_DOCTO")

                        If existencia < cantidadh Then
                            rowse("FLAG") = True
                            MsgBox("piojo")
                            Faltantes = True
                        End If
                        rd.Close()

                    End If
                End If

            Next

            If Faltantes Then

                For Each rowse In dtInsumo.Rows
                    If rowse("FLAG") = True Then
                        MsgBox("No existe el inventario suficiente para el producto " & rowse("CODIGO"))
                    End If
                Next

            Else

                For Each rowse In dtInsumo.Rows

                    Cliente = rowse("CLIENTE")
                    Proveedor = rowse("PROVEEDOR")

                    ' Costs are recomputed for every row except Tipo "E", with no PEPS exception,
                    ' from COSTO_PROM or CTO_PIVOTE less IVA.
                    If SacarconCostoPromedio Then

                        If rowse("TIPO") = "E" Then
                            'No se actualiza el costo
                        Else

                            If rowse("TIPO") <> "S" Then
                                qryc = "Select " & cods & ", P_IEPS, P_IVA FROM INVENTARIO where codigo=@Codigo"
                            Else
                                qryc = "Select CTO_PIVOTE, P_IEPS, P_IVA FROM INVENTARIO where codigo=@Codigo"
                            End If

                            CMDc = New SqlCommand(qryc, cnl)
                            CMDc.Transaction = Trans
                            CMDc.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                            rc = CMDc.ExecuteReader
                            rc.Read()
                            If cods = "CTO_PIVOTE" Then
                                P_IEPS = rc("P_IEPS")
                                P_IVA = rc("P_IVA")
                                rowse("COSTO") = CostoSinImpuestos(rc(0), P_IEPS, P_IVA)
                                rc.Close()
                            Else

                                P_IEPS = rc("P_IEPS")
                                P_IVA = rc("P_IVA")
                                rowse("COSTO") = CostoSinImpuestos(rc(0), P_IEPS, P_IVA)
                                rc.Close()

                            End If

                        End If

                    End If

                    paraminv = ""
                    rowse("FOLIO_DOCTO") = Folio
                    CMD = New SqlCommand("", cnl)
                    CMD.Transaction = Trans

                    For filas = 0 To dtInsumo.Columns.Count - 1

                        If dtInsumo.Columns(filas).ColumnName <> "FLAG" And dtInsumo.Columns(filas).ColumnName <> "EXISTENCIA" And dtInsumo.Columns(filas).ColumnName <> "TIPO" Then
                            If dtInsumo.Columns(filas).ColumnName = "FOLIO" Then
                                paraminv = paraminv + Folio.ToString
                            ElseIf dtInsumo.Columns(filas).DataType = Type.GetType("System.String") Then
                                paraminv = paraminv & "@p" & filas & ","
                                CMD.Parameters.AddWithValue("@p" & filas, rowse(filas).ToString)
                            ElseIf dtInsumo.Columns(filas).DataType = Type.GetType("System.DateTime") Then
                                Fe = rowse(filas)

                                If Len(Fe) > 10 Then
                                Else
                                    Fe = Mid(Fe, 7, 4) + Mid(Fe, 4, 2) + Mid(Fe, 1, 2)
                                End If
                                paraminv = paraminv & "'" & Fe & "',"
                            ElseIf dtInsumo.Columns(filas).DataType = Type.GetType("System.Boolean") Then
                                If rowse(filas) = True Then
                                    paraminv = paraminv & "1 ,"
                                Else
                                    paraminv = paraminv & "0 ,"
                                End If
                            Else
                                paraminv = paraminv & rowse(filas).ToString & ","
                            End If
                        End If

                    Next
                    paraminv = paraminv.Substring(0, paraminv.Length - 1)

                    filasminv = "Insert into MINV (" & querytablaminv & ") VALUES (" & paraminv & ")"


                    CMD.CommandText = filasminv
                    resminv = CMD.ExecuteNonQuery
                    cantidadh = Math.Abs(rowse.Item("CANTIDAD"))
                    TotalCostos = TotalCostos + (rowse.Item("COSTO") * cantidadh)
                    Codigoh = rowse("CODIGO")

                    If Compra Then
                        Monto = cantidadh * rowse("COSTO")
                    ElseIf Venta Then
                        Monto = cantidadh * rowse("PRECIO")
                    End If


                    ' Rows of Tipo "S" are recorded but never lower INVENTARIO.Existencia.
                    If rowse("TIPO") <> "S" Then
                        filasminv = "Update Inventario set Existencia = Existencia - " & cantidadh & ", SINCRONIZAREXIST=1  WHERE CODIGO=@Codigo"

                        CMD = New SqlCommand(filasminv, cnl)
                        CMD.Transaction = Trans
                        CMD.Parameters.AddWithValue("@Codigo", TextoSQL(Codigoh))
                        CMD.ExecuteNonQuery()
                    End If

                Next

                Contador = 1

            End If

        End If

        Return Contador

    End Function
    ''' <summary>
    ''' Runs any statement inside the caller's transaction and returns the rows affected. With DEBUG
    ''' on, the text is first appended to Debug.txt.
    ''' </summary>
    Public Function EjecutaSQLAtomico(ByVal Query As String, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As Long

        Dim cmdInv As SqlCommand

        Dim Contador As Long

        cmdInv = New SqlCommand(Query, cnl)
        cmdInv.Transaction = Trans
        Dim varDEBUG As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DEBUG", False)
        If varDEBUG = True Then
            EscribeDebug(Query)
        End If
        Contador = cmdInv.ExecuteNonQuery

        Return Contador

    End Function
    ''' <summary>
    ''' Writes every dt row as an entry within the caller's transaction. Each row is inserted into
    ''' MINV, then INVENTARIO gets its stock, last cost, average cost and purchase or sale totals.
    ''' With LOTES on, a lot is created for the row. Supplier or customer totals follow, and it
    ''' returns 1, or 0 when AFECTAINVE is off.
    ''' </summary>
    Public Function EntradaAtomica(ByVal Fecha As Date, ByVal Folio As Long, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, Optional ByVal Compra As Boolean = False, Optional ByVal Venta As Boolean = False) As Integer

        Dim Cliente As String
        Dim Proveedor As String
        Dim querytablaminv As String
        Dim PromedioFinal As Double
        Dim Fe As String
        Dim CMD As SqlCommand
        Dim varDEBUG As Boolean
        Dim rowse As DataRow
        Dim Resultado As Integer = 0

        Dim Afecta As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AFECTAINVE", True)

        Dim TotalCostoAcum As Double
        Dim filas As Integer
        Dim resminv As Integer
        Dim filasminv As String
        Dim paraminv As String
        Dim costoexist, CostoFinal, Existexist, CanAbs As Double
        Dim querypromita As String
        Dim queryprom As String
        Dim fec2 As String
        Dim varLotes As Boolean
        Dim cmdpromita As SqlCommand
        Dim P_IEPS, P_IVA As Double
        Dim rdpromita As SqlDataReader
        Dim cmdlast As SqlCommand
        Dim Piepss, Pivaa As Double
        Dim rdlast As SqlDataReader

        If Afecta = False Then
        Else
            varDEBUG = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DEBUG", False)

            For filas = 0 To dt.Columns.Count - 1
                If dt.Columns(filas).ColumnName <> "FLAG" And dt.Columns(filas).ColumnName <> "EXISTENCIA" And dt.Columns(filas).ColumnName <> "TIPO" Then
                    querytablaminv = querytablaminv + dt.Columns(filas).ColumnName + ","
                End If
            Next

            querytablaminv = querytablaminv.Substring(0, querytablaminv.Length - 1)

            TotalCostoAcum = 0

            For Each rowse In dt.Rows

                paraminv = ""

                Cliente = rowse("CLIENTE")
                Proveedor = rowse("PROVEEDOR")
                CMD = New SqlCommand("", cnl)
                CMD.Transaction = Trans

                For filas = 0 To dt.Columns.Count - 1

                    If dt.Columns(filas).ColumnName <> "FLAG" And dt.Columns(filas).ColumnName <> "EXISTENCIA" And dt.Columns(filas).ColumnName <> "TIPO" Then

                        If dt.Columns(filas).ColumnName = "FOLIO" Then
                            paraminv = paraminv + Folio.ToString
                        ElseIf dt.Columns(filas).DataType = Type.GetType("System.String") Then
                            paraminv = paraminv & "@p" & filas & ","
                            CMD.Parameters.AddWithValue("@p" & filas, rowse(filas).ToString)
                        ElseIf dt.Columns(filas).DataType = Type.GetType("System.DateTime") Then
                            Fe = rowse(filas)

                            If Len(Fe) > 10 Then
                            Else
                                Fe = Mid(Fe, 7, 4) + Mid(Fe, 4, 2) + Mid(Fe, 1, 2)
                            End If
                            paraminv = paraminv & "'" & Fe & "',"
                        ElseIf dt.Columns(filas).DataType = Type.GetType("System.Boolean") Then
                            If rowse(filas) = True Then
                                paraminv = paraminv & "1 ,"
                            Else
                                paraminv = paraminv & "0 ,"
                            End If
                        Else
                            paraminv = paraminv & rowse(filas).ToString & ","


                        End If

                    End If
                Next
                paraminv = paraminv.Substring(0, paraminv.Length - 1)

                filasminv = "Insert into MINV (" & querytablaminv & ") VALUES (" & paraminv & ")"

                If varDEBUG = True Then
                    EscribeDebug(filasminv)
                End If

                CMD.CommandText = filasminv
                resminv = CMD.ExecuteNonQuery

                queryprom = ""
                fec2 = Fecha.ToString("yyyyMMdd")
                ' Cost and stock updates run only when the INSERT affected exactly one row.
                If resminv = 1 Then

                    If vCostoPromedio = True Then

                        'Traemos exitencia y costo del producto
                        querypromita = "Select EXISTENCIA, COSTO_PROM, P_IEPS, P_IVA FROM INVENTARIO where codigo=@Codigo"
                        cmdpromita = New SqlCommand(querypromita, cnl)
                        cmdpromita.Transaction = Trans
                        cmdpromita.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                        rdpromita = cmdpromita.ExecuteReader()
                        rdpromita.Read()

                        Existexist = rdpromita("EXISTENCIA")
                        costoexist = rdpromita("COSTO_PROM")
                        P_IVA = rdpromita("P_IVA")
                        P_IEPS = rdpromita("P_IEPS")

                        CanAbs = rowse("CANTIDAD")
                        ' Unlike EntradaConversion, both taxes are added back: cost 100 with IEPS
                        ' 8 and IVA 16 gives 108 * 1.16 = 125.28, which is then averaged with the
                        ' existing stock.
                        CostoFinal = rowse("COSTO") * (1 + (P_IEPS / 100)) * (1 + (P_IVA / 100))
                        rdpromita.Close()
                        cmdpromita = Nothing


                        ' Negative stock is treated as zero, so the average becomes the new cost
                        ' alone. If stock plus quantity is 0, the average is 0.
                        If Existexist < 0 Then
                            Existexist = 0
                        End If

                        If (Existexist + CanAbs) <> 0.0 Then
                            PromedioFinal = ((Existexist * costoexist) + (CanAbs * CostoFinal)) / (Existexist + CanAbs)
                            PromedioFinal = PromedioFinal
                        Else
                            PromedioFinal = 0.0
                        End If

                    End If

                    queryprom = ""

                    If vUltimoCosto = True Then
                        querypromita = "Select P_IEPS, P_IVA FROM INVENTARIO where codigo=@Codigo"
                        cmdlast = New SqlCommand(querypromita, cnl)
                        cmdlast.Transaction = Trans
                        cmdlast.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                        rdlast = cmdlast.ExecuteReader()
                        rdlast.Read()
                        Pivaa = rdlast("P_IVA")
                        Piepss = rdlast("P_IEPS")
                        rdlast.Close()
                        cmdlast = Nothing

                        ' Last cost gets the same two tax factors as the average, 100 becoming
                        ' 125.28 in the example above.
                        queryprom = " Ult_Costo = " & rowse("COSTO") * (1 + (Piepss / 100)) * (1 + (Pivaa / 100)) & ", "

                    End If


                    If vCostoPromedio Then
                        queryprom = queryprom & "COSTO_PROM = " & PromedioFinal & ", "
                    End If


                    ' Compra raises the purchase quantity and amount and sets the last purchase
                    ' date from Fecha. Venta lowers the sales quantity and amount by price times
                    ' quantity.
                    If Compra = True Then
                        queryprom = queryprom & " fecha_ult_cmpa='" & fec2 & "', CMPAS_ACUMULADAS_CANT=CMPAS_ACUMULADAS_CANT + " & rowse("CANTIDAD") & ", CMPAS_ACUMULADAS_MONTO = CMPAS_ACUMULADAS_MONTO + " & rowse("COSTO") * rowse("CANTIDAD") & ", "
                    ElseIf Venta = True Then
                        queryprom = queryprom & " VTAS_ACUMULADAS_CANT=VTAS_ACUMULADAS_CANT - " & rowse("CANTIDAD") & ", VTAS_ACUMULADAS_MONTO=VTAS_ACUMULADAS_MONTO - " & rowse("PRECIO") * rowse("CANTIDAD") & ", "
                    End If

                    ' Stock grows by the signed quantity. All the SET clauses are concatenated as
                    ' text, so numbers follow the current culture format.
                    queryprom = queryprom & " Existencia = EXISTENCIA + " & rowse("CANTIDAD") & ", SINCRONIZAREXIST=1 "

                    If rowse("TIPO") <> "S" Then
                        filasminv = "Update Inventario set " & queryprom & " WHERE CODIGO=@Codigo"

                        If varDEBUG = True Then
                            EscribeDebug(filasminv)
                        End If

                        CMD = New SqlCommand(filasminv, cnl)
                        CMD.Transaction = Trans
                        CMD.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                        resminv = CMD.ExecuteNonQuery
                    End If

                    'Actualizar lotes'
                    varLotes = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "LOTES", False)
                    If varLotes Then
                        Dim FechaCadu As Date
                        ' LOTE and CADUCIDAD come from the section of Lote.ini named after the
                        ' code, with "" and the current time as defaults. The lot's FECHA is also
                        ' set to the expiry date.
                        Dim Folio2 As String = ObtenerDatosIni(AppPath() & "\Lote.ini", rowse("CODIGO"), "LOTE", "")
                        FechaCadu = ObtenerDatosIni(AppPath() & "\Lote.ini", rowse("CODIGO"), "CADUCIDAD", Date.Now)
                        Dim Fcad As String = FechaCadu.ToString("yyyyMMdd")
                        Dim FechaLote As String = FechaCadu.ToString("yyyyMMdd")
                        filasminv = "INSERT INTO LOTES(CODIGO, CANTIDAD, LOTE, CADUCIDAD, PENDIENTES, FECHA) VALUES (@Codigo, " & rowse("CANTIDAD") & ",@Lote,'" & Fcad & "'," & rowse("CANTIDAD") & ",'" & FechaLote & "')"
                        CMD = New SqlCommand(filasminv, cnl)
                        CMD.Transaction = Trans
                        CMD.Parameters.AddWithValue("@Codigo", TextoSQL(rowse("CODIGO")))
                        CMD.Parameters.AddWithValue("@Lote", TextoSQL(Folio2))
                        resminv = CMD.ExecuteNonQuery

                    End If

                    ' TotalCostoAcum is the sum of cost times quantity over the rows whose INSERT
                    ' succeeded.
                    TotalCostoAcum = TotalCostoAcum + (rowse("COSTO") * rowse("CANTIDAD"))
                End If

            Next

            ' The supplier total rises by the accumulated cost, using the supplier of the last
            ' row.
            If Compra Then
                filasminv = "Update PROVEEDORES SET CPAS_ACUMULADAS=CPAS_ACUMULADAS + " & TotalCostoAcum & " WHERE CLAVE=@Clave"

                If varDEBUG = True Then
                    EscribeDebug(filasminv)
                End If

                CMD = New SqlCommand(filasminv, cnl)
                CMD.Transaction = Trans
                CMD.Parameters.AddWithValue("@Clave", TextoSQL(Proveedor))
                resminv = CMD.ExecuteNonQuery
            End If

            If Venta Then

                ' The customer total drops by the accumulated cost, using the customer of the last
                ' row.
                filasminv = "Update CLIENTES SET VTAS_ACUMULADAS=VTAS_ACUMULADAS - " & TotalCostoAcum & " WHERE CLAVE=@Clave"

                If varDEBUG = True Then
                    EscribeDebug(filasminv)
                End If

                CMD = New SqlCommand(filasminv, cnl)
                CMD.Transaction = Trans
                CMD.Parameters.AddWithValue("@Clave", TextoSQL(Cliente))
                resminv = CMD.ExecuteNonQuery
            End If

            Resultado = 1

        End If

        Return Resultado

    End Function
    ''' <summary>
    ''' Appends one line to Debug.txt in the program folder. With append mode, StreamWriter creates
    ''' the file when it does not exist.
    ''' </summary>
    Private Sub EscribeDebug(ByVal Texto As String)
        Dim Path As String = AppPath() & "\Debug.txt"
        Dim sw As New IO.StreamWriter(Path, True)
        sw.WriteLine(Texto)
        sw.Close()
    End Sub
    ''' <summary>
    ''' Adds Cantidad to the code's total stock and to its row in Existencias for the warehouse,
    ''' inserting that row when absent. It uses no transaction and returns the rows affected by the
    ''' warehouse statement.
    ''' </summary>
    Private Function AfectaInventarioPos(ByVal Codigo As String, ByVal Cantidad As Double, ByVal Bodega As String, ByVal cnl As SqlConnection) As Integer

        Dim Indicador As Integer
        Dim CMDExistencia As SqlCommand
        Dim qryExistencia As String
        Dim CMD As SqlCommand
        Dim RD As SqlDataReader
        Dim Query As String

        qryExistencia = "Update Inventario set Existencia = Existencia + " & Cantidad & ", SINCRONIZAREXIST=1 Where Codigo=@Codigo"
        CMDExistencia = New SqlCommand(qryExistencia, cnl)
        CMDExistencia.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        Indicador = CMDExistencia.ExecuteNonQuery()

        Query = "Select * from Existencias where codigo=@Codigo and Bodega=@Bodega"
        CMD = New SqlCommand(Query, cnl)
        CMD.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        CMD.Parameters.AddWithValue("@Bodega", TextoSQL(Bodega))
        RD = CMD.ExecuteReader

        If RD.HasRows Then
            Query = "Update Existencias set Existencia=Existencia + " & Cantidad & " where Bodega=@Bodega and Codigo=@Codigo"

        Else
            Query = "Insert into Existencias (CODIGO, BODEGA, EXISTENCIA) values (@Codigo,@Bodega," & Cantidad & ")"

        End If

        RD.Close()
        CMDExistencia = New SqlCommand(Query, cnl)
        CMDExistencia.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        CMDExistencia.Parameters.AddWithValue("@Bodega", TextoSQL(Bodega))
        Indicador = CMDExistencia.ExecuteNonQuery
        'Aqui hacemos el update de existencias
        Return Indicador

    End Function
    ''' <summary>
    ''' Mirror of AfectaInventarioPos: subtracts Cantidad from the total stock and from the
    ''' warehouse row, and a missing warehouse row is created with -Cantidad.
    ''' </summary>
    Private Function AfectaInventarioNeg(ByVal Codigo As String, ByVal Cantidad As Double, ByVal Bodega As String, ByVal cnl As SqlConnection) As Integer

        Dim Indicador As Integer
        Dim CMDExistencia As SqlCommand
        Dim qryExistencia As String
        Dim CMD As SqlCommand
        Dim RD As SqlDataReader
        Dim Query As String

        qryExistencia = "Update Inventario set Existencia = Existencia - " & Cantidad & ", SINCRONIZAREXIST=1 Where Codigo=@Codigo"
        CMDExistencia = New SqlCommand(qryExistencia, cnl)
        CMDExistencia.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        Indicador = CMDExistencia.ExecuteNonQuery()

        Query = "Select * from Existencias where codigo=@Codigo and Bodega=@Bodega"
        CMD = New SqlCommand(Query, cnl)
        CMD.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        CMD.Parameters.AddWithValue("@Bodega", TextoSQL(Bodega))
        RD = CMD.ExecuteReader

        If RD.HasRows Then
            Query = "Update Existencias set Existencia=Existencia - " & Cantidad & " where Bodega=@Bodega and Codigo=@Codigo"

        Else
            Query = "Insert into Existencias (CODIGO, BODEGA, EXISTENCIA) values (@Codigo,@Bodega," & -Cantidad & ")"

        End If

        RD.Close()
        CMDExistencia = New SqlCommand(Query, cnl)
        CMDExistencia.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        CMDExistencia.Parameters.AddWithValue("@Bodega", TextoSQL(Bodega))
        Indicador = CMDExistencia.ExecuteNonQuery
        'Aqui hacemos el update de existencias
        Return Indicador

    End Function
    ''' <summary>
    ''' Weighted average cost over every MINV row of the code, with PENDXCOSTEAR as the weight: 4 at
    ''' 10 and 6 at 15 give (40 + 90) / 10 = 13. With no pending quantity, the Double division
    ''' yields NaN.
    ''' </summary>
    Private Function Costeo(ByVal Codigo As String, ByVal cnl As SqlConnection) As Double

        Dim Pendiente, PendPorCosto As Double
        Dim query As String
        query = "Select PENDXCOSTEAR, COSTO from MINV where codigo=@Codigo"
        Dim rd As SqlDataReader
        Dim CMD As New SqlCommand(query, cnl)
        CMD.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))

        rd = CMD.ExecuteReader
        While rd.Read

            Pendiente = Pendiente + rd(0)
            PendPorCosto = PendPorCosto + (rd(0) * rd(1))

        End While

        rd.Close()

        Return PendPorCosto / Pendiente

    End Function
    ''' <summary>
    ''' Moves Cantidad between two warehouses in Existencias only, leaving INVENTARIO.Existencia as
    ''' it is. Each side is updated, or inserted when missing. It returns the sum of affected rows,
    ''' normally 2, or 0 when the connection cannot be opened.
    ''' </summary>
    Public Function Traspasa(ByVal Codigo As String, ByVal Cantidad As Double, ByVal BodegaOrigen As String, ByVal BodegaDestino As String) As Integer

        Dim CEX As New clsConexiones.clsConexiones
        Dim CMDExistencia As SqlCommand
        Dim cnl As New SqlConnection
        Dim rd As SqlDataReader
        Dim Indicador As Integer

        If CEX.Conexion(cnl) = False Then
            Exit Function
        End If

        Dim qryExistencia As String
        Dim CMD = New SqlCommand

        qryExistencia = "Select * from Existencias where codigo=@Codigo and Bodega=@Bodega"
        CMD = New SqlCommand(qryExistencia, cnl)
        CMD.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        CMD.Parameters.AddWithValue("@Bodega", TextoSQL(BodegaOrigen))
        rd = CMD.ExecuteReader

        If rd.HasRows Then
            qryExistencia = "Update Existencias set Existencia=Existencia - " & Cantidad & " where Bodega=@Bodega and Codigo=@Codigo"

        Else
            qryExistencia = "Insert into Existencias (CODIGO, BODEGA, EXISTENCIA) values (@Codigo,@Bodega," & -Cantidad & ")"

        End If

        rd.Close()
        CMDExistencia = New SqlCommand(qryExistencia, cnl)
        CMDExistencia.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        CMDExistencia.Parameters.AddWithValue("@Bodega", TextoSQL(BodegaOrigen))
        Indicador = CMDExistencia.ExecuteNonQuery

        'BODEGA DESTINO

        qryExistencia = "Select * from Existencias where codigo=@Codigo and Bodega=@Bodega"
        CMD = New SqlCommand(qryExistencia, cnl)
        CMD.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        CMD.Parameters.AddWithValue("@Bodega", TextoSQL(BodegaDestino))
        rd = CMD.ExecuteReader

        If rd.HasRows Then
            qryExistencia = "Update Existencias set Existencia=Existencia + " & Cantidad & " where Bodega=@Bodega and Codigo=@Codigo"

        Else
            qryExistencia = "Insert into Existencias (CODIGO, BODEGA, EXISTENCIA) values (@Codigo,@Bodega," & Cantidad & ")"

        End If

        rd.Close()
        CMDExistencia = New SqlCommand(qryExistencia, cnl)

        CMDExistencia = New SqlCommand(qryExistencia, cnl)
        CMDExistencia.Parameters.AddWithValue("@Codigo", TextoSQL(Codigo))
        CMDExistencia.Parameters.AddWithValue("@Bodega", TextoSQL(BodegaDestino))
        Indicador += CMDExistencia.ExecuteNonQuery
        'Aqui hacemos el update de existencias


        cnl.Close()

        Return Indicador

    End Function
    ''' <summary>
    ''' Calls DatosINI on every construction, including the nested instances that GrabaEntrada and
    ''' GrabaSalida create.
    ''' </summary>
    Public Sub New()
        DatosINI()

    End Sub
    ''' <summary>
    ''' Records the component entry of a package opening as its own committed transaction. It adds
    ''' one "ES" row under the ENTCONV document through AddPartida, saves a DOCTOS header with one
    ''' line, and applies it with EntradaAtomica. It returns False on a connection failure or an
    ''' exception, after rolling back.
    ''' </summary>
    Private Function GrabaEntrada(ByVal Folio As Long, ByVal Usuario As String, ByVal Codigo As String, ByVal Cantidad As Double, ByVal Costo As Double) As Boolean

        Dim Inventario As Boolean = True
        Dim VentaMostrador As Boolean
        VentaMostrador = False
        Dim CEX As New clsConexiones.clsConexiones
        Dim cnl As New SqlConnection
        Dim resultado As Boolean = False
        Dim Trans As SqlTransaction
        Dim contador As Integer

        If CEX.Conexion(cnl) = False Then

        Else

            Trans = cnl.BeginTransaction("COMPRA")

            Try

                '---TD, Codigo, Cantidad, Costo, Precio, Fecha, Cliente, Proveedor, Usuario, Vendedor, Documento, Folio, Suma, Resta, BodOrigen
                Dim objMinv As New clsMinv
                ' Entry mode with both cost flags on, so EntradaAtomica recomputes COSTO_PROM and
                ' Ult_Costo for the component.
                objMinv.Inicializa(Inventario, VentaMostrador)
                objMinv.CostoPromedio = True
                objMinv.UltimoCosto = True

                ' The folio read from DEF_DOCTOS is passed to
                ' clsConexiones.IncrementaFolioAtomico, and its return value becomes the
                ' document's folio.
                Folio = CEX.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.Inventarios, "ENTCONV", Folio, cnl, Trans)

                ' Going through AddPartida means the Conf.ini flags apply here too, so CARNES
                ' redirection or INSUMO consumption can add or change rows.
                objMinv.AddPartida("ES", Codigo, Cantidad, Costo, 0, DameFechaPOS(), "", "", Usuario, "", "ENTCONV", Folio, Inventario, VentaMostrador, "MATRIZ", "")

                'GRABAR DOCUMENTO'

                Dim clsO As New clsCrearTablas.clsCrearTablas
                Dim dtD, dtT As DataTable
                Dim dr, drp As DataRow
                dtD = clsO.DoctosCabeza
                dr = dtD.NewRow
                dr("FECHA") = Date.Now
                dr("DOCUMENTO") = "ENTCONV"
                dr("FOLIO") = Folio

                dr("USUARIO") = Usuario
                dr("STATUS") = "A"
                ' The header total is unit cost times quantity, which matches the single detail
                ' line below.
                dr("TOTAL") = Costo * Cantidad


                dr("OBSERVACIONES") = "Entrada por autoconversión"
                dr("BODEGAORIGEN") = ""
                dr("BODEGADESTINO") = ""

                dtD.Rows.Add(dr)

                dtT = clsO.DoctosPart
                For contador = 0 To 0
                    drp = dtT.NewRow
                    drp("IDDOCTO") = 0
                    drp("NUM_PARTIDA") = contador + 1
                    drp("UMEDIDA") = "PZA"
                    drp("CODIGO") = Codigo
                    drp("CANTIDAD") = Cantidad
                    drp("COSTO") = Costo
                    drp("TOTAL") = Costo * Cantidad
                    dtT.Rows.Add(drp)
                Next

                Dim Con As New clsDocto.clsDocto
                Dim resg As Integer
                resg = Con.GrabaDoctoAtomico(dtD, dtT, "DOCTOS", cnl, Trans)

                If Inventario = True Then
                    ' Inventario is fixed True, so only the entry path runs here.
                    objMinv.EntradaAtomica(DateTime.Now, Folio, cnl, Trans, False, False)
                ElseIf VentaMostrador = True Then
                    objMinv.SalidaAtomica(DateTime.Now, Folio, cnl, Trans, False, True, False)
                End If

                Trans.Commit()

            Catch ex As Exception
                Try
                    Trans.Rollback()
                    cnl.Close()
                    Mensaje.Mensaje("Error al registrar el movimiento." & vbCrLf & ex.Message, "", True, False, True)
                    Return resultado
                Catch ex2 As Exception
                    Mensaje.Mensaje("Error al registrar el movimiento." & vbCrLf & ex.Message, "", True, False, True)
                    Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                    Console.WriteLine("  Message: {0}", ex2.Message)
                    cnl.Close()
                    Return resultado
                End Try
            End Try

            cnl.Close()

            resultado = True

        End If

        Return resultado

    End Function
    ''' <summary>
    ''' Records the package exit of an opening as its own committed transaction. It adds one "ES"
    ''' row under SALCONV through AddPartida, saves a DOCTOS header with one line, and applies it
    ''' with SalidaAtomica. It returns False on a connection failure or an exception, after rolling
    ''' back.
    ''' </summary>
    Private Function GrabaSalida(ByVal Folio As Long, ByVal Usuario As String, ByVal Codigo As String, ByVal Cantidad As Double, ByVal Costo As Double) As Boolean

        Dim Inventario As Boolean = False
        Dim VentaMostrador As Boolean
        VentaMostrador = True
        Dim CEX As New clsConexiones.clsConexiones
        Dim cnl As New SqlConnection
        Dim resultado As Boolean = False
        Dim Trans As SqlTransaction
        Dim contador As Integer

        If CEX.Conexion(cnl) = False Then

        Else

            Trans = cnl.BeginTransaction("COMPRA")

            Try

                '---TD, Codigo, Cantidad, Costo, Precio, Fecha, Cliente, Proveedor, Usuario, Vendedor, Documento, Folio, Suma, Resta, BodOrigen
                Dim objMinv As New clsMinv
                ' Exit mode with both cost flags off. SalidaAtomica recomputes the exit cost from
                ' INVENTARIO whatever Costo was passed.
                objMinv.Inicializa(Inventario, VentaMostrador)
                objMinv.CostoPromedio = False
                objMinv.UltimoCosto = False

                Folio = CEX.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.Inventarios, "SALCONV", Folio, cnl, Trans)

                objMinv.AddPartida("ES", Codigo, Cantidad, Costo, 0, DameFechaPOS(), "", "", Usuario, "", "SALCONV", Folio, Inventario, VentaMostrador, "MATRIZ", "")

                'GRABAR DOCUMENTO'

                Dim clsO As New clsCrearTablas.clsCrearTablas
                Dim dtD, dtT As DataTable
                Dim dr, drp As DataRow
                dtD = clsO.DoctosCabeza
                dr = dtD.NewRow
                dr("FECHA") = Date.Now
                dr("DOCUMENTO") = "SALCONV"
                dr("FOLIO") = Folio

                dr("USUARIO") = Usuario
                dr("STATUS") = "A"
                dr("TOTAL") = Costo * Cantidad


                dr("OBSERVACIONES") = "Salida por autoconversión"
                dr("BODEGAORIGEN") = "MATRIZ"
                dr("BODEGADESTINO") = ""

                dtD.Rows.Add(dr)

                dtT = clsO.DoctosPart
                For contador = 0 To 0
                    drp = dtT.NewRow
                    drp("IDDOCTO") = 0
                    drp("NUM_PARTIDA") = contador + 1
                    drp("UMEDIDA") = "PZA"
                    drp("CODIGO") = Codigo
                    drp("CANTIDAD") = Cantidad
                    drp("COSTO") = Costo
                    drp("TOTAL") = Costo * Cantidad
                    dtT.Rows.Add(drp)
                Next

                Dim Con As New clsDocto.clsDocto
                Dim resg As Integer
                resg = Con.GrabaDoctoAtomico(dtD, dtT, "DOCTOS", cnl, Trans)

                If Inventario = True Then
                    objMinv.EntradaAtomica(DateTime.Now, Folio, cnl, Trans, False, False)
                ElseIf VentaMostrador = True Then
                    ' The call passes Compra as True, so SalidaAtomica also lowers the purchase
                    ' accumulators and runs the PROVEEDORES update with the row's empty supplier
                    ' key. On a shortage it writes nothing and returns 0 without an exception, and
                    ' the saved document is still committed.
                    objMinv.SalidaAtomica(DateTime.Now, Folio, cnl, Trans, False, True, False)
                End If

                Trans.Commit()

            Catch ex As Exception
                Try
                    Trans.Rollback()
                    cnl.Close()
                    Mensaje.Mensaje("Error al registrar el movimiento." & vbCrLf & ex.Message, "", True, False, True)
                    Return resultado
                Catch ex2 As Exception
                    Mensaje.Mensaje("Error al registrar el movimiento." & vbCrLf & ex.Message, "", True, False, True)
                    Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                    Console.WriteLine("  Message: {0}", ex2.Message)
                    cnl.Close()
                    Return resultado
                End Try
            End Try

            cnl.Close()

            resultado = True

        End If

        Return resultado
    End Function
    ''' <summary>
    ''' One PEPS layer: the MINV row ID of the entry, the quantity taken from it and its unit cost.
    ''' </summary>
    Private Structure SCapas
        Public ID As Long
        Public Cantidad As Double
        Public Costo As Double
    End Structure
End Class
