' Loads the active promotion rules from the POLITICAS tables into the form's in-memory arrays
' PromoPart, PromoPrecio, PromoDescto and PromoKitt. Each loader first checks the PROMOCIONES
' switch under DATOS in Conf.ini and returns without touching the arrays when it is off. Otherwise
' it opens one connection and reads the rule headers. For each rule it then queries POL_INVENTARIO
' for product codes and POL_DOCTOS for document keys, passing the rule key through EscapaTextoSQL.
' Each array is reset to a single slot 0 and filled from index 1, so its upper bound equals the
' number of entries loaded.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO.Ports
Imports System.Drawing.Imaging
Imports btnSelrolin.ClsSelrolin
Imports clsConexiones.clsConexiones
Imports btnPedidos
Imports btnPedidos2
Imports LibPrintTicketMatriz
Imports clsFiltroVistas
Imports clsAccesos
Imports clsLotes.clsLotes
Imports clsProcedures.clsProcedures
Imports Newtonsoft.Json
Imports clsClientes.clsClientes
Imports ReportesImpresiones.clsImpresion
Imports clsInventario.clsInventario
Imports clsCxC.clsCxC
Imports clsDocto.clsDocto
Imports clsIngresos.clsIngresos
Imports clsProveedores.clsProveedores
Imports clsCalculos.clsCalculos
Imports clsCxP.clsCxP


