' Loads promotion policies from the SQL Server tables POLITICAS, POL_INVENTARIO and POL_DOCTOS
' into the form's PromoPart, PromoPrecio, PromoDescto and PromoKitt arrays, and fills the
' salesperson combo from VENDEDORES. The two policy loaders run only when the PROMOCIONES entry of
' the DATOS section in Conf.ini is True. Each opens a connection through clsConexiones and reads
' the policy headers with one query, then runs one query per policy for its product codes and
' another for its allowed document types. Every array is rebuilt from an unused slot 0, with
' entries from index 1 upward, and the nested Codigos, Doctos and Contenido arrays follow the same
' 1-based layout. An exception inside a loader is shown in a message box and ends that loader
' early.
Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    'Tabla con las politicas 


    '############################################################
    Private Sub CargaPoliticasPartidas()
        ' When the flag is not True nothing is read, and PromoPart, PromoPrecio and PromoDescto
        ' keep whatever they held before, since they are only reset inside this block.
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", False) = True Then

            Dim Codigos As New clsConexiones.clsConexiones
            Dim CnnSql As New SqlClient.SqlConnection
            Dim TablaSQL As New DataTable
            ' Q counts the entries added to the array being filled and is also its last used
            ' index; j, and later k, m and n, count entries of the nested arrays.
            Dim Q, j As Integer
            Dim qCodigos As String

            Try
                'Primera pasada de politicas 
                'Se introduce el campo de precio_oferta para que ya tome el precio en vez de procedimiento 
                Codigos.Conexion(CnnSql)
                Dim TablaParts As New DataTable
                Dim TablaDoctos As New DataTable
                Q = 0

                'Recuperamos los codigos politicos vigentes
                'Invertir el orden para que las mas grandes queden primero y se entiendan las mas simples
                Dim qPart As String = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " &
                    "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA, dbo.POLITICAS.SEAPLICA " &
                    " FROM         dbo.POLITICAS " &
                     " WHERE EXISTS (SELECT 1 FROM dbo.POL_DOCTOS WHERE dbo.POL_DOCTOS.CLAVE_POL = dbo.POLITICAS.CLAVE) AND dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' AND dbo.POLITICAS.TIPOOFERTA = 'PRECIOOFERTA' AND dbo.POLITICAS.STATUS = 'A' ORDER BY dbo.POLITICAS.CANTIDAD DESC"
                ' The EXISTS check on POL_DOCTOS returns each policy once, whatever the number
                ' of its document types, and a policy with no document type
                ' is not returned at all.
                TablaSQL = Codigos.LeerSQL(qPart, CnnSql)
                ' Resetting to a single unused slot 0 drops policies from any earlier load; with Q
                ' at 0, the first kept policy goes to index 1.
                ReDim PromoPart(0)
                Q = 0

                'Inicializamos las politicas
                'recorremos el mismo datatable hasta obtenerlas todas Y SUS DOCTOS

                If TablaSQL.Rows.Count > 0 Then
                    For Each Registro1 As DataRow In TablaSQL.Rows
                        ' A policy whose VIGENCIA is False is kept with no date check at all; only
                        ' when it is True must the POS date fall between FECHAI and FECHAF, both
                        ' ends included. For instance, a range that ended the day before the POS
                        ' date sends the row to SgtePolitica and Q does not advance.
                        If Registro1("VIGENCIA") = True Then
                            Dim FechaI As Date = CDate(Registro1("FECHAI"))
                            Dim FechaF As Date = CDate(Registro1("FECHAF"))
                            ' The comparison date comes from DameFechaPOS, read again for each row
                            ' that has VIGENCIA set, not from any column of the row.
                            Dim Hoy As Date = DameFechaPOS()

                            ' The empty Then branch lets in-range rows fall through to be stored;
                            ' only the Else jumps away.
                            If FechaI <= Hoy And FechaF >= Hoy Then
                            Else
                                GoTo SgtePolitica
                            End If

                        End If
                        ' Q is incremented before ReDim Preserve so the array grows by exactly one
                        ' slot and earlier entries are kept; since rows arrive ordered by CANTIDAD
                        ' descending, lower indexes hold the larger quantities.
                        Q += 1
                        ReDim Preserve PromoPart(Q)
                        'Datos generales
                        PromoPart(Q).Clave = Registro1("CLAVE")
                        PromoPart(Q).Descripcion = Registro1("DESCRIPCION")
                        PromoPart(Q).Vigencia = Registro1("VIGENCIA")
                        PromoPart(Q).FechaI = Registro1("FECHAI")
                        PromoPart(Q).FechaF = Registro1("FECHAF")
                        PromoPart(Q).Cantidad = Registro1("CANTIDAD")
                        PromoPart(Q).PrecioOferta = Registro1("PRECIO_OFERTA")
                        PromoPart(Q).SeAplica = Registro1("SEAPLICA")

                        'Recuperamos la lista de codigos aplicables
                        j = 0
                        ' Doubling single quotes keeps the key inside the SQL string literal; a
                        ' key A'B is sent as 'A''B'.
                        qCodigos = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(Registro1("CLAVE").ToString(), "'", "''") & "'"
                        TablaParts = Codigos.LeerSQL(qCodigos, CnnSql)

                        If TablaParts.Rows.Count > 0 Then
                            ' Sizing to Rows.Count gives Count+1 slots, indexes 0 to Count, and j,
                            ' starting at 0 and incremented before each store, fills 1 to Count;
                            ' three codes fill Codigos(1) to Codigos(3). With no rows the nested
                            ' array is not sized here.
                            ReDim Preserve PromoPart(Q).Codigos(TablaParts.Rows.Count)
                        End If
                        For Each Registro3 As DataRow In TablaParts.Rows
                            j += 1
                            PromoPart(Q).Codigos(j) = CStr(Registro3("CODIGO"))
                        Next
                        'Recuperamos los Doctos Permitidos 
                        j = 0
                        ' Doctos follows the same 1-based layout, reusing j after it is reset to
                        ' 0.
                        qCodigos = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Registro1("CLAVE").ToString(), "'", "''") & "'"
                        TablaDoctos = Codigos.LeerSQL(qCodigos, CnnSql)

                        If TablaDoctos.Rows.Count > 0 Then
                            ReDim Preserve PromoPart(Q).Doctos(TablaDoctos.Rows.Count)
                        End If
                        For Each Registro3 As DataRow In TablaDoctos.Rows
                            j += 1
                            PromoPart(Q).Doctos(j) = CStr(Registro3("CLAVE_DOCTO"))
                        Next


