' Builds a filter form with one input row for each column of the view named in strVista, then
' turns the rows the user fills in into a parameterized WHERE clause and hands the resulting table
' back to the caller. Load reads the view once to learn its columns, creates a UserControl1 for
' each one, and stores them in Otro, with the last index kept in Campos. The accept handler walks
' that array twice: first to write the conditions, then to add the matching parameters, so both
' passes must agree on parameter names and cases. strVista and Llamador must be set before the
' form is shown.
Imports clsFiltroVistas
Imports System.Data.SqlClient
Imports clsConexiones

Public Class frmSmartView

    ''' <summary>
    ''' Filter rows in column order, one for each column of the view; sized in Load and read by both
    ''' passes of the accept handler.
    ''' </summary>
    Private Otro As UserControl1()
    ''' <summary>
    ''' Vertical position for the next row: it starts at 10 and grows by 30 per column, and its
    ''' value also makes each row's control name unique.
    ''' </summary>
    Private PosY As Integer  
    ''' <summary>
    ''' Highest index in Otro, equal to the column count minus one, so loops run 0 To Campos
    ''' inclusive; with 4 columns it is 3.
    ''' </summary>
    Private Campos As Integer

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        
    End Sub

    ''' <summary>
    ''' Name of the view queried; it is concatenated straight into both SELECT statements, so it
    ''' must be set before Load runs.
    ''' </summary>
    Public strVista As String
    ' The list that opened the filter gets the rows back; each list sets it to itself.
    Public Llamador As Object

    ''' <summary>
    ''' If the connection cannot be obtained, no rows are built and Otro stays unset. Otherwise the
    ''' whole view is filled, but only its column names and types are used to lay out the form.
    ''' </summary>
    Private Sub frmSmartView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim con As New SqlConnection
        Dim SqlStr As String
        Dim dataSet11 As DataSet
        Dim SqlCmd As SqlCommand
        Dim sConexion As New clsConexiones.clsConexiones
        Dim dataAdapter1 As SqlDataAdapter
        Dim esCampo As System.Drawing.Point
        Dim tamCampo As System.Drawing.Size
        Dim indice As Integer

        PosY = 10

        If Not sConexion.Conexion(con) Then
        Else
            Campos = 0
            sConexion = Nothing

            ' Create a new SqlCommand object.
            SqlCmd = New SqlCommand
            SqlStr = "Select * From " & strVista
            dataSet11 = New DataSet()

            ' Assign Command properties
            SqlCmd.Connection = con
            SqlCmd.CommandType = CommandType.Text
            SqlCmd.CommandText = SqlStr

            dataAdapter1 = New SqlDataAdapter(SqlCmd)
            ' The DataSet table name has no effect, because everything afterwards reads Tables(0).
            dataAdapter1.Fill(dataSet11, "Employee")
            Campos = dataSet11.Tables(0).Columns.Count - 1
            ReDim Otro(Campos)

            For indice = 0 To dataSet11.Tables(0).Columns.Count - 1
                esCampo = New System.Drawing.Point
                tamCampo = New System.Drawing.Size
                ' Each row is 560 by 28 at x 10, and rows are spaced 30 apart, leaving a 2-pixel
                ' gap; the third column lands at Y 70.
                esCampo.X = 10
                esCampo.Y = PosY
                tamCampo.Width = 560
                tamCampo.Height = 28

                Otro(indice) = New UserControl1
                Otro(indice).Campo = dataSet11.Tables(0).Columns(indice).ColumnName

                Otro(indice).Location = esCampo
                Otro(indice).Size = tamCampo
                ' Produces names such as CAJA10, CAJA40, CAJA70, one per row.
                Otro(indice).Name = "CAJA" & CType(PosY, String)

                ' Column types are mapped to input kinds: String is character, DateTime is date,
                ' and Boolean is logical. Any other type falls to numeric, so the numeric branch
                ' also catches types that are not numbers.
                If dataSet11.Tables(0).Columns(indice).DataType = System.Type.GetType("System.String") Then
                    Otro(indice).TipoCampo = UserControl1.TCampo.tcCaracter
                Else
                    If dataSet11.Tables(0).Columns(indice).DataType = System.Type.GetType("System.DateTime") Then
                        Otro(indice).TipoCampo = UserControl1.TCampo.tcFecha
                    Else
                        If dataSet11.Tables(0).Columns(indice).DataType = System.Type.GetType("System.Boolean") Then
                            Otro(indice).TipoCampo = UserControl1.TCampo.tcLogico
                        Else
                            Otro(indice).TipoCampo = UserControl1.TCampo.tcNumerico
                        End If
                    End If
                End If

                Me.Controls.Add(Otro(indice))
                PosY = PosY + 30
            Next
            ' After the loop PosY is 10 plus 30 per column, and the form gets 60 more pixels; for
            ' 4 columns PosY is 130 and the height is 190.
            Me.Height = PosY + 60
        End If
    End Sub

    ''' <summary>
    ''' Builds a query from the filled rows and returns the matching rows to Llamador. Pressing it
    ''' with every row empty does nothing.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Me.Cursor = Cursors.WaitCursor

        Dim con As New SqlConnection
        Dim SqlStr As String
        Dim dt As DataTable
        Dim sConexion As New clsConexiones.clsConexiones
        Dim indice As Integer
        Dim StrSql As String
        Dim StrCampos As String
        Dim StrSeparador As String
        Dim SqlCmd As SqlCommand
        Dim dataAdapter1 As SqlDataAdapter
        Dim sTextoCriterio As String
        Dim sTextoCriterio2 As String
        Dim sTextoCriterio3 As String

        If Not sConexion.Conexion(con) Then
        Else
            sConexion = Nothing
            SqlStr = "Select * from " & strVista & " where "
            StrCampos = ""
            StrSeparador = ""

            ' First pass: rows with an empty Valor are skipped. Each recognized criterion appends
            ' one condition, joined to the previous one by AND. Its parameter is named @A plus the
            ' lowercased column name, and @B for the upper bound. Criterion text that matches no
            ' branch adds nothing for that row.
            For indice = 0 To Campos
                If Otro(indice).Valor <> "" Then
                    If Otro(indice).TipoCampo = clsFiltroVistas.UserControl1.TCampo.tcLogico Then
                        ' Logical rows always compare for equality, whatever criterion is chosen.
                        StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " =  @A" & LCase(Otro(indice).Campo)
                        StrSeparador = " AND "
                    ElseIf Otro(indice).TipoCampo = clsFiltroVistas.UserControl1.TCampo.tcFecha Then
                        sTextoCriterio = Otro(indice).Criterio

                        If sTextoCriterio = "Igual a" Then
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " = @A" & LCase(Otro(indice).Campo)
                            StrSeparador = " AND "
                        ElseIf sTextoCriterio = "Mayor o Igual a" Then
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " >= @A" & LCase(Otro(indice).Campo)
                            StrSeparador = " AND "
                        ElseIf sTextoCriterio = "Menor o Igual a" Then
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " <= @A" & LCase(Otro(indice).Campo)
                            StrSeparador = " AND "
                        ElseIf sTextoCriterio = "Periodo Comprendido" Then
                            ' For a column Fecha this appends "Fecha BETWEEN @Afecha AND @Bfecha",
                            ' and the second pass must then supply both parameters.
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " BETWEEN @A" & LCase(Otro(indice).Campo) & " AND @B" & LCase(Otro(indice).Campo)
                            StrSeparador = " AND "
                        End If
                    ElseIf Otro(indice).TipoCampo = clsFiltroVistas.UserControl1.TCampo.tcCaracter Then
                        sTextoCriterio2 = Otro(indice).Criterio
                        If sTextoCriterio2 = "Que comience con" Then
                            ' The % wildcard is attached in SQL, so the parameter carries only the
                            ' text the user typed.
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " LIKE @A" & LCase(Otro(indice).Campo) & " + '%'"
                            StrSeparador = " AND "
                        ElseIf sTextoCriterio2 = "Que contenga" Then
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " LIKE '%' + @A" & LCase(Otro(indice).Campo) & " + '%'"
                            StrSeparador = " AND "
                        ElseIf sTextoCriterio2 = "Que sea igual a" Then
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " =  + @A" & LCase(Otro(indice).Campo)
                            StrSeparador = " AND "
                        End If
                    ElseIf Otro(indice).TipoCampo = clsFiltroVistas.UserControl1.TCampo.tcNumerico Then
                        sTextoCriterio3 = Otro(indice).Criterio

                        If sTextoCriterio3 = "Igual a" Then
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " = @A" & LCase(Otro(indice).Campo)
                            StrSeparador = " AND "
                        ElseIf sTextoCriterio3 = "Mayor a" Then
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " > @A" & LCase(Otro(indice).Campo)
                            StrSeparador = " AND "
                        ElseIf sTextoCriterio3 = "Mayor o Igual a" Then
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " >= @A" & LCase(Otro(indice).Campo)
                            StrSeparador = " AND "
                        ElseIf sTextoCriterio3 = "Menor a" Then
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " < @A" & LCase(Otro(indice).Campo)
                            StrSeparador = " AND "
                        ElseIf sTextoCriterio3 = "Menor o Igual a" Then
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " <= @A" & LCase(Otro(indice).Campo)
                            StrSeparador = " AND "
                        ElseIf sTextoCriterio3 = "En el rango de" Then
                            StrCampos = StrCampos & StrSeparador & Otro(indice).Campo & " BETWEEN @A" & LCase(Otro(indice).Campo) & " AND @B" & LCase(Otro(indice).Campo)
                            StrSeparador = " AND "
                        End If
                    End If
                End If
            Next

            ' With no condition the statement would end in a bare WHERE, so the handler stops here
            ' and the caller's table is left as it was.
            If StrCampos = "" Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            SqlStr = SqlStr & StrCampos
            SqlCmd = New SqlCommand(SqlStr, con)

            ' Second pass: adds one typed parameter for each condition written above, plus @B for
            ' the two range criteria. Rows whose Criterio is empty get no parameter here.
            For indice = 0 To Campos
                If Otro(indice).Valor <> "" Then
                    If Otro(indice).Criterio = "" Then
                    Else
                        If Otro(indice).TipoCampo = clsFiltroVistas.UserControl1.TCampo.tcLogico Then
                            SqlCmd.Parameters.Add("@A" & LCase(Otro(indice).Campo), SqlDbType.Bit)

                            ' Only "1" means true; any other non-empty value becomes false.
                            If Otro(indice).Valor = "1" Then
                                SqlCmd.Parameters("@A" & LCase(Otro(indice).Campo)).Value = True
                            Else
                                SqlCmd.Parameters("@A" & LCase(Otro(indice).Campo)).Value = False
                            End If
                        ElseIf Otro(indice).TipoCampo = clsFiltroVistas.UserControl1.TCampo.tcFecha Then
                            SqlCmd.Parameters.Add("@A" & LCase(Otro(indice).Campo), SqlDbType.Date)
                            ' Valor is a string, and the provider converts it to the declared Date
                            ' or Float type when the command runs.
                            SqlCmd.Parameters("@A" & LCase(Otro(indice).Campo)).Value = Otro(indice).Valor

                            If Otro(indice).Criterio = "Periodo Comprendido" Then
                                SqlCmd.Parameters.Add("@B" & LCase(Otro(indice).Campo), SqlDbType.Date)
                                SqlCmd.Parameters("@B" & LCase(Otro(indice).Campo)).Value = Otro(indice).Valor2
                            End If
                        ElseIf Otro(indice).TipoCampo = clsFiltroVistas.UserControl1.TCampo.tcCaracter Then
                            SqlCmd.Parameters.Add("@A" & LCase(Otro(indice).Campo), SqlDbType.VarChar)
                            SqlCmd.Parameters("@A" & LCase(Otro(indice).Campo)).Value = Otro(indice).Valor
                        ElseIf Otro(indice).TipoCampo = clsFiltroVistas.UserControl1.TCampo.tcNumerico Then
                            SqlCmd.Parameters.Add("@A" & LCase(Otro(indice).Campo), SqlDbType.Float)
                            SqlCmd.Parameters("@A" & LCase(Otro(indice).Campo)).Value = Otro(indice).Valor

                            If Otro(indice).Criterio = "En el rango de" Then
                                SqlCmd.Parameters.Add("@B" & LCase(Otro(indice).Campo), SqlDbType.Float)
                                SqlCmd.Parameters("@B" & LCase(Otro(indice).Campo)).Value = Otro(indice).Valor2
                            End If
                        End If
                    End If
                End If
            Next

            ' Fill opens the connection itself if it is closed and runs the statement with all its
            ' parameters.
            dataAdapter1 = New SqlDataAdapter(SqlCmd)
            dt = New DataTable()
            dataAdapter1.Fill(dt)
            ' The filtered rows replace the caller's table before the grid is redrawn.
            Llamador.dt = dt
            Llamador.RefrescaGrid()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Closing applies nothing further; the caller keeps the table set by the last successful
    ''' accept.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