Partial Public Class frmPOS
  Inherits Form


  ''' <summary>
  ''' Concatenating with an empty string turns Nothing into "" before every single quote is doubled,
  ''' so a key such as AB'C is embedded as AB''C inside the quoted literals of the queries below.
  ''' </summary>
  Private Function EscapaTextoSQL(ByVal valor As Object) As String
    Return Replace(valor & "", "'", "''")
  End Function


  ''' <summary>
  ''' Rebuilds three arrays in sequence, one per TIPOOFERTA of the PARTIDAS rules: PRECIOOFERTA into
  ''' PromoPart, PRECIO into PromoPrecio and DESCUENTO into PromoDescto.
  ''' </summary>
  Private Sub CargaPoliticasPartidas()

    ' When the switch is off, the sub exits before any ReDim, so the arrays keep whatever an
    ' earlier call loaded.
    If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", False)) Then
      Exit Sub
    End If

    Dim conx As New clsConexiones.clsConexiones
    Dim conn As New SqlConnection

    Dim dt As New DataTable
    Dim Registros As Integer
    Dim dr, dr2, dr3 As DataRow
    Dim dt2, dt3 As DataTable 'Codigos y Articulos se aceptan
    Dim Query, Query2, Query3 As String
    Dim i, j As Integer
    Dim k, m As DateTime
    Dim time As DateTime
    Dim ContCod, ContDoctos, ContCodP, ContDoctosP, ContCodD, ContDoctosD As Integer

    Try
      conx.Conexion(conn)
      dt2 = New DataTable
      dt3 = New DataTable

      Registros = 0
      ' The inner join keeps only rules that have at least one POL_DOCTOS row, and it returns each
      ' rule once, however many document types it is linked to.
      Query3 = "SELECT " & _
                    "    dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " & _
                    "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA, dbo.POLITICAS.SEAPLICA " & _
                    " FROM " & _
                    "        dbo.POLITICAS INNER JOIN " & _
                    " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL " & _
                    "WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' AND dbo.POLITICAS.TIPOOFERTA = 'PRECIOOFERTA' AND dbo.POLITICAS.STATUS = 'A' " & _
                    "ORDER BY dbo.POLITICAS.CANTIDAD DESC"
      dt = conx.LeerSQL(Query3, conn)
      ' Discards previously loaded rules; slot 0 is left empty and real entries start at 1, in the
      ' CANTIDAD DESC order of the query.
      ReDim PromoPart(0)
      Registros = 0
      If dt.Rows.Count > 0 Then


        For Each dr In dt.Rows

          ' Only rules flagged with VIGENCIA are date-checked. For example, with FECHAI on the 1st
          ' and FECHAF on the 10th, a POS date of the 5th keeps the rule and the 11th skips it.
          ' Rules without the flag are always kept.
          If dr.Item("VIGENCIA") = True Then
            m = dr.Item("FECHAI")
            k = dr.Item("FECHAF")
            time = DameFechaPOS()
            If m <= time And k >= time Then
            Else
              Continue For
            End If
          End If

          ' Registros advances only for rules that pass the date check, so skipped rules leave no
          ' gaps in the array.
          Registros = Registros + 1
          ReDim Preserve PromoPart(Registros)
          PromoPart(Registros).Clave = dr.Item("CLAVE")
          PromoPart(Registros).Descripcion = dr.Item("DESCRIPCION")
          PromoPart(Registros).Vigencia = dr.Item("VIGENCIA")
          PromoPart(Registros).FechaI = dr.Item("FECHAI")
          PromoPart(Registros).FechaF = dr.Item("FECHAF")
          PromoPart(Registros).Cantidad = dr.Item("CANTIDAD")
          PromoPart(Registros).PrecioOferta = dr.Item("PRECIO_OFERTA")
          PromoPart(Registros).SeAplica = dr.Item("SEAPLICA")
          j = 0
          ' Collects the product codes attached to this rule into Codigos, filled from index 1.
          Query = "SELECT CODIGO " & _
                  "FROM POL_INVENTARIO " & _
                  "WHERE CLAVE='" & EscapaTextoSQL(dr.Item("CLAVE")) & "'"
          dt2 = conx.LeerSQL(Query, conn)
          ' The array is sized to the row count so indices 1..Count hold the codes. With no rows
          ' it is not resized and the loop below does nothing.
          If dt2.Rows.Count > 0 Then
            ReDim Preserve PromoPart(Registros).Codigos(dt2.Rows.Count)
          End If
          For Each dr2 In dt2.Rows
            j += 1
            PromoPart(Registros).Codigos(j) = dr2.Item("CODIGO")
          Next
          ' Same pattern for the document keys the rule applies to, stored in Doctos from index 1.
          i = 0
          Query2 = "SELECT CLAVE_DOCTO " & _
                              "FROM POL_DOCTOS " & _
                              "WHERE CLAVE_POL='" & EscapaTextoSQL(dr.Item("CLAVE")) & "'"
          dt3 = conx.LeerSQL(Query2, conn)
          If dt3.Rows.Count > 0 Then
            ReDim Preserve PromoPart(Registros).Doctos(dt3.Rows.Count)
          End If
          For Each dr3 In dt3.Rows
            i += 1
            PromoPart(Registros).Doctos(i) = dr3.Item("CLAVE_DOCTO")
          Next

        Next

      End If
      '------------CARGA PROMOCIONES DE PRECIOS----------------------------
      Query3 = "SELECT " & _
                    "    dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " & _
                    "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO, dbo.POLITICAS.SUSTITUTIVA " & _
                    " FROM " & _
                    "        dbo.POLITICAS INNER JOIN " & _
                    " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL " & _
                    "WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' AND dbo.POLITICAS.TIPOOFERTA = 'PRECIO' AND dbo.POLITICAS.STATUS = 'A' " & _
                    "ORDER BY dbo.POLITICAS.CANTIDAD DESC"
      dt = conx.LeerSQL(Query3, conn)
      ' PromoPrecio is rebuilt from scratch. Unlike PromoPart, this loop applies no date check and
      ' only copies VIGENCIA, FECHAI and FECHAF into each entry.
      ReDim PromoPrecio(0)
      Registros = 0
      If dt.Rows.Count > 0 Then
        For Each dr In dt.Rows
          Dim fflag As Boolean
          ' SUSTITUTIVA decides the layout. When false, the rule yields one entry listing all its
          ' codes. When true, it yields one entry per code.
          fflag = dr.Item("SUSTITUTIVA")
          If fflag = False Then
            Registros = Registros + 1
            ReDim Preserve PromoPrecio(Registros)
            PromoPrecio(Registros).Clave = dr.Item("CLAVE")
            PromoPrecio(Registros).Vigencia = dr.Item("VIGENCIA")
            PromoPrecio(Registros).FechaI = dr.Item("FECHAI")
            PromoPrecio(Registros).FechaF = dr.Item("FECHAF")
            PromoPrecio(Registros).Cantidad = dr.Item("CANTIDAD")
            PromoPrecio(Registros).ListaPrecios = dr.Item("PRECIO")
            ' Doctos and Codigos are each filled from index 1, with the arrays sized to their row
            ' counts as in PromoPart.
            ContDoctos = 0
            Query2 = "SELECT CLAVE_DOCTO " & _
                              "FROM POL_DOCTOS " & _
                              "WHERE CLAVE_POL='" & EscapaTextoSQL(dr.Item("CLAVE")) & "'"
            dt3 = conx.LeerSQL(Query2, conn)
            If dt3.Rows.Count > 0 Then
              ReDim Preserve PromoPrecio(Registros).Doctos(dt3.Rows.Count)
            End If
            For Each dr3 In dt3.Rows
              ContDoctos += 1
              PromoPrecio(Registros).Doctos(ContDoctos) = dr3.Item("CLAVE_DOCTO")
            Next

            Query = "SELECT CODIGO " & _
                    "FROM POL_INVENTARIO " & _
                    "WHERE CLAVE='" & EscapaTextoSQL(dr.Item("CLAVE")) & "'"
            dt2 = conx.LeerSQL(Query, conn)

            ContCod = 0
            If dt2.Rows.Count > 0 Then
              ReDim Preserve PromoPrecio(Registros).Codigos(dt2.Rows.Count)
            End If


            For Each dr2 In dt2.Rows
              ContCod += 1
              PromoPrecio(Registros).Codigos(ContCod) = dr2.Item("CODIGO")
            Next


          Else
            If fflag = True Then
              ' Example: a SUSTITUTIVA rule with codes A, B and C adds three consecutive entries
              ' with the same Clave, dates, quantity and price list, each holding one code and its
              ' own copy of Doctos. A rule with no codes adds no entry at all.
              Query = "SELECT CODIGO " & _
                    "FROM POL_INVENTARIO " & _
                    "WHERE CLAVE='" & EscapaTextoSQL(dr.Item("CLAVE")) & "'"
              dt2 = conx.LeerSQL(Query, conn)
              For Each dr2 In dt2.Rows
                ContCodP = 0
                'CARGA PRECIOS.
                Registros = Registros + 1
                ReDim Preserve PromoPrecio(Registros)
                PromoPrecio(Registros).Clave = dr.Item("CLAVE")
                PromoPrecio(Registros).Vigencia = dr.Item("VIGENCIA")
                PromoPrecio(Registros).FechaI = dr.Item("FECHAI")
                PromoPrecio(Registros).FechaF = dr.Item("FECHAF")
                PromoPrecio(Registros).Cantidad = dr.Item("CANTIDAD")
                PromoPrecio(Registros).ListaPrecios = dr.Item("PRECIO")
                ContDoctosP = 0
                Query2 = "SELECT CLAVE_DOCTO " & _
                              "FROM POL_DOCTOS " & _
                              "WHERE CLAVE_POL='" & EscapaTextoSQL(dr.Item("CLAVE")) & "'"
                ' The document keys are re-read for every code, because each per-code entry needs
                ' its own Doctos array.
                dt3 = conx.LeerSQL(Query2, conn)
                If dt3.Rows.Count > 0 Then
                  ReDim Preserve PromoPrecio(Registros).Doctos(dt3.Rows.Count)
                End If
                For Each dr3 In dt3.Rows
                  ContDoctosP += 1
                  PromoPrecio(Registros).Doctos(ContDoctosP) = dr3.Item("CLAVE_DOCTO")
                Next

                ' Each per-code entry holds exactly one code, at index 1.
                ReDim Preserve PromoPrecio(Registros).Codigos(1)
                PromoPrecio(Registros).Codigos(1) = dr2.Item("CODIGO")

              Next
            End If
          End If
        Next
      End If
      '--------------------------------------------------------------
      Query3 = "SELECT " & _
                    "    dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " & _
                    "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PORC_DESCTO " & _
                    " FROM " & _
                    "        dbo.POLITICAS INNER JOIN " & _
                    " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL " & _
                    "WHERE dbo.POLITICAS.TIPOPOLITICA='PARTIDAS' AND dbo.POLITICAS.TIPOOFERTA = 'DESCUENTO' AND dbo.POLITICAS.STATUS = 'A' " & _
                    "ORDER BY dbo.POLITICAS.CANTIDAD DESC"
      dt = conx.LeerSQL(Query3, conn)
      ' PromoDescto entries are one per rule with no date check and no per-code split; the
      ' discount percentage comes from PORC_DESCTO.
      ReDim PromoDescto(0)
      Registros = 0
      If dt.Rows.Count > 0 Then


        For Each dr In dt.Rows
          Registros = Registros + 1
          ReDim Preserve PromoDescto(Registros)
          PromoDescto(Registros).Clave = dr.Item("CLAVE")
          PromoDescto(Registros).Vigencia = dr.Item("VIGENCIA")
          PromoDescto(Registros).FechaI = dr.Item("FECHAI")
          PromoDescto(Registros).FechaF = dr.Item("FECHAF")
          PromoDescto(Registros).Cantidad = dr.Item("CANTIDAD")
          PromoDescto(Registros).PDescto = dr.Item("PORC_DESCTO")

          Query = "SELECT CODIGO " & _
                  "FROM POL_INVENTARIO " & _
                  "WHERE CLAVE='" & EscapaTextoSQL(dr.Item("CLAVE")) & "'"
          dt2 = conx.LeerSQL(Query, conn)
          ' Codes and document keys are stored from index 1, with the arrays sized to their row
          ' counts as in the other loaders.
          ContCodD = 0
          If dt2.Rows.Count > 0 Then
            ReDim Preserve PromoDescto(Registros).Codigos(dt2.Rows.Count)
          End If


          For Each dr2 In dt2.Rows
            ContCodD += 1
            PromoDescto(Registros).Codigos(ContCodD) = dr2.Item("CODIGO")
          Next
          ContDoctosD = 0
          Query2 = "SELECT CLAVE_DOCTO " & _
                              "FROM POL_DOCTOS " & _
                              "WHERE CLAVE_POL='" & EscapaTextoSQL(dr.Item("CLAVE")) & "'"
          dt3 = conx.LeerSQL(Query2, conn)
          If dt3.Rows.Count > 0 Then
            ReDim Preserve PromoDescto(Registros).Doctos(dt3.Rows.Count)

          End If
          For Each dr3 In dt3.Rows
            ContDoctosD += 1
            PromoDescto(Registros).Doctos(ContDoctosD) = dr3.Item("CLAVE_DOCTO")

          Next

        Next

      End If

    Catch ex As Exception
      ' A failure mid-load leaves the array being built holding only the entries added before the
      ' error, and any later array in this sub not yet rebuilt.
      MsgBox("Error al cargar Politicas Partidas" & vbCr & ex.Message)
    End Try
    ' Placed after the Try block, so it runs whether loading succeeded or the error was reported.
    conn.Close()
  End Sub


  ''' <summary>
  ''' Rebuilds PromoKitt from active KITTS rules. It follows the same switch, date-window and
  ''' 1-based layout as CargaPoliticasPartidas, but each entry carries a list of component rows
  ''' instead of a plain code list.
  ''' </summary>
  Private Sub CargaPoliticasKitts()

    If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", False)) Then
      Exit Sub
    End If

    Dim conx As New clsConexiones.clsConexiones
    Dim conn As New SqlConnection

    Dim dt As New DataTable
    Dim Registros As Integer
    Dim dr, dr2, dr3 As DataRow
    Dim dt2, dt3 As DataTable 'Codigos y Articulos se aceptan
    Dim Query, Query2, Query3 As String
    Dim i, j As Integer
    Dim k, m As DateTime
    Dim time As DateTime

    Try
      conx.Conexion(conn)
      dt2 = New DataTable
      dt3 = New DataTable

      Registros = 0
      ' The KITTS query does not filter on TIPOOFERTA and has no ORDER BY, so entries follow the
      ' order the server returns.
      Query3 = "SELECT " & _
                    "    dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " & _
                    "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA " & _
                    " FROM " & _
                    "        dbo.POLITICAS INNER JOIN " & _
                    " (SELECT DISTINCT CLAVE_POL FROM dbo.POL_DOCTOS) AS PD ON dbo.POLITICAS.CLAVE = PD.CLAVE_POL " & _
                    "WHERE dbo.POLITICAS.TIPOPOLITICA='KITTS'  AND dbo.POLITICAS.STATUS = 'A'"
      dt = conx.LeerSQL(Query3, conn)
      ReDim PromoKitt(0)
      Registros = 0
      If dt.Rows.Count > 0 Then
        For Each dr In dt.Rows
          ' Same date check as PromoPart: only rules flagged with VIGENCIA must have the POS date
          ' between FECHAI and FECHAF.
          If dr.Item("VIGENCIA") = True Then
            m = dr.Item("FECHAI")
            k = dr.Item("FECHAF")
            time = DameFechaPOS()
            If m <= time And k >= time Then
            Else
              Continue For
            End If
          End If
          Registros = Registros + 1
          ReDim Preserve PromoKitt(Registros)
          PromoKitt(Registros).Clave = dr.Item("CLAVE")
          PromoKitt(Registros).Vigencia = dr.Item("VIGENCIA")
          PromoKitt(Registros).FechaI = dr.Item("FECHAI")
          PromoKitt(Registros).FechaF = dr.Item("FECHAF")
          PromoKitt(Registros).PrecioOferta = dr.Item("PRECIO_OFERTA")

          j = 0
          ' Each POL_INVENTARIO row becomes one component with its code, quantity and price. For
          ' example, a kit with two rows fills Contenido(1) and Contenido(2) and leaves slot 0
          ' empty.
          Query = "SELECT CODIGO, CANTIDAD, PRECIO " & _
                  "FROM POL_INVENTARIO " & _
                  "WHERE CLAVE='" & EscapaTextoSQL(dr.Item("CLAVE")) & "'"
          dt2 = conx.LeerSQL(Query, conn)
          If dt2.Rows.Count > 0 Then
            ReDim Preserve PromoKitt(Registros).Contenido(dt2.Rows.Count)
          End If
          For Each dr2 In dt2.Rows
            j += 1
            PromoKitt(Registros).Contenido(j).Codigo = dr2.Item("CODIGO")
            PromoKitt(Registros).Contenido(j).Cantidad = dr2.Item("CANTIDAD")
            PromoKitt(Registros).Contenido(j).Precio = dr2.Item("PRECIO")
          Next
          i = 0
          ' Document keys for the kit go into Doctos from index 1, as in the PARTIDAS loaders.
          Query2 = "SELECT CLAVE_DOCTO " & _
                              "FROM POL_DOCTOS " & _
                              "WHERE CLAVE_POL='" & EscapaTextoSQL(dr.Item("CLAVE")) & "'"
          dt3 = conx.LeerSQL(Query2, conn)
          If dt3.Rows.Count > 0 Then
            ReDim Preserve PromoKitt(Registros).Doctos(dt3.Rows.Count)
          End If
          For Each dr3 In dt3.Rows
            i += 1
            PromoKitt(Registros).Doctos(i) = dr3.Item("CLAVE_DOCTO")
          Next

        Next

      End If


    Catch ex As Exception
      ' On error, PromoKitt keeps only the kits added before the failure.
      MsgBox("Error al cargar Politicas Kitts" & vbCr & ex.Message)
    End Try
    ' Runs after both the success and error paths, closing the connection opened at the start of
    ' the sub.
    conn.Close()
  End Sub


End Class
