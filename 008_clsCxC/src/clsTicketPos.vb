' Prints the ticket for one sale, identified by IDVenta, from a layout INI at Ruta. Header lines
' come from section CABEZA, one or two lines per sale item from DETALLE1 and DETALLE2, and footer
' lines from PIE. Each header or footer entry starts with a keyword (CAMPO, TEXTO, DATOS, FUNCION,
' BLANCO, CAT, CAF, CONDICION) that picks an Imprime_* parser; the parser returns an FID whose
' Texto is queued on a clsImpimir, and Imprimir sends the queue once at the end. Values are read
' with SQL through clsNotas and clsConexiones, and strAux switches the CABEZAS and PARTIDAS table
' names to their _PAGOS variants for COBROS. Regresa_Funcion fills the shared FPago and
' FReferencia arrays and sets fp and Ref, which the footer loop checks right after parsing each
' line, so callers set Ruta, IDVenta and optionally Reimpresion, Pago and Cambio before calling
' Imprime.
Imports System.Data.Odbc

Public Class clsTicketPos
    ''' <summary>
    ''' Layout line currently being parsed. Imprime reuses it for both the header loop and the
    ''' footer loop.
    ''' </summary>
    Private Aux As String
    Structure Detalle
        Public Tabla As String
        Public Campo As String
        Public Pos As Integer
        Public Formato As String
        Public Longitud As Integer
    End Structure
    ''' <summary>
    ''' Parsed DETALLE1/DETALLE2 entry as built by AnalizaDetalle. CampoDet is "TABLE.FIELD" for the
    ''' SELECT list, X is the target column, AlineacionDet is 0 (left), 1 (centred) or 2
    ''' (right-anchored), and Formato and Longitud are optional.
    ''' </summary>
    Structure Esquema_Detalles
        Public TablaDet As String
        Public CampoDet As String
        Public ValorDet
        Public X As Double
        Public Y As Double
        Public AlineacionDet As String
        Public Formato As String
        Public Longitud As Integer
    End Structure
    ''' <summary>
    ''' Result of parsing one header or footer entry. Imprime only prints Texto; the parsers use
    ''' Columna, Alineacion and Formato internally to build that text. The prefixes map as $ to 0, @
    ''' to 1 and % to 2, and no prefix also gives 0.
    ''' </summary>
    Structure FID
        Public Tabla As String
        Public Campo As String
        Public Columna As Integer
        Public Formato As String
        Public Alineacion As Integer
        Public Texto As String
    End Structure
    Private Det() As Detalle
    Private Cadenota()() As String
    ''' <summary>
    ''' Filled by Imprime_Campo_Det with the DETALLES lines of a format file, 1-based, with element
    ''' 0 left empty.
    ''' </summary>
    Private Renglones() As String
    Private Cajero As String
    Private Const Salto As String = ""
    ''' <summary>
    ''' Counts layout lines as they are printed. Before the item rows it is reset to 0 and then
    ''' serves as the row index into the DETALLE2 result set, so the two item queries are matched by
    ''' position.
    ''' </summary>
    Private Renglon As Long
    ''' <summary>
    ''' When True, Imprime prints a centred reprint banner ahead of the header.
    ''' </summary>
    Public Reimpresion As Boolean
    ''' <summary>
    ''' Path of the layout INI that ObtenerDatosIni reads for the CABEZA, DETALLE1, DETALLE2 and PIE
    ''' sections.
    ''' </summary>
    Public Ruta As String
    ''' <summary>
    ''' Amount tendered, returned by the layout function PAGO through DamePago. Zero or negative
    ''' values come back as 0.
    ''' </summary>
    Public Pago As Double
    ''' <summary>
    ''' Change given, returned by the layout function CAMBIO through DameCambio. Zero or negative
    ''' values come back as 0.
    ''' </summary>
    Public Cambio As Double
    Private Const MConstante As Integer = 10
    Private Cobrador As Boolean = False
    ''' <summary>
    ''' Sale header ID. It is concatenated into every query that reads the sale, its items, its
    ''' payments and its references.
    ''' </summary>
    Public IDVenta As Long

    Private Impresora As String
    Private Fecha As String
    Private Archivo As String
    ''' <summary>
    ''' Parsed DETALLE1 and DETALLE2 columns, indexed from 1 to the entry count. Index 0 stays
    ''' unfilled because every loop over them starts at 1.
    ''' </summary>
    Private Detalles1() As Esquema_Detalles
    Private Detalles2() As Esquema_Detalles
    ''' <summary>
    ''' Table-name suffix appended to CABEZAS and PARTIDAS. Imprime sets it to "_PAGOS" when the
    ''' cash box type is COBROS.
    ''' </summary>
    Private strAux As String

    ''' <summary>
    ''' One payment line for the footer: a concept and its amount, filled from INGRESOS_EGRESOS by
    ''' the FORMASPAGO function.
    ''' </summary>
    Structure regPago
        Dim Concepto As String
        Dim Monto As Double
    End Structure

    ''' <summary>
    ''' One referenced sale for the footer: its ID text as Concepto and that sale's TOTAL as Monto,
    ''' filled by the REFERENCIA function.
    ''' </summary>
    Structure regReferencias
        Dim Concepto As String
        Dim Monto As Double
    End Structure

    ''' <summary>
    ''' FPago and fp are written by FORMASPAGO, and FReferencia and Ref by REFERENCIA. The footer
    ''' loop clears both flags before each line but does not clear the arrays.
    ''' </summary>
    Private FPago() As regPago
    Private fp As Boolean
    Private FReferencia() As regReferencias
    Private Ref As Boolean = False


    ''' <summary>
    ''' Builds the ticket in three passes: the header entries, then the item rows, then the footer
    ''' entries. Every line is queued on impr, and nothing reaches the printer until the final
    ''' Imprimir call.
    ''' </summary>
    Sub Imprime(ByVal strTipoCaja As String)
        Dim Punto As Integer
        Dim Campo As String
        Dim Dato As String
        Dim Talla, Color, Precio As String
        Dim Nota As clsNotas
        Dim BgExiste, Condicion As Boolean
        Dim rsDetCon As Object
        Dim rsDetVen As DataRow
        Dim DataRow As DataRow
        Dim DatArt(,) As String
        Dim DatCab(,) As String
        Dim i As Integer
        Dim j As Integer = 0
        Dim Max As Integer
        Dim jj As Integer = 0
        Dim x As Long
        Dim cmdRegCaja As OdbcCommand
        Dim DefRen() As String
        Dim DefRen2() As String
        Dim IDPag As Integer
        Dim IDCli As String
        Dim Mayor As Integer
        Dim FID As FID
        Dim Columna As Integer

        Dim impr As New clsImpimir

        Dim a As Integer
        Dim b As Integer
        Dim Paso As Integer
        Dim RenglonDetalle As String
        Dim rs As DataTable
        Dim rs2 As DataTable
        Dim cadenaDet$
        Dim cadena$
        Dim i2 As Integer
        Dim Contador As Integer
        Dim n As Integer
        Dim Caract As Integer
        Dim Cmd As OdbcCommand
        Dim Detalle As String
        Dim Detalle2 As String
        Dim Dia As Integer
        Dim Mes As Integer
        Dim Ano As Integer
        Dim FechaReg As Date
        Dim Caracteres As Integer
        Dim Caracteres2 As Long
        Dim cmdRs As OdbcCommand
        Dim rsEmp As DataTable
        Dim f As Integer
        Dim Y2 As Integer

        If Reimpresion = True Then
            impr.TextoCentro("**** REIMPRESION DE TICKET ****")
        End If

        ' Any other cash box type leaves strAux unchanged, so the queries use whatever suffix the
        ' field already holds.
        If strTipoCaja = "COBROS" Then
            strAux = "_PAGOS"
        End If

        Condicion = False

        i = 1
        ' Keys are read as RENGLON1, RENGLON2 and so on, and the loop stops at the first key whose
        ' value is empty. A gap in the numbering therefore ends the section.
        Aux = UCase(ObtenerDatosIni(Ruta, "CABEZA", "RENGLON" & i, ""))

        Do While Len(Aux) > 0
            Condicion = False
            FID = New FID
            Aux = UCase(Aux)
            ' Mid(Aux, 7) drops the five-letter keyword and one separator, so
            ' "CAMPO:CABEZAS#TOTAL#20" is handed on as "CABEZAS#TOTAL#20". FUNCION is seven
            ' letters long, so it uses Mid(Aux, 9) instead.
            If Mid(Aux, 1, 5) = "CAMPO" Then
                Aux = Mid(Aux, 7)
                FID = Imprime_Campo(Aux)
            Else
                If Mid(Aux, 1, 5) = "TEXTO" Then
                    Aux = Mid(Aux, 7)
                    FID = Imprime_Texto(Aux)
                Else
                    If Mid(Aux, 1, 5) = "DATOS" Then
                        Aux = Mid(Aux, 7)
                        FID = Imprime_Datos(Aux)
                    Else
                        If Mid(Aux, 1, 7) = "FUNCION" Then
                            Aux = Mid(Aux, 9)
                            FID = Imprime_Funcion(Aux)
                        Else
                            ' A BLANCO header entry prints a single space, while the footer
                            ' version prints an empty string.
                            If Mid(Aux, 1, 6) = "BLANCO" Then
                                FID.Texto = " "
                            Else
                                ' CAT and CAF entries are passed whole; Imprime_Cat and
                                ' Imprime_Caf strip the first four characters themselves.
                                If Mid(Aux, 1, 3) = "CAT" Then
                                    FID = Imprime_Cat(Aux)
                                Else
                                    If Mid(Aux, 1, 3) = "CAF" Then
                                        FID = Imprime_Caf(Aux)
                                    Else
                                        ' CONDICION entries, and any entry with an unknown
                                        ' keyword, leave FID as the fresh empty value made at the
                                        ' top of the loop.
                                        If Mid(Aux, 1, 9) = "CONDICION" Then
                                            Imprime_Condicion(Aux)
                                            Condicion = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Exactly one TextoIzquierda call is made per header entry, whatever kind of entry it
            ' is.
            impr.TextoIzquierda(FID.Texto)

            i = i + 1
            Renglon = Renglon + 1

            ' Only the first read is upper-cased before the loop; the loop upper-cases each later
            ' value at its top.
            Aux = ObtenerDatosIni(Ruta, "CABEZA", "RENGLON" & i, "")
        Loop

        Dim rsDetalle1 As DataTable = New DataTable
        Dim rsDetalle2 As DataTable = New DataTable
        Dim Nota1 As clsNotas = New clsNotas

        i = 1
        ' Collects DETALLE1 entries into DefRen(1..i). With RENGLON1 to RENGLON3 present, i
        ' reaches 4, the empty RENGLON4 read brings it back to 3, and an empty section leaves i at
        ' -1. The first pass of the loop reads RENGLON1 a second time.
        Detalle = ObtenerDatosIni(Ruta, "DETALLE1", "RENGLON" & i, "")
        If Len(Detalle) = 0 Then
            i = -1
        End If

        Do While Len(Detalle) > 0
            Detalle = ObtenerDatosIni(Ruta, "DETALLE1", "RENGLON" & i, "")
            If Detalle = "" Then
                i = i - 1
                Exit Do
            Else

                ' Renames PARTIDAS to PARTIDAS_PAGOS in the entry so that its table prefix matches
                ' the table joined by the query below.
                Detalle = Replace(Detalle, "PARTIDAS", "PARTIDAS" & strAux)

                ' The array grows by one element for each entry, and index 0 is never written.
                ReDim Preserve DefRen(i)
                DefRen(i) = Detalle
                i = i + 1
            End If
        Loop

        ' Same collection for DETALLE2 into DefRen2(1..j), with j set to -1 when the section is
        ' empty.
        j = 1
        Detalle2 = ObtenerDatosIni(Ruta, "DETALLE2", "RENGLON" & j, "")
        If Len(Detalle2) = 0 Then
            j = -1
        End If


        Do While Len(Detalle2) > 0
            Detalle2 = ObtenerDatosIni(Ruta, "DETALLE2", "RENGLON" & j, "")
            If Detalle2 = "" Then
                j = j - 1
                Exit Do
            Else

                Detalle2 = Replace(Detalle2, "PARTIDAS", "PARTIDAS" & strAux)

                ReDim Preserve DefRen2(j)
                DefRen2(j) = Detalle2
                j = j + 1
            End If
        Loop

        ' Items are printed when at least one detail section has entries. If the other section is
        ' empty, ReDim to -1 gives a zero-length array and its For loops do not run.
        If Not (i = -1 And j = -1) Then

            ReDim Detalles1(i)
            ReDim Detalles2(j)

            For a = 1 To i
                Detalles1(a) = AnalizaDetalle(DefRen(a))
            Next

            For b = 1 To j
                Detalles2(b) = AnalizaDetalle(DefRen2(b))
            Next

            RenglonDetalle = ""

            ' Joins the CampoDet values with commas, giving for example
            ' "PARTIDAS.CODIGO,INVENTARIO.DESCRIPCION", and the trailing comma is removed below.
            For Paso = 1 To i
                RenglonDetalle = RenglonDetalle & Detalles1(Paso).CampoDet & ","
            Next

            ' Without DETALLE1 columns, only the item ID is selected. rs still returns one row per
            ' item and drives the print loop, which is needed when only DETALLE2 is defined.
            If i > 0 Then
                RenglonDetalle = Mid(RenglonDetalle, 1, Len(RenglonDetalle) - 1)
            Else
                RenglonDetalle = "PARTIDAS" & strAux & ".ID"
            End If

            Dim cmdDetalles As OdbcCommand
            ' Joins the sale header, its items and the inventory by CODIGO, filters on IDVenta and
            ' orders by NUM_PARTIDA and then ID. The DETALLE2 query uses the same join and order,
            ' so row n of both result sets is the same item.
            cadenaDet = "Select " & RenglonDetalle & " FROM " & " (CABEZAS" & strAux & " INNER JOIN PARTIDAS" & strAux & " ON CABEZAS" & strAux & ".ID = PARTIDAS" & strAux & ".IDVENTA" & ") INNER JOIN INVENTARIO ON " & "PARTIDAS" & strAux & ".CODIGO = INVENTARIO.CODIGO " & " WHERE CABEZAS" & strAux & ".ID=" & IDVenta & " ORDER BY PARTIDAS" & strAux & ".NUM_PARTIDA" & ", PARTIDAS" & strAux & ".ID ASC"
            ' Layout entries may write names in braces; these become square brackets, the quoting
            ' form for identifiers in the SQL text.
            cadenaDet = Replace(cadenaDet, "{", "[")
            cadenaDet = Replace(cadenaDet, "}", "]")

            rs = Nota1.LeerSQL(cadenaDet)

            ' The second query runs only when DETALLE2 has entries. Otherwise rs2 stays unset and
            ' the DETALLE2 loop below does not run.
            If j > 0 Then
                cadena = ""

                For Paso = 1 To j
                    cadena = cadena & Detalles2(Paso).CampoDet & ","
                Next

                cadena = Mid(cadena, 1, Len(cadena) - 1)
                cadena = "Select " & cadena & " FROM " & " (CABEZAS" & strAux & " INNER JOIN PARTIDAS" & strAux & " ON CABEZAS" & strAux & ".ID = PARTIDAS" & strAux & ".IDVENTA" & ") INNER JOIN INVENTARIO ON " & "PARTIDAS" & strAux & ".CODIGO = INVENTARIO.CODIGO " & " WHERE CABEZAS" & strAux & ".ID=" & IDVenta & " ORDER BY PARTIDAS" & strAux & ".NUM_PARTIDA" & ", PARTIDAS" & strAux & ".ID ASC"
                cadena = Replace(cadena, "{", "[")
                cadena = Replace(cadena, "}", "]")

                rs2 = Nota1.LeerSQL(cadena)
            End If

            For Each DataRow In rs.Rows

            Next

            Renglon = 0
            ' Line width comes from Ticket.ini beside the executable and defaults to 40
            ' characters.
            Caracteres = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", "CARACTERES", "40")

            For Each rsDetCon In rs.Rows

                Dim Buf As String
                ' Each item line starts as Caracteres spaces, and values are laid over it with the
                ' Mid statement. The Mid statement never changes the string length, so anything
                ' past the width is cut off.
                Buf = Space(Caracteres)

                For a = 1 To i
                    Dim campo2 As String
                    campo2 = Detalles1(a).CampoDet
                    ' Keeps only what follows the first "." and drops any braces, so
                    ' "PARTIDAS_PAGOS.PRECIO" becomes the column name "PRECIO" as it appears in
                    ' the DataTable.
                    campo2 = Mid(campo2, InStr(campo2, ".") + 1)
                    campo2 = Replace(Replace(campo2, "{", ""), "}", "")
                    ' A NULL value leaves that column blank on the line.
                    If rsDetCon(campo2) Is DBNull.Value Then
                    Else
                        Dim dat As Object
                        dat = rsDetCon(campo2)
                        ' Truncation to Longitud happens first, so the Format pattern is applied
                        ' to the truncated text.
                        If Detalles1(a).Longitud > 0 Then
                            dat = Mid(dat, 1, Detalles1(a).Longitud)
                        End If

                        If Len(Detalles1(a).Formato) > 0 Then
                            dat = Format(dat, Detalles1(a).Formato)
                        End If

                        ' Left alignment starts at X. Centred alignment starts half the length
                        ' before X and never before column 1, so X 20 with "ABCD" starts at 18.
                        ' Right alignment ends at X-1, so X 40 with "$12.50" fills columns 34 to
                        ' 39.
                        If Detalles1(a).AlineacionDet = 0 Then
                            Columna = Detalles1(a).X
                            Mid$(Buf, Columna) = dat
                        ElseIf Detalles1(a).AlineacionDet = 1 Then
                            Columna = Detalles1(a).X
                            Mid$(Buf, Math.Max(1, Columna - Len(dat) \ 2)) = dat
                        ElseIf Detalles1(a).AlineacionDet = 2 Then
                            Columna = Detalles1(a).X
                            Mid$(Buf, Columna - Len(dat)) = dat
                        End If

                    End If
                Next

                ' The DETALLE1 line is printed for every item whenever DETALLE1 has columns, even
                ' if all values were NULL.
                If i > 0 Then
                    impr.TextoIzquierda(Buf)
                End If

                Buf = Space(Caracteres)

                For b = 1 To j
                    Dim campo2 As String
                    campo2 = Detalles2(b).CampoDet
                    campo2 = Mid(campo2, InStr(campo2, ".") + 1)
                    campo2 = Replace(Replace(campo2, "{", ""), "}", "")

                    ' Picks the DETALLE2 row at the same position as the current DETALLE1 row,
                    ' relying on both queries sharing the same ordering.
                    rsDetVen = rs2(Renglon)
                    ' A bracketed name is unwrapped: the text after "[" is taken and its last
                    ' character dropped, so "[NOMBRE]" becomes "NOMBRE".
                    If InStr(campo2, "[") Then
                        campo2 = Mid(campo2, InStr(campo2, "[") + 1)
                        campo2 = Mid(campo2, 1, Len(campo2) - 1)
                    End If

                    If rsDetVen(campo2) Is DBNull.Value Then
                    Else
                        Dim dat As Object
                        dat = rsDetVen(campo2)
                        If Detalles2(b).Longitud > 0 Then
                            dat = Mid(dat, 1, Detalles2(b).Longitud)
                        End If

                        If Len(Detalles2(b).Formato) > 0 Then
                            dat = Format(dat, Detalles2(b).Formato)
                        End If

                        If Detalles2(b).AlineacionDet = 0 Then
                            Columna = Detalles2(b).X
                            Mid$(Buf, Columna) = dat
                        ElseIf Detalles2(b).AlineacionDet = 1 Then
                            Columna = Detalles2(b).X
                            Mid$(Buf, Math.Max(1, Columna - Len(dat) \ 2)) = dat
                        ElseIf Detalles2(b).AlineacionDet = 2 Then
                            Columna = Detalles2(b).X
                            ' A right-aligned DETALLE2 column with no column number is anchored at
                            ' 40, so its text ends at column 39.
                            If Columna = 0 Then
                                Columna = 40
                            End If
                            Mid$(Buf, Columna - Len(dat)) = dat
                        End If

                    End If
                Next

                ' A DETALLE2 line that comes out blank is skipped, while the DETALLE1 line
                ' above it is printed whenever DETALLE1 has lines.
                If Len(Trim(Buf)) > 0 Then
                    impr.TextoIzquierda(Buf)
                End If

                ' Moves to the next item's position in rs2.
                Renglon = Renglon + 1
            Next

        End If

        i = 1

        Aux = UCase(ObtenerDatosIni(Ruta, "PIE", "RENGLON" & i, ""))

        Do While Len(Aux) > 0
            ' Clearing the flags on every pass means the payment or reference lists are printed
            ' only on the footer line whose FUNCION set them.
            fp = False
            Condicion = False
            Ref = False
            FID = New FID
            Aux = UCase(Aux)

            If Mid(Aux, 1, 5) = "CAMPO" Then
                Aux = Mid(Aux, 7)
                FID = Imprime_Campo(Aux)
            Else
                If Mid(Aux, 1, 5) = "TEXTO" Then
                    Aux = Mid(Aux, 7)
                    FID = Imprime_Texto(Aux)
                Else
                    If Mid(Aux, 1, 5) = "DATOS" Then
                        Aux = Mid(Aux, 7)
                        FID = Imprime_Datos(Aux)
                    Else
                        If Mid(Aux, 1, 7) = "FUNCION" Then
                            Aux = Mid(Aux, 9)
                            FID = Imprime_Funcion(Aux)
                        Else
                            If Mid(Aux, 1, 6) = "BLANCO" Then
                                FID.Texto = ""
                            Else
                                If Mid(Aux, 1, 3) = "CAT" Then
                                    FID = Imprime_Cat(Aux)
                                Else
                                    If Mid(Aux, 1, 3) = "CAF" Then
                                        FID = Imprime_Caf(Aux)
                                    Else
                                        If Mid(Aux, 1, 9) = "CONDICION" Then
                                            Imprime_Condicion(Aux)
                                            Condicion = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Each reference is printed on a 40-character line, with the concept from column 5 and
            ' the amount ending at column 24. For example, 1234.5 formats to "$1,234.50", which is
            ' 9 characters and starts at 16. The line's own text is still printed after the list.
            If Ref = True Then

                If Not FReferencia Is Nothing Then

                    For G As Integer = 0 To UBound(FReferencia)

                        Dim Cant As String
                        Dim Dat As String
                        Dim importe As String

                        Cant = Space(40)
                        Mid(Cant, 5) = FReferencia(G).Concepto
                        importe = Format(FReferencia(G).Monto, "$#,##0.00")
                        Mid(Cant, 25 - Len(importe)) = importe

                        impr.TextoIzquierda(Cant)
                    Next

                End If

            End If

            ' When FORMASPAGO ran, the payment list replaces the entry's own text. Amounts end two
            ' columns before the line width: with width 40, "$100.00" starts at 32 and ends at 38.
            If Not fp Then
                impr.TextoIzquierda(FID.Texto)
            Else

                If Not FPago Is Nothing Then

                    Dim j2 As Integer

                    Caract = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", "CARACTERES", 40)

                    For j2 = 0 To UBound(FPago)

                        Dim Cant As String
                        Dim Dat As String
                        Dim importe As String

                        Cant = Space(Caract)
                        Mid(Cant, 5) = FPago(j2).Concepto
                        importe = Format(FPago(j2).Monto, "$#,##0.00")
                        Mid(Cant, Caract - 1 - Len(importe)) = importe

                        impr.TextoIzquierda(Cant)
                    Next

                End If
            End If


            i = i + 1
            Renglon = Renglon + 1

            Aux = ObtenerDatosIni(Ruta, "PIE", "RENGLON" & i, "")
        Loop

        ' Sends all queued lines to the printer in a single call.
        impr.Imprimir()

    End Sub

    ''' <summary>
    ''' Returns the DESCRIPCION of the policy with the given CLAVE, using the caller's connection.
    ''' Single quotes in the key are doubled so that they stay inside the SQL string literal.
    ''' </summary>
    Private Function NombrePolitica(ByVal Clave As String, ByVal Cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection) As String

        Dim rs As DataTable

        rs = Cls.LeerSQL("SELECT DESCRIPCION FROM POLITICAS WHERE CLAVE='" & Replace(Clave, "'", "''") & "'", cnx)

        NombrePolitica = rs(0)(0)

    End Function

    ''' <summary>
    ''' DataColumnCollection returns Nothing for an unknown column name, so this reports a column's
    ''' presence without raising an error.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String, ByVal dt As DataTable) As Boolean

        If dt.Columns(Columna) Is Nothing Then
            ExisteColumna = False
        Else
            ExisteColumna = True
        End If

    End Function

    ''' <summary>
    ''' Parses a detail entry of the form "[prefix]TABLE#FIELD#COLUMN[OPTIONS]", with the whole
    ''' entry upper-cased first, format patterns included. For example,
    ''' "%PARTIDAS#PRECIO#40[LONGITUD=8;FORMATO=0.00]" gives AlineacionDet 2, CampoDet
    ''' "PARTIDAS.PRECIO", X 40, Longitud 8 and Formato "0.00".
    ''' </summary>
    Private Function AnalizaDetalle(ByVal Texto As String) As Esquema_Detalles

        Texto = UCase(Texto)

        Dim Pos1, Pos2 As Integer
        Dim Cadena, X As String
        Dim Bloque As String

        ' X is the text before the first "#", which is the table name plus any alignment prefix.
        X = Mid(Texto, 1, InStr(Texto, "#") - 1)

        Dim strAlineacion As String

        strAlineacion = Mid(X, 1, 1)

        If strAlineacion = "$" Then
            X = Mid(X, 2)
            AnalizaDetalle.AlineacionDet = 0
            ' With a prefix, the field starts at Len(table)+3 (prefix, table, "#"). In
            ' "%PARTIDAS#PRECIO#40" the field starts at position 11 and runs 6 characters up to
            ' the next "#".
            Cadena = Mid(Texto, Len(X) + 3, InStr(Len(X) + 3, Texto, "#") - Len(X) - 3)
        ElseIf strAlineacion = "@" Then
            X = Mid(X, 2)
            AnalizaDetalle.AlineacionDet = 1
            Cadena = Mid(Texto, Len(X) + 3, InStr(Len(X) + 3, Texto, "#") - Len(X) - 3)
        ElseIf strAlineacion = "%" Then
            X = Mid(X, 2)
            AnalizaDetalle.AlineacionDet = 2
            Cadena = Mid(Texto, Len(X) + 3, InStr(Len(X) + 3, Texto, "#") - Len(X) - 3)
        Else
            AnalizaDetalle.AlineacionDet = 0
            ' Without a prefix, the field starts one position earlier, at Len(table)+2.
            Cadena = Mid(Texto, Len(X) + 2, InStr(Len(X) + 2, Texto, "#") - Len(X) - 2)
        End If

        AnalizaDetalle.CampoDet = X & "." & Cadena


        ' The column number is taken after the last "#" before any "[". Options therefore may
        ' contain "#" without affecting it.
        If InStr(Texto, "[") > 0 Then
            Bloque = Mid(Texto, 1, InStr(Texto, "[") - 1)
        Else
            Bloque = Texto
        End If

        Cadena = Mid(Bloque, InStrRev(Bloque, "#") + 1)
        ' Val reads leading digits only, so "40" gives 40 and a missing number gives 0.
        AnalizaDetalle.X = Val(Cadena)
        Dim Longitud As String
        Longitud = 0

        If InStr(Texto, "[") > 0 And InStr(Texto, "]") > 0 Then
            Pos1 = InStrRev(Texto, "[") + 1
            Pos2 = InStrRev(Texto, "]")
            Bloque = Mid(Texto, Pos1, Pos2 - Pos1)

            If InStr(Bloque, "LONGITUD") Then
                ' Takes "LONGITUD=8;..." up to and including the ";" and then keeps what follows
                ' "=", giving "8;". Val ignores the trailing ";".
                Longitud = Mid(Bloque, InStr(Bloque, "LONGITUD"))
                If InStr(Longitud, ";") Then
                    Longitud = Mid(Longitud, 1, InStr(Longitud, ";"))
                End If
                Longitud = Mid(Longitud, InStr(Longitud, "=") + 1)
                AnalizaDetalle.Longitud = Val(Longitud)
            End If

            Dim Formato As String
            If InStr(Bloque, "FORMATO") Then
                ' The FORMATO value runs from "=" to the next ";" or to the end of the options,
                ' and it is stored without further change.
                Formato = Mid(Bloque, InStr(Bloque, "FORMATO"))
                If InStr(Formato, ";") Then
                    Formato = Mid(Formato, 1, InStr(Formato, ";") - 1)
                End If
                Formato = Mid(Formato, InStr(Formato, "=") + 1)
                AnalizaDetalle.Formato = Formato
            End If
        End If


    End Function


    ''' <summary>
    ''' Handles "[prefix]TEXT#COLUMN" entries. X is everything before the last "#", with the prefix
    ''' removed. When the column is above 0 the result is that many spaces followed by X; otherwise
    ''' the entry text is returned unchanged.
    ''' </summary>
    Private Function Imprime_Texto(ByVal Texto As String) As FID

        Dim Pos1 As String
        Dim Cadena As String
        Dim Pos2 As Integer
        Dim Pos3 As Integer
        Dim X As String

        X = Mid(Texto, 1, InStrRev(Texto, "#") - 1)

        Dim strAlineacion As String

        strAlineacion = Mid(X, 1, 1)

        If strAlineacion = "$" Then
            X = Mid(X, 2)
            ' The alignment code is recorded, but the output below pads the text the same way
            ' whatever the prefix is.
            Imprime_Texto.Alineacion = 0
        ElseIf strAlineacion = "@" Then
            X = Mid(X, 2)
            Imprime_Texto.Alineacion = 1
        ElseIf strAlineacion = "%" Then
            X = Mid(X, 2)
            Imprime_Texto.Alineacion = 2
        Else
            Imprime_Texto.Alineacion = 0
        End If

        If InStr(Texto, "[") > 0 Then
            Pos1 = Mid(Texto, 1, InStr(Texto, "[") - 1)
        Else
            Pos1 = Texto
        End If

        Cadena = Mid(Pos1, InStrRev(Pos1, "#") + 1)
        Imprime_Texto.Columna = Val(Cadena)
        Dim Longitud As Integer
        Longitud = 0

        If InStr(Texto, "[") > 0 And InStr(Texto, "]") > 0 Then
            Pos3 = InStrRev(Texto, "[") + 1
            Pos2 = InStrRev(Texto, "]")
            Pos1 = Mid(Texto, Pos3, Pos2 - Pos3)
            Dim Formato As String
            Dim Alineacion As String
            Dim Ajuste As String

            If InStr(Pos1, ",") > 0 Then
                Formato = Mid(Pos1, 1, InStr(Pos1, ",") - 1)
                If InStr(Len(Formato) + 2, Pos1, ",") Then
                    Alineacion = Mid(Pos1, Len(Formato) + 2, InStr(Len(Formato) + 2, Pos1, ",") - (Len(Formato) + 2))
                    Ajuste = Mid(Pos1, Len(Formato) + Len(Alineacion) + 3)
                Else
                    Alineacion = Mid(Pos1, Len(Formato) + 2)
                End If
            Else
                Formato = Pos1
            End If


        End If

        ' The text starts one column after Columna. "GRACIAS#5" prints five spaces and then
        ' GRACIAS.
        If Imprime_Texto.Columna > 0 Then
            Texto = Space(Imprime_Texto.Columna) & X
        End If

        Imprime_Texto.Texto = Texto

    End Function

    ''' <summary>
    ''' Handles DATOS entries. It reads the column after the last "#" before "[" and stores any text
    ''' before the first comma in the brackets as Formato. The returned text is the whole
    ''' upper-cased entry, preceded by Columna spaces when Columna is above 0.
    ''' </summary>
    Private Function Imprime_Datos(ByVal Texto As String) As FID
        Texto = UCase(Texto)
        Dim Pos1 As String
        Dim Cadena As String
        Dim Pos2 As Integer
        Dim Pos3 As Integer
        Dim X As String

        X = Mid(Texto, 1, InStr(Texto, "#") - 1)

        Dim strAlineacion As String

        strAlineacion = Mid(X, 1, 1)

        If strAlineacion = "$" Then
            X = Mid(X, 2)
            Imprime_Datos.Alineacion = 0
        ElseIf strAlineacion = "@" Then
            X = Mid(X, 2)
            Imprime_Datos.Alineacion = 1
        ElseIf strAlineacion = "%" Then
            X = Mid(X, 2)
            Imprime_Datos.Alineacion = 2
        Else
            Imprime_Datos.Alineacion = 0
        End If


        If InStr(Texto, "[") > 0 Then
            Pos1 = Mid(Texto, 1, InStr(Texto, "[") - 1)
        Else
            Pos1 = Texto
        End If

        Cadena = Mid(Pos1, InStrRev(Pos1, "#") + 1)
        Imprime_Datos.Columna = Val(Cadena)
        Dim Longitud As Integer
        Longitud = 0

        If InStr(Texto, "[") > 0 And InStr(Texto, "]") > 0 Then
            Pos3 = InStrRev(Texto, "[") + 1
            Pos2 = InStrRev(Texto, "]")
            Pos1 = Mid(Texto, Pos3, Pos2 - Pos3)
            Dim Formato As String
            Dim Alineacion As String
            Dim Ajuste As String

            If InStr(Pos1, ",") > 0 Then
                Formato = Mid(Pos1, 1, InStr(Pos1, ",") - 1)
                If InStr(Len(Formato) + 2, Pos1, ",") Then
                    Alineacion = Mid(Pos1, Len(Formato) + 2, InStr(Len(Formato) + 2, Pos1, ",") - (Len(Formato) + 2))
                    Ajuste = Mid(Pos1, Len(Formato) + Len(Alineacion) + 3)
                Else
                    Alineacion = Mid(Pos1, Len(Formato) + 2)
                End If
            Else
                Formato = Pos1
            End If
            If Len(Formato) > 0 Then
                Imprime_Datos.Formato = Trim(Formato)
            End If

        End If

        If Imprime_Datos.Columna > 0 Then
            Texto = Space(Imprime_Datos.Columna) & Texto
        End If

        Imprime_Datos.Texto = Texto

    End Function


    ''' <summary>
    ''' Handles "[prefix]TABLE#FIELD#COLUMN[FORMAT]" entries. It reads the field through ValorCampo
    ''' and applies the whole bracket content as a Format pattern. Left alignment puts Columna
    ''' spaces before the value; right alignment pads it so it ends at Columna.
    ''' </summary>
    Private Function Imprime_Campo(ByVal Texto As String) As FID
        Dim Pos1 As String
        Dim Cadena As String
        Dim Pos2 As String
        Dim Inicio As Integer
        Dim Fin As Integer
        Dim X As String
        X = Mid(Texto, 1, InStr(Texto, "#") - 1)

        Dim strAlineacion As String

        strAlineacion = Mid(X, 1, 1)

        If strAlineacion = "$" Then
            X = Mid(X, 2)
            Imprime_Campo.Alineacion = 0
            ' Pos1 receives the field name, located the same way as in AnalizaDetalle:
            ' Len(table)+3 with a prefix, Len(table)+2 without.
            Pos1 = Mid(Texto, Len(X) + 3, InStr(Len(X) + 3, Texto, "#") - Len(X) - 3)
        ElseIf strAlineacion = "@" Then
            X = Mid(X, 2)
            Imprime_Campo.Alineacion = 1
            Pos1 = Mid(Texto, Len(X) + 3, InStr(Len(X) + 3, Texto, "#") - Len(X) - 3)
        ElseIf strAlineacion = "%" Then
            X = Mid(X, 2)
            Imprime_Campo.Alineacion = 2
            Pos1 = Mid(Texto, Len(X) + 3, InStr(Len(X) + 3, Texto, "#") - Len(X) - 3)
        Else
            Imprime_Campo.Alineacion = 0
            Pos1 = Mid(Texto, Len(X) + 2, InStr(Len(X) + 2, Texto, "#") - Len(X) - 2)
        End If


        If InStr(Texto, "[") > 0 Then
            Pos2 = Mid(Texto, 1, InStr(Texto, "[") - 1)
        Else
            Pos2 = Texto
        End If

        Cadena = Mid(Pos2, InStrRev(Pos2, "#") + 1)
        Imprime_Campo.Columna = Val(Cadena)
        Dim Longitud As Integer
        Longitud = 0
        ' Cleared so that an entry without brackets skips formatting below.
        Pos2 = ""

        If InStr(Texto, "[") > 0 And InStr(Texto, "]") > 0 Then
            Inicio = InStrRev(Texto, "[") + 1
            Fin = InStrRev(Texto, "]")
            Pos2 = Mid(Texto, Inicio, Fin - Inicio)
            Dim Formato As String
            Dim Alineacion As String
            Dim Ajuste As String

            If InStr(Pos2, ",") > 0 Then
                Formato = Mid(Pos2, 1, InStr(Pos2, ",") - 1)
                If InStr(Len(Formato) + 2, Pos2, ",") Then
                    Alineacion = Mid(Pos2, Len(Formato) + 2, InStr(Len(Formato) + 2, Pos2, ",") - (Len(Formato) + 2))
                    Ajuste = Mid(Pos2, Len(Formato) + Len(Alineacion) + 3)
                Else
                    Alineacion = Mid(Pos2, Len(Formato) + 2)
                End If
            Else
                Formato = Pos2
            End If

        End If

        Texto = ValorCampo(Pos1, X)

        If Len(Pos2) > 0 Then
            Texto = Format(Texto, Pos2)
        End If

        If Imprime_Campo.Columna > 0 Then
            Select Case Imprime_Campo.Alineacion
                Case 0
                    Texto = Space(Imprime_Campo.Columna) & Texto
                Case 2
                    ' Right alignment pads to exactly Columna characters. Columna 30 with
                    ' "$1,250.00" (9 characters) adds 21 spaces, so the value ends at column 30.
                    ' Centred entries receive no padding.
                    Texto = Space(Val(Imprime_Campo.Columna) - Len(Texto)) & Texto
            End Select
        End If

        Imprime_Campo.Texto = Texto

    End Function

    ''' <summary>
    ''' Reads one field of the current sale. For table CABEZAS it reads the sale header, with the
    ''' strAux suffix, by IDVenta; for CLIENTES it reads the Clientes table by Clave; for any other
    ''' table it returns "". With no matching row the Object result stays Nothing, and any error
    ''' shows a message box instead of raising.
    ''' </summary>
    Private Function ValorCampo(ByVal Campo As String, ByVal Tabla As String)
        Dim clsNota As clsNotas
        Dim cnx As Odbc.OdbcConnection
        Dim rs As DataTable

        On Error GoTo ErrHandler

        clsNota = New clsNotas
        cnx = New Odbc.OdbcConnection
        rs = New DataTable
        Dim Cte As String


        If Tabla = "CABEZAS" Then
            rs = clsNota.LeerSQL("Select " & Campo & " from " & Tabla & strAux & " where id = " & IDVenta)
            If rs.Rows.Count > 0 Then
                ValorCampo = rs(0)(0)
            End If
        ElseIf Tabla = "CLIENTES" Then
            rs = clsNota.LeerSQL("Select " & Campo & " from Clientes where Clave = """ & Cte & """")
            If rs.Rows.Count > 0 Then
                ValorCampo = rs(0)(0)
            End If
        Else
            ValorCampo = ""
        End If

        Exit Function

ErrHandler:
        MsgBox("No se encontro el campo " & Campo & " en la tabla " & Tabla & ".", vbCritical)

    End Function


    ''' <summary>
    ''' Handles "[prefix]NAME#COLUMN[FORMATO=...]" entries. It evaluates NAME with Regresa_Funcion
    ''' and, when FORMATO is given, formats Val of the result. For example, a total of "1234.5" with
    ''' FORMATO=$#,##0.00 becomes "$1,234.50", which is then preceded by Columna spaces.
    ''' </summary>
    Private Function Imprime_Funcion(ByVal Texto As String) As FID
        Texto = UCase(Texto)

        Dim Pos1 As String
        Dim Cadena As String
        Dim Pos2 As Integer
        Dim Pos3 As Integer
        Dim X As String
        X = Mid(Texto, 1, InStr(Texto, "#") - 1)

        Dim strAlineacion As String

        strAlineacion = Mid(X, 1, 1)

        If strAlineacion = "$" Then
            X = Mid(X, 2)
            Imprime_Funcion.Alineacion = 0
        ElseIf strAlineacion = "@" Then
            X = Mid(X, 2)
            Imprime_Funcion.Alineacion = 1
        ElseIf strAlineacion = "%" Then
            X = Mid(X, 2)
            Imprime_Funcion.Alineacion = 2
        Else
            Imprime_Funcion.Alineacion = 0
        End If


        If InStr(Texto, "[") > 0 Then
            Pos1 = Mid(Texto, 1, InStr(Texto, "[") - 1)
        Else
            Pos1 = Texto
        End If

        Cadena = Mid(Pos1, InStrRev(Pos1, "#") + 1)
        Imprime_Funcion.Columna = Val(Cadena)
        Dim Longitud As Integer
        Longitud = 0

        If InStr(Texto, "[") > 0 And InStr(Texto, "]") > 0 Then
            Pos2 = InStrRev(Texto, "[") + 1
            Pos3 = InStrRev(Texto, "]")
            Pos1 = Mid(Texto, Pos2, Pos3 - Pos2)

            If Len(Pos1) > 0 Then
                If InStr(Pos1, "FORMATO") Then
                    Cadena = Mid(Pos1, InStr(Pos1, "FORMATO"))
                    If InStr(Cadena, ";") Then
                        Cadena = Mid(Cadena, 1, InStr(Cadena, ";") - 1)
                    End If
                    Cadena = Mid(Cadena, InStr(Cadena, "=") + 1)
                    Imprime_Funcion.Formato = Cadena
                End If
            End If
        End If
        X = Trim(X)
        Texto = Regresa_Funcion(X)

        If Len(Imprime_Funcion.Formato) > 0 Then
            ' Val turns the function's text into a number before formatting. Functions that return
            ' an empty string therefore format as zero.
            Texto = Format(Val(Texto), Imprime_Funcion.Formato)
        End If

        If Imprime_Funcion.Columna > 0 Then
            Texto = Space(Imprime_Funcion.Columna) & Texto
        End If

        Imprime_Funcion.Texto = Texto

    End Function

    ''' <summary>
    ''' Evaluates a function named in the layout. HORA, ESCRIBETOTAL (the sale's total rounded to
    ''' cents), PAGO and CAMBIO return text. FORMASPAGO and REFERENCIA return an empty string
    ''' but fill FPago or FReferencia and set fp or Ref for the footer loop. Any other name
    ''' returns an empty string.
    ''' </summary>
    Private Function Regresa_Funcion(ByVal Tabla As String) As String
        Regresa_Funcion = ""

        Const Punto As Integer = 101

        Dim param As String
        Dim PVenta As Integer
        Dim Input As Long
        Dim CteAnt As String
        Dim Par, Frm As Long
        Dim Aux As Object
        Dim Bandera As Boolean
        Dim Existe As Boolean
        Dim PVenta2 As Integer
        Dim Foto As String
        Dim ImpD As Boolean
        Dim ImpP As Boolean
        Dim Saldo1 As Double
        Dim Saldo2 As Double
        Dim Total As Double
        Dim TTotal As Double
        Dim Importe As Double
        Dim FilaVta As String
        Dim Lista As String
        Dim Pos As Integer
        Dim Genera As Object
        Dim Foto1 As Byte
        Dim Foto2 As Byte
        Dim Foto3 As Byte
        Dim Campo As String
        Dim Buffer As String

        Dim Hoy As Date
        Dim i, k As Integer
        Dim clscliente As Object
        Dim clsPartida As Object
        Dim clsDetalle As Object

        Dim Partidas() As Object

        Dim a As Integer = 0

        Select Case Tabla
            Case "HORA"
                param = Date.Now
                ' HORA uses a 12-hour clock with an AM/PM marker and two spaces between the date
                ' and the time.
                param = Date.Now.ToString("dd/MMM/yy  hh:mm tt")
            Case "USUARIO"
            Case "ESCRIBETOTAL"
                Dim Conexion As New clsConexiones.clsConexiones
                Dim cnx As New SqlClient.SqlConnection


                ' If the connection cannot be opened, the function returns the empty string it
                ' started with.
                If Not Conexion.Conexion(cnx) Then
                    Exit Function
                End If

                Dim rs As DataTable = New DataTable

                Dim cadena As String
                cadena = "Select Total from cabezas" & strAux & " where id=" & IDVenta
                rs = Conexion.LeerSQL(cadena, cnx)

                cnx.Close()

                ' The total is rounded to cents and then returned as text through param.
                Total = rs(0)(0)
                Total = Math.Round(Total, 2)
                param = Total

            Case "REFERENCIA"
                Dim Conexion As New clsConexiones.clsConexiones
                Dim cnx As New SqlClient.SqlConnection

                If Not Conexion.Conexion(cnx) Then
                    Exit Function
                End If

                Try
                Dim rs As DataTable = New DataTable
                ' REFERENCIA always reads CABEZAS_PAGOS, whatever strAux holds. The column holds
                ' one sale ID, or several separated by commas, so "15,16" yields two entries whose
                ' amounts are each sale's CABEZAS.TOTAL.
                Dim Cadena As String = "SELECT REFERENCIA FROM CABEZAS_PAGOS WHERE ID=" & IDVenta
                Dim cadena2 As String

                rs = Conexion.LeerSQL(Cadena, cnx)

                cadena2 = rs(0)(0)

                If InStr(cadena2, ",") Then
                    Ref = True

                    Dim ncrto As String
                    Dim Subcadena As String

                    ' Splits at each comma: the head becomes the concept and the tail is kept for
                    ' the next pass. The last piece empties cadena2, which ends the loop. Val
                    ' ignores spaces, so " 16" is looked up as 16.
                    Do
                        If InStr(cadena2, ",") > 0 Then
                            ncrto = Mid(cadena2, 1, InStr(cadena2, ",") - 1)
                            cadena2 = Mid(cadena2, InStr(cadena2, ",") + 1)
                        Else
                            ncrto = cadena2
                            cadena2 = ""
                        End If
                        ReDim Preserve FReferencia(a)
                        FReferencia(a).Concepto = ncrto
                        Subcadena = "Select TOTAL FROM CABEZAS WHERE ID=" & Val(ncrto)

                        rs = Conexion.LeerSQL(Subcadena, cnx)

                        FReferencia(a).Monto = rs(0)(0)

                        a = a + 1
                    Loop While Len(cadena2) > 0
                Else
                    ' A single ID is stored at index PVenta2, which is 0 on every call.
                    Ref = True
                    ReDim Preserve FReferencia(PVenta2)
                    FReferencia(PVenta2).Concepto = cadena2
                    Cadena = "Select TOTAL FROM CABEZAS WHERE ID=" & Val(cadena2)
                    rs = Conexion.LeerSQL(Cadena, cnx)

                    FReferencia(PVenta2).Monto = rs(0)(0)
                    PVenta2 = PVenta2 + 1
                End If

                Finally
                    cnx.Close()
                End Try

            Case "FORMASPAGO"

                Dim Conexion As New clsConexiones.clsConexiones
                Dim cnx As New SqlClient.SqlConnection

                If Not Conexion.Conexion(cnx) Then
                    Exit Function
                End If

                Dim rs As DataTable = New DataTable

                Dim cadena As String

                ' Selects income rows (TIPO 'I') in INGRESOS_EGRESOS for this sale; each row's
                ' CONCEPTO and IMPORTE become one FPago entry.
                cadena = "SELECT     TOP (100) PERCENT dbo.CABEZAS" & strAux & ".ID, INGRESOS_EGRESOS.CONCEPTO, INGRESOS_EGRESOS.CANTIDAD, INGRESOS_EGRESOS.IMPORTE " & " FROM         INGRESOS_EGRESOS INNER JOIN " & " CABEZAS" & strAux & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS" & strAux & ".ID " & " WHERE INGRESOS_EGRESOS.TIPO = 'I' AND " & " INGRESOS_EGRESOS.IDVENTA = " & IDVenta & " ORDER BY CABEZAS" & strAux & ".ID"
                rs = Conexion.LeerSQL(cadena, cnx)

                cnx.Close()

                ' fp is set even when no rows come back. The footer then checks FPago against
                ' Nothing before printing the list.
                fp = True

                For Each row As Object In rs.Rows

                    ' PVenta starts at 0 on every call, so entries are written from index 0.
                    ReDim Preserve FPago(PVenta)
                    FPago(PVenta).Concepto = row("CONCEPTO")
                    FPago(PVenta).Monto = row("IMPORTE")
                    PVenta = PVenta + 1
                Next

            Case "PAGO"
                ' The Double from DamePago or DameCambio is converted to the String result and
                ' returned right away.
                Regresa_Funcion = DamePago()
                Return Regresa_Funcion
            Case "CAMBIO"
                Regresa_Funcion = DameCambio()
                Return Regresa_Funcion

        End Select


        Regresa_Funcion = param

    End Function

    ''' <summary>
    ''' Returns Pago when it is positive; otherwise it returns the Double default of 0.
    ''' </summary>
    Function DamePago() As Double

        If Pago > 0 Then
            DamePago = Pago
        End If

    End Function

    ''' <summary>
    ''' Returns Cambio when it is positive; otherwise it returns the Double default of 0.
    ''' </summary>
    Function DameCambio() As Double

        If Cambio > 0 Then
            DameCambio = Cambio
        End If

    End Function


    ''' <summary>
    ''' Parses a CONDICION entry and reads the field it names. Comparacion is the last bracketed
    ''' block, and Respuesta is cut from the first "[" of what remains.
    ''' </summary>
    Private Sub Imprime_Condicion(ByVal Texto As String)
        Dim Campo As String
        Dim ValComp As Object
        Dim Tabla As String
        Dim Pos As Integer
        Dim Operador As String
        Dim Valor As Object
        Dim Respuesta As String
        Dim Comparacion As String
        Dim Expresion As String
        Dim Cadena As String

        Comparacion = Mid(Texto, InStrRev(Texto, "["))
        Texto = Mid(Texto, 1, InStrRev(Texto, "[") - 1)
        Respuesta = Mid(Texto, InStr(Texto, "["))
        Comparacion = Mid(Comparacion, 2, Len(Comparacion) - 2)
        Respuesta = Mid(Respuesta, 2, Len(Respuesta) - 3)
        Expresion = Mid(Texto, 11)
        Cadena = ""


        ' Walks the entry until the first "=", ">" or "<", which may be followed by one more of
        ' those characters to form a two-character operator. ValComp is the text from the operator
        ' to the first ";". For "CONDICION:CABEZAS#TOTAL>=100;" the operator is ">=", ValComp is
        ' "100", and Cadena collects "CONDICION:CABEZAS#TOTAL".
        For Pos = 1 To Len(Texto)
            If Mid(Texto, Pos, 1) = "=" Or Mid(Texto, Pos, 1) = ">" Or Mid(Texto, Pos, 1) = "<" Then
                Operador = Mid(Texto, Pos, 1)
                If Mid(Texto, Pos + 1, 1) = "=" Or Mid(Texto, Pos + 1, 1) = "<" Or Mid(Texto, Pos + 1, 1) = ">" Then
                    Operador = Operador & Mid(Texto, Pos + 1, 1)
                    Pos = Pos + 1
                End If
                ValComp = Mid(Texto, Pos + 1, InStr(Texto, ";") - Pos - 1)
                Exit For
            End If
            Cadena = Cadena & Mid(Texto, Pos, 1)
        Next

        ' Drops the keyword up to ":" and splits at "#", giving table CABEZAS and field TOTAL,
        ' which are passed to ValorCampo.
        Cadena = Mid(Cadena, InStr(Cadena, ":") + 1)
        Tabla = Mid(Cadena, 1, InStr(Cadena, "#") - 1)
        Campo = Mid(Cadena, InStr(Cadena, "#") + 1)
        Valor = ValorCampo(Campo, Tabla)

        If Operador = "=" Then
            If Valor = ValComp Then
            Else
            End If
        ElseIf Operador = ">" Then
            If Valor > ValComp Then
            Else
            End If
        ElseIf Operador = "<" Then
            If Valor < ValComp Then
            Else
            End If
        ElseIf Operador = ">=" Then
            If Valor >= ValComp Then
            Else
            End If
        ElseIf Operador = "<=" Then
            If Valor <= ValComp Then
            Else
            End If
        End If

    End Sub


    ''' <summary>
    ''' Reads the DETALLES section of the format file given as Formato, counts the sale's lines in
    ''' VentasPartidas, and hands every ":"-separated piece of each layout line to Ayuda_Det
    ''' together with that line's index. On Error Resume Next makes every failing statement continue
    ''' with the next one.
    ''' </summary>
    Private Sub Imprime_Campo_Det(ByVal Formato As String)

        On Error Resume Next

        Dim CnB, CnC As Odbc.OdbcConnection
        Dim cadena() As String
        Dim rs As DataTable
        Dim Nota As clsNotas
        Dim DataRow As DataRow
        Dim A, b As Integer
        Dim j As Integer = 0
        Dim Max As Integer
        Dim jj As Integer = 0
        Dim x As Long
        Dim cmd1 As OdbcCommand
        Dim DefRen As String
        Dim IDPag As Integer
        Dim IDCli As String

        Dim FID As FID

        Dim Mayor As Integer

        Dim i, j2 As Integer
        Dim RenDet As String
        Dim Punto As Long
        Dim Buffer As String
        Dim Titulo As String


        i = 1
        Do
            RenDet = ObtenerDatosIni(Formato, "DETALLES", "RENGLON" & i, "")
            If Len(RenDet) > 0 Then
                i = i + 1
            End If
        Loop Until Len(RenDet) = 0
        i = i - 1
        ReDim Renglones(i)
        For A = 1 To i
            Renglones(A) = ObtenerDatosIni(Formato, "DETALLES", "RENGLON" & A, "")
        Next

        Nota = New clsNotas

        Dim rsMax As DataTable
        rsMax = New DataTable

        ' The HAVING filter returns one row, holding the item count, when the sale has items and
        ' no row otherwise. With no row the method exits before parsing any layout line.
        rsMax = Nota.LeerSQL("SELECT Count(VentasPartidas" & strAux & ".Codigo) AS CuentaDeCodigo, VentasPartidas" & strAux & ".idventa From VentasPartidas" & strAux & " GROUP BY VentasPartidas" & strAux & ".idventa " & " HAVING VentasPartidas" & strAux & ".idventa=" & IDVenta)

        If rsMax.Rows.Count > 0 Then
            If rsMax.Rows.Count > 0 Then
                Punto = rsMax(0)(0)
                ReDim cadena(Punto)
                Cadenota(i) = cadena
                j2 = rsMax(0)(0)
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        For A = 1 To i
            Dim Det As String
            Buffer = Renglones(A)
            Punto = 1
            Titulo = ""
            ' Each piece plus ":" is appended to Titulo, so the loop ends once the rebuilt text is
            ' at least as long as the line. "A:B" yields the pieces "A" and "B", after which
            ' Titulo is "A:B:".
            Do
                x = InStr(CInt(Punto), Buffer, ":")
                If x = 0 Then
                    Det = Mid(Buffer, Punto)
                Else
                    Det = Mid(Buffer, Punto, x - Punto)
                End If
                Titulo = Titulo & Det & ":"
                Ayuda_Det(Det, A)
                Punto = x + 1
            Loop Until Len(Titulo) >= Len(Buffer)
        Next

        For b = 1 To j
            For A = 1 To i
                If Len(Cadenota(A)(b)) > 0 Then

                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Parses one piece of a DETALLES line: an optional alignment prefix, an optional
    ''' "(TABLE#FIELD)" that becomes "TABLE.FIELD", a "LENGTH,ADJUST" pair after the last "#", and a
    ''' bracket option that is either a number for Ajuste or a format pattern. Any error shows a
    ''' message box naming the field.
    ''' </summary>
    Private Function Ayuda_Det(ByVal Texto As String, ByVal Renglon As Integer)
        Dim Pos1, Pos2 As Integer
        Dim Cadena, X As String
        Dim cmdCampo As OdbcCommand
        Dim rs As DataTable
        Dim dat As Object
        Dim Campo As String
        Dim Formato As String
        Dim Nota As clsNotas
        Dim RS2 As DataRow
        Dim N As Integer
        Dim Tabla As String

        On Error GoTo ErrHandler1

        Texto = UCase(Texto)
        X = Mid(Texto, 1, 1)

        If X = "$" Then
            Texto = Mid(Texto, 2)
            N = 0
        ElseIf X = "@" Then
            Texto = Mid(Texto, 2)
            N = 1
        ElseIf X = "%" Then
            Texto = Mid(Texto, 2)
            N = 2
        Else
            N = 0
        End If

        If InStr(Texto, ")") And InStr(Texto, ")") Then
            ' Assumes "(" is the first character. For "(PARTIDAS#PRECIO)#10,2" the field becomes
            ' "PARTIDAS.PRECIO", the length is 10 and the adjustment is 2.
            Campo = Mid(Texto, 2, InStr(Texto, ")") - 2)
            Campo = Replace(Campo, "#", ".")
            Texto = Mid(Texto, 2)
        End If

        If InStr(Texto, "[") > 0 Then
            Cadena = Mid(Texto, 1, InStr(Texto, "[") - 1)
        Else
            Cadena = Texto
        End If

        X = Mid(Cadena, InStrRev(Cadena, "#") + 1)
        Dim Longitud As Integer
        Dim Ajuste As Integer

        If InStr(X, ",") Then
            Longitud = Val(Mid(X, 1, InStr(X, ",") - 1))
            Ajuste = Val(Mid(X, InStrRev(X, ",") + 1))
        Else
            Longitud = Val(X)
            Ajuste = 0
        End If


        Tabla = Mid(Texto, 1, InStr(Texto, "#") - 1)

        If Len(Campo) = 0 Then
            Campo = Mid(Texto, Len(Tabla) + 2, InStr(Len(Tabla) + 1, Texto, "#"))
        End If

        If InStr(Campo, "#") > 0 Then
            Campo = Mid(Campo, 1, InStr(Campo, "#") - 1)
        End If

        Dim Formatos As Integer

        Formatos = 0

        If InStr(Texto, "[") > 0 And InStr(Texto, "]") > 0 Then
            Pos2 = InStrRev(Texto, "[") + 1
            Pos1 = InStrRev(Texto, "]")
            X = Mid(Texto, Pos2, Pos1 - Pos2)

            Formato = X

            ' A bracket option that is a positive number overrides Ajuste and is not used as a
            ' format.
            If Val(Formato) > 0 Then
                Ajuste = Val(Formato)
                Formato = ""
            End If
        End If

        Nota = New clsNotas

        Dim rs3 As DataTable
        rs3 = New DataTable

        Dim i As Integer = 1

        ' Item rows are read in ID order; after the loop, Texto holds the first column of the last
        ' row.
        Dim strCadena As String = "Select " & Campo & ", Codigo from VentasPartidas" & strAux & " where Idventa = " & IDVenta & " order by ID"

        rs3 = Nota.LeerSQL(strCadena)

        For Each RS2 In rs3.Rows
            Texto = RS2(0)
        Next

        If Len(Formato) > 0 Then
            Texto = Format(Texto, Formato)
        End If


        Nota = Nothing

        Exit Function

ErrHandler1:
        MsgBox("No se encontro la definición del campo " & Campo & ".", vbCritical)

    End Function

    ''' <summary>
    ''' Handles "CAT:'LABEL'#COL:[prefix]TABLE#FIELD#COL2[FORMAT]". The label, with its first and
    ''' last characters stripped, is written at COL of a 255-space buffer; the field is read through
    ''' ValorCampo and placed at COL2. Trailing spaces are trimmed from the result.
    ''' </summary>
    Private Function Imprime_Cat(ByVal Cadena As String) As FID
        Dim Pos1 As String
        Dim Cadena2 As String
        Dim Pos2 As String
        Dim X As String
        Dim Buf As String
        Dim Y As String
        Dim A As Object
        Dim Formato As String
        Dim Columna As Integer

        Cadena = Mid(Cadena, 5)
        Dim Texto As String
        Texto = Space(255)

        ' Dividir la cadena
        Y = Mid(Cadena, 1, InStr(Cadena, "#") - 1)
        ' X is the label column: the text between the first "#" and the first ":".
        X = Mid(Cadena, Len(Y) + 2)
        X = Mid(X, 1, InStr(X, ":") - 1)
        Y = Mid(Y, 2, Len(Y) - 2)

        ' Guardar información importante
        Mid$(Texto, X) = Y
        ' Everything after the first ":" is the field spec, so the label itself cannot contain
        ' ":". For "%CABEZAS#TOTAL#30[$#,##0.00]" the table is CABEZAS, the field is TOTAL and the
        ' column is 30.
        Y = Mid(Cadena, InStr(Cadena, ":") + 1)

        ' Extraer la información del texto
        Pos2 = UCase(Y)
        Pos1 = Mid(Pos2, 1, InStr(Pos2, "#") - 1)
        Dim Alineacion As Integer
        Dim strAlineacion As String

        strAlineacion = Mid(Pos1, 1, 1)

        If strAlineacion = "$" Then
            Pos1 = Mid(Pos1, 2)
            Alineacion = 0
            Cadena2 = Mid(Pos2, Len(Pos1) + 3, InStr(Len(Pos1) + 3, Pos2, "#") - Len(Pos1) - 3)
        ElseIf strAlineacion = "@" Then
            Pos1 = Mid(Pos1, 2)
            Alineacion = 1
            Cadena2 = Mid(Pos2, Len(Pos1) + 3, InStr(Len(Pos1) + 3, Pos2, "#") - Len(Pos1) - 3)
        ElseIf strAlineacion = "%" Then
            Pos1 = Mid(Pos1, 2)
            Alineacion = 2
            Cadena2 = Mid(Pos2, Len(Pos1) + 3, InStr(Len(Pos1) + 3, Pos2, "#") - Len(Pos1) - 3)
        Else
            Alineacion = 0
            Cadena2 = Mid(Pos2, Len(Pos1) + 2, InStr(Len(Pos1) + 2, Pos2, "#") - Len(Pos1) - 2)
        End If

        If InStr(Pos2, "[") > 0 Then
            Buf = Mid(Pos2, 1, InStr(Pos2, "[") - 1)
        Else
            Buf = Pos2
        End If

        Dim Longitud As String = Mid(Buf, InStrRev(Buf, "#") + 1)
        A = Val(Longitud)

        Dim Posiciones As Integer
        Posiciones = 0

        If InStr(Pos2, "[") > 0 And InStr(Pos2, "]") > 0 Then
            Dim Fin As Integer
            Posiciones = InStrRev(Pos2, "[") + 1
            Fin = InStrRev(Pos2, "]")
            Buf = Mid(Pos2, Posiciones, Fin - Posiciones)

            Dim Ajuste2 As String
            Dim Alineacion2 As String
            Dim Ajuste As String

            If InStr(Buf, ",") > 0 Then
                Ajuste2 = Mid(Buf, 1, InStr(Buf, ",") - 1)
                If InStr(Len(Ajuste2) + 2, Buf, ",") Then
                    Alineacion2 = Mid(Buf, Len(Ajuste2) + 2, InStr(Len(Ajuste2) + 2, Buf, ",") - (Len(Ajuste2) + 2))
                    Ajuste = Mid(Buf, Len(Ajuste2) + Len(Alineacion2) + 3)
                Else
                    Alineacion2 = Mid(Buf, Len(Ajuste2) + 2)
                End If
            Else
                Ajuste2 = Buf
            End If

            ' The whole trimmed bracket content becomes the Format pattern.
            If Len(Buf) > 0 Then
                Formato = Trim(Buf)
            End If
        End If

        Pos2 = ValorCampo(Cadena2, Pos1)

        If Len(Formato) > 0 Then
            Dim Resp2 As Double
            ' Formatting goes through Val, so a non-numeric field formats as zero.
            Resp2 = Val(Pos2)
            Pos2 = Format(Resp2, Formato)
        End If

        ' Left alignment starts at A. Right alignment ends at A-1, so "$1,250.00" at 30 fills
        ' columns 21 to 29. Centred values are not written.
        If A > 0 Then
            If Alineacion = 0 Then
                Mid$(Texto, A) = Pos2
            ElseIf Alineacion = 2 Then
                Mid$(Texto, A - Len(Pos2)) = Pos2
            End If
        End If

        Imprime_Cat.Texto = RTrim(Texto) & Salto

        Return Imprime_Cat

    End Function

    ''' <summary>
    ''' Handles "CAF:'LABEL'#COL:[prefix]NAME#COL2[FORMATO=...]" in the same way as CAT, but
    ''' evaluates NAME with Regresa_Funcion. For example, CAMBIO at 7.5 with FORMATO=$#,##0.00 and
    ''' the % prefix puts "$7.50" in columns 25 to 29 for COL2 30.
    ''' </summary>
    Private Function Imprime_Caf(ByVal Cadena As String) As FID
        Dim Cadena2 As String
        Dim Alineacion As Integer
        Dim Buf As String
        Dim Formato As String

        Cadena = Mid(Cadena, 5)
        Dim Texto As String
        Texto = Space(255)

        ' Dividir la cadena
        Dim Y As String
        Y = Mid(Cadena, 1, InStr(Cadena, "#") - 1)
        Dim X As String
        X = Mid(Cadena, Len(Y) + 2)
        X = Mid(X, 1, InStr(X, ":") - 1)
        Y = Mid(Y, 2, Len(Y) - 2)

        ' Guardar información importante
        Mid$(Texto, X) = Y
        Y = Mid(Cadena, InStr(Cadena, ":") + 1)

        ' Extraer la información del texto
        Dim Pos2 As String
        Pos2 = UCase(Y)

        If InStr(Pos2, "[") > 0 And InStr(Pos2, "]") > 0 Then
            Dim Pos3 As Integer
            Dim Pos4 As Integer
            Pos3 = InStrRev(Pos2, "[") + 1
            Pos4 = InStrRev(Pos2, "]")
            Buf = Mid(Pos2, Pos3, Pos4 - Pos3)

            If InStr(Buf, ",") > 0 Then
                X = Mid(Buf, 1, InStr(Buf, ",") - 1)
                If InStr(Len(X) + 2, Buf, ",") Then
                    Dim Ajuste2 As String
                    Ajuste2 = Mid(Buf, Len(X) + 2, InStr(Len(X) + 2, Buf, ",") - (Len(X) + 2))
                    Dim Alineacion2 As String
                    Alineacion2 = Mid(Buf, Len(X) + Len(Ajuste2) + 3)
                Else
                    Dim Ajuste2 As String
                    Ajuste2 = Mid(Buf, Len(X) + 2)
                End If
            Else
                X = Buf
            End If

        End If

        If Len(Buf) > 0 Then
            Formato = Trim(Buf)
        End If


        ' Strips up to a further ":" if one exists; InStr returns 0 when there is none, and the
        ' spec is then kept whole.
        Pos2 = Mid(Pos2, InStr(Pos2, ":") + 1)
        Dim Length As String
        ' The value's column is read from the first "#" up to any "[".
        Length = Mid(Pos2, InStr(Pos2, "#") + 1)

        If InStr(Length, "[") > 0 Then
            Length = Mid(Length, 1, InStr(Length, "[") - 1)
        End If

        Dim Columna As Object
        Columna = Val(Length)

        Dim strAlineacion As String

        strAlineacion = Mid(Pos2, 1, 1)

        If strAlineacion = "$" Then
            Cadena2 = Mid(Cadena2, 2)
            Alineacion = 0
            Pos2 = Mid(Pos2, 2)
        ElseIf strAlineacion = "@" Then
            Cadena2 = Mid(Cadena2, 2)
            Alineacion = 1
            Pos2 = Mid(Pos2, 2)
        ElseIf strAlineacion = "%" Then
            Cadena2 = Mid(Cadena2, 2)
            Alineacion = 2
            Pos2 = Mid(Pos2, 2)
        Else
            Alineacion = 0
        End If

        Dim Posiciones As Integer
        Posiciones = 0

        ' Keeps the function name, which is the text before the first "#" once the prefix is
        ' removed.
        Pos2 = Mid(Pos2, 1, InStr(Pos2, "#") - 1)

        ' From here on, any error jumps to the end and leaves the result's Texto unset.
        On Error GoTo ErrHandler
        Pos2 = Regresa_Funcion(Pos2)

        If Len(Formato) > 0 Then
            ' When the options contain FORMATO, everything after its "=" is used as the pattern;
            ' otherwise the whole bracket content is used.
            If InStr(Buf, "FORMATO") Then
                Formato = Mid(Buf, InStr(Buf, "FORMATO"))
                Formato = Mid(Formato, InStr(Formato, "=") + 1)
            End If
            Pos2 = Format(Val(Pos2), Formato)
        End If

        If Columna > 0 Then
            If Alineacion = 0 Then
                Mid$(Texto, Columna) = Pos2
            ElseIf Alineacion = 2 Then
                Mid$(Texto, Columna - Len(Pos2)) = Pos2
            End If
        End If

        Imprime_Caf.Texto = RTrim(Texto) & Salto

ErrHandler:

    End Function

    ''' <summary>
    ''' Directory of the running assembly, used to locate Ticket.ini.
    ''' </summary>
    Private Function AppPath() As String

        Dim s As String
        s = System.Reflection.Assembly.GetExecutingAssembly.Location  ' Determine binary location...
        Return System.IO.Path.GetDirectoryName(s)       ' ... extract just the path

    End Function


End Class