' The label sits right before Next, so a skipped policy goes straight to the following row without
' touching PromoPart.
SgtePolitica:
                    Next
                End If


                'Segunda pasada seleccionamos los productos promoción
                'Recuperamos los codigos politicos vigentes

                qPart = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " &
                   "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO, dbo.POLITICAS.SUSTITUTIVA " &
                   " FROM         dbo.POLITICAS " &
                    " WHERE EXISTS (SELECT 1 FROM dbo.POL_DOCTOS WHERE dbo.POL_DOCTOS.CLAVE_POL = dbo.POLITICAS.CLAVE) AND dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' AND dbo.POLITICAS.TIPOOFERTA = 'PRECIO' AND dbo.POLITICAS.STATUS = 'A' ORDER BY dbo.POLITICAS.CANTIDAD DESC"
                ' Passes two and three copy VIGENCIA, FECHAI and FECHAF into their entries without
                ' comparing them to the POS date, so every active PRECIO or DESCUENTO policy that
                ' has document types is loaded.
                TablaSQL = Codigos.LeerSQL(qPart, CnnSql)
                ' PromoPrecio restarts from slot 0 here, independently of PromoPart, and Q is
                ' reset so its entries begin at index 1.
                ReDim PromoPrecio(0)
                Q = 0
                Dim k As Integer
                Dim PrecioGral As Boolean

                'Inicializamos las politicas

                'recorremos el mismo datatable hasta obtenerlas todas Y SUS DOCTOS

                If TablaSQL.Rows.Count > 0 Then
                    For Each Registro1 As DataRow In TablaSQL.Rows
                        ' Assigning the SUSTITUTIVA column to a Boolean splits the pass: False
                        ' keeps one entry per policy with all its codes, True expands into one
                        ' entry per code. A null in the column fails the conversion and raises an
                        ' exception that the Catch below reports, skipping the rest of the load.
                        PrecioGral = Registro1("SUSTITUTIVA")
                        If PrecioGral = False Then
                            Q += 1
                            ReDim Preserve PromoPrecio(Q)
                            'Datos generales de las politicas para precios
                            PromoPrecio(Q).Clave = Registro1("CLAVE")
                            PromoPrecio(Q).Vigencia = Registro1("VIGENCIA")
                            PromoPrecio(Q).FechaI = Registro1("FECHAI")
                            PromoPrecio(Q).FechaF = Registro1("FECHAF")
                            PromoPrecio(Q).Cantidad = Registro1("CANTIDAD")
                            PromoPrecio(Q).ListaPrecios = Registro1("PRECIO")
                            'Recuperamos los Doctos Permitidos para estas politicas
                            k = 0
                            qCodigos = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Registro1("CLAVE").ToString(), "'", "''") & "'"
                            TablaDoctos = Codigos.LeerSQL(qCodigos, CnnSql)
                            If TablaDoctos.Rows.Count > 0 Then
                                ReDim Preserve PromoPrecio(Q).Doctos(TablaDoctos.Rows.Count)
                            End If
                            For Each Registro3 As DataRow In TablaDoctos.Rows
                                k += 1
                                PromoPrecio(Q).Doctos(k) = CStr(Registro3("CLAVE_DOCTO"))
                            Next

                            'Precio Normal listas 1-8
                            qCodigos = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(Registro1("CLAVE").ToString(), "'", "''") & "'"
                            ' Codes are read after Doctos here, the reverse of the first pass,
                            ' with their own counter j; the resulting layout is the same 1-based
                            ' one.
                            TablaParts = Codigos.LeerSQL(qCodigos, CnnSql)
                            j = 0
                            If TablaParts.Rows.Count > 0 Then
                                ReDim Preserve PromoPrecio(Q).Codigos(TablaParts.Rows.Count)
                            End If
                            For Each Registro3 As DataRow In TablaParts.Rows
                                j += 1
                                PromoPrecio(Q).Codigos(j) = CStr(Registro3("CODIGO"))
                            Next

                        ElseIf PrecioGral = True Then
                            ' A Boolean is either False or True, so this branch takes every row
                            ' the first branch did not.
                            qCodigos = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(Registro1("CLAVE").ToString(), "'", "''") & "'"
                            TablaParts = Codigos.LeerSQL(qCodigos, CnnSql)
                            Dim m As Integer
                            ' Each code becomes a separate PromoPrecio entry carrying the policy
                            ' header, its document types and a one-element Codigos. A policy with
                            ' three codes adds three entries and advances Q by 3, while a policy
                            ' with no codes adds none.
                            For Each Registro3 As DataRow In TablaParts.Rows
                                ' m is reset for each code so each entry's Doctos restarts at
                                ' index 1.
                                m = 0
                                Q += 1
                                ReDim Preserve PromoPrecio(Q)
                                'Datos generales de las politicas para precios
                                PromoPrecio(Q).Clave = Registro1("CLAVE")
                                PromoPrecio(Q).Vigencia = Registro1("VIGENCIA")
                                PromoPrecio(Q).FechaI = Registro1("FECHAI")
                                PromoPrecio(Q).FechaF = Registro1("FECHAF")
                                PromoPrecio(Q).Cantidad = Registro1("CANTIDAD")
                                PromoPrecio(Q).ListaPrecios = Registro1("PRECIO")
                                'Recuperamos los Doctos Permitidos para estas politicas
                                qCodigos = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Registro1("CLAVE").ToString(), "'", "''") & "'"
                                ' The document-type query runs again for every code, so all
                                ' entries of one policy get identical Doctos lists.
                                TablaDoctos = Codigos.LeerSQL(qCodigos, CnnSql)
                                If TablaDoctos.Rows.Count > 0 Then
                                    ReDim Preserve PromoPrecio(Q).Doctos(TablaDoctos.Rows.Count)
                                End If
                                For Each Registro4 As DataRow In TablaDoctos.Rows
                                    m += 1
                                    PromoPrecio(Q).Doctos(m) = CStr(Registro4("CLAVE_DOCTO"))
                                Next
                                ' Codigos(1) gives slots 0 and 1, keeping the 1-based convention
                                ' with a single code.
                                ReDim Preserve PromoPrecio(Q).Codigos(1)
                                PromoPrecio(Q).Codigos(1) = CStr(Registro3("CODIGO"))
                            Next
                        End If

                    Next
                End If
                'Tercera pasada seleccionamos los productos promoción
                'Recuperamos los codigos politicos vigentes

                qPart = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " &
                  "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PORC_DESCTO " &
                  " FROM         dbo.POLITICAS " &
                   " WHERE EXISTS (SELECT 1 FROM dbo.POL_DOCTOS WHERE dbo.POL_DOCTOS.CLAVE_POL = dbo.POLITICAS.CLAVE) AND dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' AND dbo.POLITICAS.TIPOOFERTA = 'DESCUENTO' AND dbo.POLITICAS.STATUS = 'A' ORDER BY dbo.POLITICAS.CANTIDAD DESC"
                ' Discount policies carry PORC_DESCTO, stored as PDescto; there is no SUSTITUTIVA
                ' split and no date check, so each returned policy yields exactly one PromoDescto
                ' entry.
                TablaSQL = Codigos.LeerSQL(qPart, CnnSql)
                ReDim PromoDescto(0)
                Q = 0

                'Inicializamos las politicas CON DESCUENTOS

                'recorremos el mismo datatable hasta obtenerlas todas Y SUS DOCTOS

                If TablaSQL.Rows.Count > 0 Then
                    ' n counts the document types of the current discount entry and is reset for
                    ' each policy.
                    Dim n As Integer
                    For Each Registro1 As DataRow In TablaSQL.Rows
                        Q += 1
                        ReDim Preserve PromoDescto(Q)
                        'Datos generales de las politicas para los descuentos 
                        PromoDescto(Q).Clave = Registro1("CLAVE")
                        PromoDescto(Q).Vigencia = Registro1("VIGENCIA")
                        PromoDescto(Q).FechaI = Registro1("FECHAI")
                        PromoDescto(Q).FechaF = Registro1("FECHAF")
                        PromoDescto(Q).Cantidad = Registro1("CANTIDAD")
                        PromoDescto(Q).PDescto = Registro1("PORC_DESCTO")
                        'Recuperamos los Productos Permitidos para estas politicas
                        qCodigos = "SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(Registro1("CLAVE").ToString(), "'", "''") & "'"
                        TablaParts = Codigos.LeerSQL(qCodigos, CnnSql)
                        j = 0
                        If TablaParts.Rows.Count > 0 Then
                            ReDim Preserve PromoDescto(Q).Codigos(TablaParts.Rows.Count)
                        End If
                        For Each Registro3 As DataRow In TablaParts.Rows
                            j += 1
                            PromoDescto(Q).Codigos(j) = CStr(Registro3("CODIGO"))
                        Next
                        'Recuperamos los Doctos Permitidos para estas politicas
                        n = 0
                        qCodigos = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Registro1("CLAVE").ToString(), "'", "''") & "'"
                        TablaDoctos = Codigos.LeerSQL(qCodigos, CnnSql)
                        If TablaDoctos.Rows.Count > 0 Then
                            ReDim Preserve PromoDescto(Q).Doctos(TablaDoctos.Rows.Count)
                        End If
                        For Each Registro3 As DataRow In TablaDoctos.Rows
                            n += 1
                            PromoDescto(Q).Doctos(n) = CStr(Registro3("CLAVE_DOCTO"))
                        Next
                    Next
                End If
            Catch ex As Exception
                ' An exception in one pass ends the whole method, so later passes never run and
                ' their arrays keep their previous contents, while the array being filled stays
                ' partly built.
                MsgBox("Error al cargar Politicas Partidas" & vbCr & ex.Message)
            End Try
            ' Closing after the Try releases the connection whether the load finished or failed.
            CnnSql.Close()
        End If

    End Sub
    '############################################################
    Private Sub CargaPoliticasKitts()
        'Validacion de KITTS version vieja
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", False) = True Then

            'Recuperamos los Kitts disponibles
            Dim Codigos As New clsConexiones.clsConexiones
            Dim CnnSql As New SqlClient.SqlConnection
            Dim TablaSQL As New DataTable
            ' j counts Contenido entries and k counts Doctos entries of the current kit.
            Dim Q, j, k As Integer

            Try
                'Primera pasada de politicas 
                Codigos.Conexion(CnnSql)
                Dim TablaParts As New DataTable
                Dim TablaDoctos As New DataTable
                Q = 0

                ' No TIPOOFERTA filter and no ORDER BY here, so every active KITTS policy is read
                ' in whatever order the database returns. The EXISTS check returns each kit once,
                ' whatever the number of its document types.
                Dim qPart As String = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " &
                    "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA " &
                    " FROM         dbo.POLITICAS " &
                     " WHERE EXISTS (SELECT 1 FROM dbo.POL_DOCTOS WHERE dbo.POL_DOCTOS.CLAVE_POL = dbo.POLITICAS.CLAVE) AND dbo.POLITICAS.TIPOPOLITICA='KITTS'  AND dbo.POLITICAS.STATUS = 'A'"
                TablaSQL = Codigos.LeerSQL(qPart, CnnSql)
                ' PromoKitt is reset to slot 0 only when the INI flag is True; otherwise kits from
                ' an earlier load remain.
                ReDim PromoKitt(0)
                Q = 0

                'Inicializamos las politicas
                'recorremos el mismo datatable hasta obtenerlas todas Y SUS DOCTOS
                If TablaSQL.Rows.Count > 0 Then
                    For Each Registro1 As DataRow In TablaSQL.Rows
                        ' Same rule as the first pass: VIGENCIA False keeps the kit whatever its
                        ' dates, True requires FECHAI <= POS date <= FECHAF.
                        If Registro1("VIGENCIA") = True Then
                            Dim FechaI As Date = CDate(Registro1("FECHAI"))
                            Dim FechaF As Date = CDate(Registro1("FECHAF"))
                            Dim Hoy As Date = DameFechaPOS()

                            If FechaI <= Hoy And FechaF >= Hoy Then
                            Else
                                GoTo SgtePolitica
                            End If

                        End If
                        Q += 1
                        ReDim Preserve PromoKitt(Q)
                        'Datos generales
                        PromoKitt(Q).Clave = Registro1("CLAVE")
                        PromoKitt(Q).Descripcion = Registro1("DESCRIPCION")
                        PromoKitt(Q).Vigencia = Registro1("VIGENCIA")
                        PromoKitt(Q).FechaI = Registro1("FECHAI")
                        PromoKitt(Q).FechaF = Registro1("FECHAF")
                        ' Kits take no CANTIDAD from POLITICAS; quantities come per component from
                        ' POL_INVENTARIO below.
                        PromoKitt(Q).PrecioOferta = Registro1("PRECIO_OFERTA")
                        'Recuperamos Todos los codigos para los cuales se aplica y su cantidad adecuada
                        j = 0
                        ' Each POL_INVENTARIO row is one component of the kit, with its code, its
                        ' CANTIDAD and its PRECIO.
                        Dim qCodigos As String = "SELECT CODIGO, CANTIDAD, PRECIO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(Registro1("CLAVE").ToString(), "'", "''") & "'"
                        TablaParts = Codigos.LeerSQL(qCodigos, CnnSql)
                        If TablaParts.Rows.Count > 0 Then
                            ' Contenido uses the same 1-based layout: four component rows fill
                            ' Contenido(1) to Contenido(4).
                            ReDim Preserve PromoKitt(Q).Contenido(TablaParts.Rows.Count)
                        End If
                        For Each Registro3 As DataRow In TablaParts.Rows
                            j += 1
                            PromoKitt(Q).Contenido(j).Codigo = Registro3("CODIGO")
                            ' Cantidad starts at 0 while Meta holds the CANTIDAD read for the
                            ' component, so any count held in Contenido before is discarded when
                            ' kits are reloaded.
                            PromoKitt(Q).Contenido(j).Cantidad = 0
                            PromoKitt(Q).Contenido(j).Meta = Registro3("CANTIDAD")
                            PromoKitt(Q).Contenido(j).Precio = Registro3("PRECIO")
                        Next
                        'Recuperamos los Doctos Permitidos 
                        k = 0
                        qCodigos = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Registro1("CLAVE").ToString(), "'", "''") & "'"
                        TablaDoctos = Codigos.LeerSQL(qCodigos, CnnSql)
                        If TablaDoctos.Rows.Count > 0 Then
                            ReDim Preserve PromoKitt(Q).Doctos(TablaDoctos.Rows.Count)
                        End If
                        For Each Registro3 As DataRow In TablaDoctos.Rows
                            k += 1
                            ' CLAVE_DOCTO is assigned without CStr, leaving the conversion to the
                            ' element type implicit.
                            PromoKitt(Q).Doctos(k) = Registro3("CLAVE_DOCTO")
                        Next
