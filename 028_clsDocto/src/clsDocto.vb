' Writes business documents to SQL Server by building INSERT statements from the DataTable schema:
' a header row plus its line rows, and cash movement rows for INGRESOS_EGRESOS. Each writer walks
' a table's columns in order. It emits the column list once, then a value list per row in which
' text and other plain values become @pN parameters through AgregaValor, booleans become 1/0
' literals and dates become quoted literals. The header insert returns its identity through
' Scope_Identity, and that identity is stamped into every line row as IDDOCTO or IDCFDI before the
' lines are inserted; for ORDENES and PEDIDOS the INVENTARIO totals are then raised. The Atomico
' variants enlist every command in the caller's transaction and never commit or roll back
' themselves.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Public Class clsDocto


    ''' <summary>
    ''' Inserts one INGRESOS_EGRESOS row per row of Ingresos inside trans, after adding IDVENTA,
    ''' FECHA, HORA, COBRADOR and USUARIO to the caller's table and filling them on every row.
    ''' Because the columns are added to the table passed in, Columns.Add throws if any of those
    ''' names already exists, so the same table cannot be passed twice. The table must already have
    ''' a CAJA column. Returns the affected-row count of the last insert, or 0 when the table has no
    ''' rows.
    ''' </summary>
    Function GrabaIngresoEgresoAtomico(ByVal Ingresos As DataTable, ByVal Fecha As DateTime, ByVal cnl As SqlConnection, ByVal trans As SqlTransaction, ByVal Usuario As String, ByVal Caja As String, Optional ByVal IDVenta As Long = 0, Optional ByVal Cobrador As Boolean = False) As Integer


        ' Built only while the first row is processed and reused for every later insert, since all
        ' rows share one schema.
        Dim columnas As String
        Dim i As Integer = 0

        Dim idventaCol As DataColumn = New DataColumn("IDVENTA")
        idventaCol.DataType = System.Type.GetType("System.Int32")
        Ingresos.Columns.Add(idventaCol)
        Dim cadena As String
        Dim Comando As String
        Dim valores As String
        Dim fechaCol As DataColumn = New DataColumn("FECHA")
        fechaCol.DataType = System.Type.GetType("System.DateTime")
        Ingresos.Columns.Add(fechaCol)
        Dim horaCol As DataColumn = New DataColumn("HORA")      'Para guardar la hora
        horaCol.DataType = System.Type.GetType("System.DateTime")
        Ingresos.Columns.Add(horaCol)
        Dim cobradorCol As DataColumn = New DataColumn("COBRADOR")      'Para guardar si es un cobrador
        cobradorCol.DataType = System.Type.GetType("System.Boolean")
        Ingresos.Columns.Add(cobradorCol)
        ' Added without a type, so it defaults to String and is sent as a parameter like the other
        ' text columns.
        Ingresos.Columns.Add("USUARIO")


        Dim Linea As DataRow

        ' Zero marks the first row, the only pass that builds the column list.
        Dim cuantasLineas As Integer = 0
        For Each Linea In Ingresos.Rows
            Linea("IDVENTA") = IDVenta
            Linea("FECHA") = Fecha
            Linea("HORA") = TimeOfDay()
            Linea("USUARIO") = Usuario
            Linea("CAJA") = Caja
            Linea("COBRADOR") = Cobrador


            valores = ""
            ' A new command per row makes parameter names restart at @p0, because AgregaValor
            ' numbers from the command's current parameter count.
            Dim Coma As SqlCommand = New SqlCommand("", cnl)
            For i = 0 To Ingresos.Columns.Count - 1

                'Si la linea es preliminar
                If cuantasLineas = 0 Then

                    columnas = columnas + Ingresos.Columns(i).ColumnName + ","

                End If


                'Si la columna es de tipo texto, la enviamos como parámetro
                If Ingresos.Columns(i).DataType Is System.Type.GetType("System.String") Then
                    ' If the first two columns are text, their values become @p0 and @p1 in this
                    ' row's command and those names go into the VALUES list.
                    valores = valores + AgregaValor(Coma, Linea(i).ToString()) + ","
                ElseIf Ingresos.Columns(i).DataType Is System.Type.GetType("System.DateTime") Then

                    If Ingresos.Columns(i).ColumnName = "FECHA" Then
                        ' With Option Strict Off the DateTime cell converts to a string in the
                        ' current culture's format. A result longer than ten characters (a date
                        ' with a time) is sent unchanged; otherwise it is taken as dd/MM/yyyy.
                        Dim fech As String = Linea(i)

                        If Len(fech) > 10 Then


                        Else
                            ' Characters 7-10, 4-5 and 1-2 turn a ten-character dd/MM/yyyy string
                            ' into eight-character yyyyMMdd, a form SQL Server reads the same
                            ' under any language setting.
                            fech = Mid(fech, 7, 4) + Mid(fech, 4, 2) + Mid(fech, 1, 2)
                        End If
                        valores = valores + AgregaValor(Coma, fech) + ","

                    Else
                        ' Any other DateTime column, HORA included, receives the current clock
                        ' time as a quoted literal rather than the cell's value.
                        valores = valores + "'" + Date.Now.ToString("HH:mm:ss") + "',"
                    End If


                ElseIf Ingresos.Columns(i).DataType Is System.Type.GetType("System.Boolean") Then
                    If Linea(i) = True Then
                        valores = valores + "1 ,"
                    Else
                        valores = valores + "0 ,"
                    End If
                Else
                    ' Numbers and other non-text values are handed over as their boxed value, so
                    ' the parameter keeps the column's type.
                    valores = valores + AgregaValor(Coma, Linea(i)) + ","
                End If


            Next

            'Le quitamos la última coma 
            valores = valores.Substring(0, valores.Length - 1)

            If cuantasLineas = 0 Then

                'Le quitamos la última coma a las columnas
                columnas = columnas.Substring(0, columnas.Length - 1)
            End If


            ' Column names come straight from the DataTable, so they must match INGRESOS_EGRESOS
            ' columns by name.
            Comando = "Insert into INGRESOS_EGRESOS (" + columnas + ") VALUES (" + valores + ")"

            Coma.CommandText = Comando
            Coma.Transaction = trans
            ' Overwritten on every row, so only the last insert's count survives.
            GrabaIngresoEgresoAtomico = Coma.ExecuteNonQuery

            cuantasLineas += 1


        Next


    End Function


    ''' <summary>
    ''' Saves a document without a transaction. It inserts the header from the first row of Cabeza,
    ''' then each Partidas row carrying the new header ID, then adjusts INVENTARIO for ORDENES or
    ''' PEDIDOS, and returns the header identity. No command sets Transaction, so the connection
    ''' must have no pending local transaction, and a failure partway leaves the earlier inserts in
    ''' place. Cabeza must have at least one row; rows after the first are ignored.
    ''' </summary>
    Public Function GrabaDocto(ByVal Cabeza As DataTable, ByVal Partidas As DataTable, ByVal tipoDocumento As String, ByVal cnl As SqlConnection) As Long
        Dim DiDebug As Boolean

        ' Reads DEBUG from the DATOS section of Conf.ini beside the application, defaulting to
        ' False; when on, each SQL text is appended to Debug.txt.
        DiDebug = globales.ObtenerDatosIni(globales.AppPath & "\Conf.ini", "DATOS", "DEBUG", False)

        'obtenemos la primera línea de la cabeza 
        Dim Linea As DataRow = Cabeza.Rows(0)

        Dim IDGen As Long = 0
        Dim strcampos As String
        Dim strValores As String
        Dim Comando As String
        Dim MiCampo As String
        Dim Fecha As String
        ' One command collects every header parameter, so they are numbered @p0 upward across the
        ' header columns.
        Dim GeneraCab As SqlCommand = New SqlCommand("", cnl)
        For i As Integer = 0 To Cabeza.Columns.Count - 1

            strcampos = strcampos + Cabeza.Columns(i).ColumnName + ","
            'Si la columna es de tipo texto, la enviamos como parámetro
            If Cabeza.Columns(i).DataType Is System.Type.GetType("System.String") Then
                MiCampo = Linea(i).ToString()
                strValores = strValores + AgregaValor(GeneraCab, MiCampo) + ","
            ElseIf Cabeza.Columns(i).DataType Is System.Type.GetType("System.DateTime") Then
                ' The cell goes to a string, back through CDate, then is formatted dd/MM/yyyy so
                ' the Mid calls can pick out yyyyMMdd. The positions rely on each date separator
                ' being one character. Header dates lose any time part.
                Fecha = Linea(i)
                Dim Fech As Date = CDate(Fecha)
                Fecha = Fech.ToString("dd/MM/yyyy")
                Fecha = Mid(Fecha, 7, 4) + Mid(Fecha, 4, 2) + Mid(Fecha, 1, 2)

                strValores = strValores + "'" + Fecha + "',"
            
            ElseIf Cabeza.Columns(i).DataType Is System.Type.GetType("System.Boolean") Then
                If Linea(i) = True Then
                    strValores = strValores + "1 ,"
                Else
                    strValores = strValores + "0 ,"
                End If
            Else
                strValores = strValores + AgregaValor(GeneraCab, Linea(i)) + ","
            End If
        Next
        strValores = strValores.Substring(0, strValores.Length - 1)
        strcampos = strcampos.Substring(0, strcampos.Length - 1)

        ' CFDI headers go to a table named exactly CFDI, while other types append _CAB; line
        ' tables always append _PART.
        If tipoDocumento = "CFDI" Then
            Comando = "Insert into " + tipoDocumento + " (" + strcampos + ") VALUES (" + strValores + "); select Scope_Identity();"
        Else
            Comando = "Insert into " + tipoDocumento + "_CAB (" + strcampos + ") VALUES (" + strValores + "); select Scope_Identity();"
        End If

        GeneraCab.CommandText = Comando
        If DiDebug Then EscribeDebug(Comando)
        ' The trailing select Scope_Identity() returns the identity made by this insert in this
        ' scope; ExecuteScalar yields it as a decimal that Option Strict Off converts to Long.
        IDGen = GeneraCab.ExecuteScalar

        ' Cleared so the line loop rebuilds the column list from the Partidas schema.
        strcampos = ""
        strValores = ""



        For i As Integer = 0 To Partidas.Rows.Count - 1
            Linea = Partidas.Rows(i)
            ' A separate command per line restarts parameter numbering at @p0 for every line.
            Dim GeneraPart As SqlCommand = New SqlCommand("", cnl)
            If tipoDocumento = "CFDI" Then
                ' Writes the header ID into the caller's Partidas row in place, so that table must
                ' have an IDCFDI or IDDOCTO column.
                Linea("IDCFDI") = IDGen
            Else
                Linea("IDDOCTO") = IDGen
            End If

            For ii As Integer = 0 To Partidas.Columns.Count - 1

                'Si la linea es preliminar
                If i = 0 Then
                    strcampos = strcampos + Partidas.Columns(ii).ColumnName + ","
                End If
                ' Clearing at the first column of each row keeps values from carrying over from
                ' the previous line.
                If ii = 0 Then
                    strValores = ""
                End If

                'Si la columna es de tipo texto, la enviamos como parámetro
                If Partidas.Columns(ii).DataType Is System.Type.GetType("System.String") Then
                    MiCampo = Linea(ii).ToString()
                    strValores = strValores + AgregaValor(GeneraPart, MiCampo) + ","
                ElseIf Partidas.Columns(ii).DataType Is System.Type.GetType("System.DateTime") Then
                    ' Line DateTime columns ignore the cell and get the current moment. The yyy
                    ' specifier prints the year with at least three digits, so a four-digit year
                    ' comes out whole as yyyyMMdd HH:mm:ss.
                    strValores = strValores + "'" + Date.Now.ToString("yyyMMdd HH:mm:ss") + "',"
                ElseIf Partidas.Columns(ii).DataType Is System.Type.GetType("System.Boolean") Then
                    If Linea(ii) = True Then
                        strValores = strValores + "1 ,"
                    Else
                        strValores = strValores + "0 ,"
                    End If
                Else
                    strValores = strValores + AgregaValor(GeneraPart, Linea(ii)) + ","
                End If

            Next

            'Le quitamos la última coma a los valores 
            strValores = strValores.Substring(0, strValores.Length - 1)

            ' Trimmed only once because later rows reuse the finished list.
            If i = 0 Then
                'Le quitamos la última coma a las columnas
                strcampos = strcampos.Substring(0, strcampos.Length - 1)
            End If


            Comando = "Insert into " + tipoDocumento + "_PART (" + strcampos + ") VALUES (" + strValores + ")"

            GeneraPart.CommandText = Comando
            If DiDebug Then EscribeDebug(Comando)
            ' Interim row count; replaced by the header ID before returning.
            GrabaDocto = GeneraPart.ExecuteNonQuery

        Next


        ' A second pass after all lines exist adds each line's CANTIDAD to PENDXRECIBIR for
        ' ORDENES, or to PENDXSURTIR for PEDIDOS, on the INVENTARIO row with the same CODIGO. A
        ' code with no matching row updates nothing and raises no error, and two lines with one
        ' code add twice.
        If tipoDocumento = "ORDENES" Then
            For i As Integer = 0 To Partidas.Rows.Count - 1
                Linea = Partidas.Rows(i)
                Comando = "UPDATE INVENTARIO SET PENDXRECIBIR = PENDXRECIBIR + @cantidad WHERE CODIGO=@codigo"

                Dim Act As SqlCommand = New SqlCommand(Comando, cnl)
                Act.Parameters.AddWithValue("@cantidad", Linea("CANTIDAD"))
                Act.Parameters.AddWithValue("@codigo", Linea("CODIGO"))
                Act.ExecuteNonQuery()
            Next
        ElseIf tipoDocumento = "PEDIDOS" Then
            For i As Integer = 0 To Partidas.Rows.Count - 1
                Linea = Partidas.Rows(i)
                Comando = "UPDATE INVENTARIO SET PENDXSURTIR = PENDXSURTIR + @cantidad WHERE CODIGO=@codigo"

                Dim Act As SqlCommand = New SqlCommand(Comando, cnl)
                Act.Parameters.AddWithValue("@cantidad", Linea("CANTIDAD"))
                Act.Parameters.AddWithValue("@codigo", Linea("CODIGO"))
                Act.ExecuteNonQuery()
            Next
        End If

        ' The caller gets the header identity, not a row count.
        GrabaDocto = IDGen

    End Function


    ''' <summary>
    ''' Appends one line to Debug.txt in the application folder, creating the file if absent, and
    ''' closes the writer on every call so each statement reaches disk before the next SQL runs.
    ''' </summary>
    Private Sub EscribeDebug(ByVal Texto As String)
        Dim archivo As String

        archivo = globales.AppPath & "\Debug.txt"

        Dim sw As IO.StreamWriter = New IO.StreamWriter(archivo, True)

        sw.WriteLine(Texto)
        sw.Close()
    End Sub

    Private Function AgregaValor(ByVal Cmd As SqlCommand, ByVal Valor As Object) As String
        Dim Nombre As String = "@p" & Cmd.Parameters.Count
        Cmd.Parameters.AddWithValue(Nombre, Valor)
        Return Nombre
    End Function

    ''' <summary>
    ''' Runs the same header, line and inventory steps as GrabaDocto, but every command joins trans,
    ''' so the caller's commit or rollback covers the whole document. Each inventory update runs
    ''' right after its own line insert in the same loop, and the UPDATE text is also logged.
    ''' Returns the header identity.
    ''' </summary>
    Function GrabaDoctoAtomico(ByVal Cabeza As DataTable, ByVal Partidas As DataTable, ByVal tipoDocumento As String, ByVal cnl As SqlConnection, ByVal trans As SqlTransaction) As Long
        Dim DiDebug As Boolean
        DiDebug = globales.ObtenerDatosIni(globales.AppPath & "\Conf.ini", "DATOS", "DEBUG", False)

        'obtenemos la primera linea de la cabeza 
        Dim Linea As DataRow = Cabeza.Rows(0)

        Dim IDGen As Long = 0
        Dim strcampos As String
        Dim strValores As String
        Dim Comando As String
        Dim MiCampo As String
        Dim Fecha As String
        Dim GeneraCab As SqlCommand = New SqlCommand("", cnl)
        For i As Integer = 0 To Cabeza.Columns.Count - 1

            strcampos = strcampos + Cabeza.Columns(i).ColumnName + ","
            'Si la columna es de tipo texto, la enviamos como parámetro
            If Cabeza.Columns(i).DataType Is System.Type.GetType("System.String") Then
                MiCampo = Linea(i).ToString()
                strValores = strValores + AgregaValor(GeneraCab, MiCampo) + ","
            ElseIf Cabeza.Columns(i).DataType Is System.Type.GetType("System.DateTime") Then
                Fecha = Linea(i)
                Dim Fech As Date = CDate(Fecha)
                Fecha = Fech.ToString("dd/MM/yyyy")
                Fecha = Mid(Fecha, 7, 4) + Mid(Fecha, 4, 2) + Mid(Fecha, 1, 2)

                strValores = strValores + "'" + Fecha + "',"
            ElseIf Cabeza.Columns(i).DataType Is System.Type.GetType("System.Boolean") Then
                If Linea(i) = True Then
                    strValores = strValores + "1 ,"
                Else
                    strValores = strValores + "0 ,"
                End If
            Else
                strValores = strValores + AgregaValor(GeneraCab, Linea(i)) + ","
            End If
        Next
        strValores = strValores.Substring(0, strValores.Length - 1)
        strcampos = strcampos.Substring(0, strcampos.Length - 1)

        If tipoDocumento = "CFDI" Then
            Comando = "Insert into " + tipoDocumento + " (" + strcampos + ") VALUES (" + strValores + "); select Scope_Identity();"
        Else
            Comando = "Insert into " + tipoDocumento + "_CAB (" + strcampos + ") VALUES (" + strValores + "); select Scope_Identity();"
        End If

        If DiDebug Then EscribeDebug(Comando)
        GeneraCab.CommandText = Comando
        ' On a connection with an open local transaction, a command must carry it or executing it
        ' throws.
        GeneraCab.Transaction = trans
        IDGen = GeneraCab.ExecuteScalar

        strcampos = ""
        strValores = ""

        For i As Integer = 0 To Partidas.Rows.Count - 1

            Linea = Partidas.Rows(i)
            Dim GeneraPart As SqlCommand = New SqlCommand("", cnl)
            If tipoDocumento = "CFDI" Then
                Linea("IDCFDI") = IDGen
            Else
                Linea("IDDOCTO") = IDGen
            End If

            For ii As Integer = 0 To Partidas.Columns.Count - 1

                'Si la linea es preliminar
                If i = 0 Then
                    strcampos = strcampos + Partidas.Columns(ii).ColumnName + ","
                End If
                If ii = 0 Then
                    strValores = ""
                End If


                'Si la columna es de tipo texto, la enviamos como parámetro
                If Partidas.Columns(ii).DataType Is System.Type.GetType("System.String") Then
                    strValores = strValores + AgregaValor(GeneraPart, Linea(ii).ToString()) + ","
                ElseIf Partidas.Columns(ii).DataType Is System.Type.GetType("System.DateTime") Then
                    strValores = strValores + "'" + Date.Now.ToString("yyyMMdd HH:mm:ss") + "',"
                ElseIf Partidas.Columns(ii).DataType Is System.Type.GetType("System.Boolean") Then
                    If Linea(ii) = True Then
                        strValores = strValores + "1 ,"
                    Else
                        strValores = strValores + "0 ,"
                    End If
                Else
                    strValores = strValores + AgregaValor(GeneraPart, Linea(ii)) + ","
                End If

            Next

            'Le quitamos la última coma a los valores 
            strValores = strValores.Substring(0, strValores.Length - 1)

            If i = 0 Then
                'Le quitamos la última coma a las columnas
                strcampos = strcampos.Substring(0, strcampos.Length - 1)
            End If


            Comando = "Insert into " + tipoDocumento + "_PART (" + strcampos + ") VALUES (" + strValores + ")"
            If DiDebug Then EscribeDebug(Comando)
            GeneraPart.CommandText = Comando
            GeneraPart.Transaction = trans
            ' Interim row count; replaced by the header ID at the end.
            GrabaDoctoAtomico = GeneraPart.ExecuteNonQuery

            ' Linea is still the row just inserted, so CANTIDAD and CODIGO come from that line.
            If tipoDocumento = "ORDENES" Then
                Comando = "UPDATE INVENTARIO SET PENDXRECIBIR = PENDXRECIBIR + @cantidad WHERE CODIGO=@codigo"
                If DiDebug Then EscribeDebug(Comando)
                Dim Act As SqlCommand = New SqlCommand(Comando, cnl)
                Act.Transaction = trans
                Act.Parameters.AddWithValue("@cantidad", Linea("CANTIDAD"))
                Act.Parameters.AddWithValue("@codigo", Linea("CODIGO"))
                Act.ExecuteNonQuery()
            ElseIf tipoDocumento = "PEDIDOS" Then
                Comando = "UPDATE INVENTARIO SET PENDXSURTIR = PENDXSURTIR + @cantidad WHERE CODIGO=@codigo"
                If DiDebug Then EscribeDebug(Comando)
                Dim Act As SqlCommand = New SqlCommand(Comando, cnl)
                Act.Transaction = trans
                Act.Parameters.AddWithValue("@cantidad", Linea("CANTIDAD"))
                Act.Parameters.AddWithValue("@codigo", Linea("CODIGO"))
                Act.ExecuteNonQuery()
            End If

        Next

        ' Returns the header identity regardless of how many lines were written.
        GrabaDoctoAtomico = IDGen
    End Function

    ''' <summary>
    ''' Repeats GrabaDoctoAtomico step for step: header insert with identity, lines stamped with
    ''' that ID, a per-line INVENTARIO update for ORDENES or PEDIDOS, all inside trans, returning
    ''' the header ID.
    ''' </summary>
    Function GrabaDoctoAtomicoTalvobex(ByVal Cabeza As DataTable, ByVal Partidas As DataTable, ByVal tipoDocumento As String, ByVal cnl As SqlConnection, ByVal trans As SqlTransaction) As Long
        Dim DiDebug As Boolean
        DiDebug = globales.ObtenerDatosIni(globales.AppPath & "\Conf.ini", "DATOS", "DEBUG", False)

        'obtenemos la primera linea de la cabeza 
        Dim Linea As DataRow = Cabeza.Rows(0)

        Dim IDGen As Long = 0
        Dim strcampos As String
        Dim strValores As String
        Dim Comando As String
        Dim Fecha As String
        Dim GeneraCab As SqlCommand = New SqlCommand("", cnl)
        For i As Integer = 0 To Cabeza.Columns.Count - 1

            strcampos = strcampos + Cabeza.Columns(i).ColumnName + ","
            'Si la columna es de tipo texto, la enviamos como parámetro
            If Cabeza.Columns(i).DataType Is System.Type.GetType("System.String") Then
                strValores = strValores + AgregaValor(GeneraCab, Linea(i).ToString()) + ","
            ElseIf Cabeza.Columns(i).DataType Is System.Type.GetType("System.DateTime") Then
                Fecha = Linea(i)
                Dim Fech As Date = CDate(Fecha)
                Fecha = Fech.ToString("dd/MM/yyyy")
                Fecha = Mid(Fecha, 7, 4) + Mid(Fecha, 4, 2) + Mid(Fecha, 1, 2)

                strValores = strValores + "'" + Fecha + "',"
            ElseIf Cabeza.Columns(i).DataType Is System.Type.GetType("System.Boolean") Then
                If Linea(i) = True Then
                    strValores = strValores + "1 ,"
                Else
                    strValores = strValores + "0 ,"
                End If
            Else
                strValores = strValores + AgregaValor(GeneraCab, Linea(i)) + ","
            End If
        Next
        strValores = strValores.Substring(0, strValores.Length - 1)
        strcampos = strcampos.Substring(0, strcampos.Length - 1)

        If tipoDocumento = "CFDI" Then
            Comando = "Insert into " + tipoDocumento + " (" + strcampos + ") VALUES (" + strValores + "); select Scope_Identity();"
        Else
            Comando = "Insert into " + tipoDocumento + "_CAB (" + strcampos + ") VALUES (" + strValores + "); select Scope_Identity();"
        End If

        If DiDebug Then EscribeDebug(Comando)
        GeneraCab.CommandText = Comando
        GeneraCab.Transaction = trans
        ' The identity read here stays valid only if the caller later commits trans.
        IDGen = GeneraCab.ExecuteScalar

        strcampos = ""
        strValores = ""

        For i As Integer = 0 To Partidas.Rows.Count - 1

            Linea = Partidas.Rows(i)
            Dim GeneraPart As SqlCommand = New SqlCommand("", cnl)
            If tipoDocumento = "CFDI" Then
                ' Partidas must hold IDCFDI for CFDI and IDDOCTO otherwise, or this assignment
                ' throws.
                Linea("IDCFDI") = IDGen
            Else
                Linea("IDDOCTO") = IDGen
            End If

            For ii As Integer = 0 To Partidas.Columns.Count - 1

                'Si la linea es preliminar
                If i = 0 Then
                    strcampos = strcampos + Partidas.Columns(ii).ColumnName + ","
                End If
                If ii = 0 Then
                    strValores = ""
                End If


                'Si la columna es de tipo texto, la enviamos como parámetro
                If Partidas.Columns(ii).DataType Is System.Type.GetType("System.String") Then
                    strValores = strValores + AgregaValor(GeneraPart, Linea(ii).ToString()) + ","
                ElseIf Partidas.Columns(ii).DataType Is System.Type.GetType("System.DateTime") Then
                    strValores = strValores + "'" + Date.Now.ToString("yyyMMdd HH:mm:ss") + "',"
                ElseIf Partidas.Columns(ii).DataType Is System.Type.GetType("System.Boolean") Then
                    If Linea(ii) = True Then
                        strValores = strValores + "1 ,"
                    Else
                        strValores = strValores + "0 ,"
                    End If
                Else
                    strValores = strValores + AgregaValor(GeneraPart, Linea(ii)) + ","
                End If

            Next

            'Le quitamos la última coma a los valores 
            strValores = strValores.Substring(0, strValores.Length - 1)

            If i = 0 Then
                'Le quitamos la última coma a las columnas
                strcampos = strcampos.Substring(0, strcampos.Length - 1)
            End If


            Comando = "Insert into " + tipoDocumento + "_PART (" + strcampos + ") VALUES (" + strValores + ")"
            If DiDebug Then EscribeDebug(Comando)
            GeneraPart.CommandText = Comando
            GeneraPart.Transaction = trans
            GrabaDoctoAtomicoTalvobex = GeneraPart.ExecuteNonQuery

            ' Runs before the next line is processed, so a failure here stops the loop with
            ' earlier lines already written in trans.
            If tipoDocumento = "ORDENES" Then
                Comando = "UPDATE INVENTARIO SET PENDXRECIBIR = PENDXRECIBIR + @cantidad WHERE CODIGO=@codigo"
                If DiDebug Then EscribeDebug(Comando)
                Dim Act As SqlCommand = New SqlCommand(Comando, cnl)
                Act.Transaction = trans
                Act.Parameters.AddWithValue("@cantidad", Linea("CANTIDAD"))
                Act.Parameters.AddWithValue("@codigo", Linea("CODIGO"))
                Act.ExecuteNonQuery()
            ElseIf tipoDocumento = "PEDIDOS" Then
                Comando = "UPDATE INVENTARIO SET PENDXSURTIR = PENDXSURTIR + @cantidad WHERE CODIGO=@codigo"
                If DiDebug Then EscribeDebug(Comando)
                Dim Act As SqlCommand = New SqlCommand(Comando, cnl)
                Act.Transaction = trans
                Act.Parameters.AddWithValue("@cantidad", Linea("CANTIDAD"))
                Act.Parameters.AddWithValue("@codigo", Linea("CODIGO"))
                Act.ExecuteNonQuery()
            End If

        Next

        ' The caller gets the header identity, not a row count.
        GrabaDoctoAtomicoTalvobex = IDGen
    End Function
End Class