' Skipped kits jump here without advancing Q, so PromoKitt holds only kept kits, in the order the
' database returned them.
SgtePolitica:
                    Next
                End If

            Catch ex As Exception
                ' A failure stops the kit load with PromoKitt partly filled.
                MsgBox("Error al cargar Politicas Kitts" & vbCr & ex.Message)
            End Try
            ' The connection is closed after the Try whether the kits loaded or not.
            CnnSql.Close()
        End If

    End Sub

    '#######################################################################################################
    Private Sub CargaVendedores()
        Dim Codigos As New clsConexiones.clsConexiones
        Dim CnnSql As New SqlClient.SqlConnection
        Dim TablaSQL As New DataTable

        'Recuperamos la informacion para los vendedores 
        Codigos.Conexion(CnnSql)
        ' This method has no INI check and no Try, so a connection or query failure propagates to
        ' the caller.
        TablaSQL = Codigos.LeerSQL("SELECT CLAVE FROM VENDEDORES ORDER BY CLAVE", CnnSql)
        ' The connection is closed right after the read, since only the DataTable is used
        ' afterwards.
        CnnSql.Close()

        ' A blank first item makes index 0 an empty entry; items are appended without clearing, so
        ' a second call adds another blank and another copy of the keys.
        cboVendedor.Items.Add("")


        For Each Registro As DataRow In TablaSQL.Rows
            ' Registro(0) is CLAVE, the only column selected, and keys are added in ascending
            ' order.
            cboVendedor.Items.Add(Registro(0))
        Next
        ' Index 0 always exists because the blank was added above, even when VENDEDORES returns no
        ' rows, so the combo starts on the empty entry.
        cboVendedor.SelectedIndex = 0

    End Sub
End Class
