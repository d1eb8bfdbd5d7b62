Imports System.Data.SqlClient
Public Class frmExtras

    ''' <summary>
    ''' Document key: when nonzero at load, the form looks up the ADICIONALES row whose
    ''' ID_REFERENCIA equals it, and an insert stores it as ID_REFERENCIA.
    ''' </summary>
    Public IDDocto As Int64
    ''' <summary>
    ''' Tipo, Serie and Folio go into the new row on insert, and on update they form the WHERE key;
    ''' the caller sets them before showing the form.
    ''' </summary>
    Public Tipo As String
    ''' <summary>
    ''' Result flag for the caller to read after the form closes: False from the close button, True
    ''' only after the statement has run.
    ''' </summary>
    Public Ok As Boolean
    Public Serie As String
    Public Folio As Int64
    ''' <summary>
    ''' Set to True in Load only when an existing row is found; btnAceptar_Click reads it to choose
    ''' UPDATE over INSERT.
    ''' </summary>
    Private Editar As Boolean


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' Marks the dialog as dismissed without saving, so the caller can tell a cancel from a
        ' save.
        Ok = False
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim wbit1, wbit2, wfecha1, wfecha2, wfecha3, wsql As String

        ' The check boxes become the literals 1 or 0, which are placed unquoted into the bit
        ' columns BITADICIONAL1 and BITADICIONAL2.
        If chk1.Checked = True Then
            wbit1 = "1"
        Else
            wbit1 = "0"
        End If

        If chk2.Checked = True Then
            wbit2 = "1"
        Else
            wbit2 = "0"
        End If

        ' Each date becomes eight digits, year then month then day with no separators. This is the
        ' form SQL Server reads the same way under any language or date-format setting.
        wfecha1 = Format(Me.txtFecha1.Fecha, "yyyyMMdd")
        wfecha2 = Format(Me.txtFecha2.Fecha, "yyyyMMdd")
        wfecha3 = Format(Me.txtFecha3.Fecha, "yyyyMMdd")

        ' Editar was decided in Load: with no existing row this inserts, otherwise it overwrites
        ' the stored values.
        If Editar = False Then
            ' Every text value has its single quotes doubled by Replace, so "it's" is sent as
            ' 'it''s' and stays one literal. The numeric Valor fields and the bit digits go in
            ' unquoted, and the dates go in as quoted eight-digit strings.
            wsql = "Insert into ADICIONALES ([ID_REFERENCIA],[TIPO],[SERIE],[FOLIO],[ADICIONAL1],[ADICIONAL2],[ADICIONAL3],[ADICIONAL4]," &
                   "[ADICIONAL5],[BITADICIONAL1],[BITADICIONAL2],[NUMADICIONAL1],[NUMADICIONAL2],[NUMADICIONAL3],[FECHAADICIONAL1]," &
                   "[FECHAADICIONAL2],[FECHAADICIONAL3]) " &
           " VALUES (" & IDDocto & ",'" & Replace(Tipo, "'", "''") & "','" & Replace(Serie, "'", "''") & "', " & Folio & ",'" &
           Replace(txtTxt1.Texto, "'", "''") & "','" & Replace(txtTxt2.Texto, "'", "''") & "','" & Replace(txtTxt3.Texto, "'", "''") & "','" &
           Replace(txtTxt4.Text, "'", "''") & "','" & Replace(txtTxt5.Text, "'", "''") & "'," & wbit1 & "," & wbit2 & "," & txtNum1.Valor & "," & txtNum2.Valor & "," & txtNum3.Valor & ",'" & wfecha1 &
           "','" & wfecha2 & "','" & wfecha3 & "')"
        Else
            ' All thirteen value columns are rewritten from the form. The row is matched on SERIE,
            ' FOLIO and TIPO together, not on the ID_REFERENCIA that Load used to find it.
            wsql = "UPDATE ADICIONALES SET  " &
                   "ADICIONAL1='" & Replace(txtTxt1.Texto, "'", "''") & "',ADICIONAL2='" &
                   Replace(txtTxt2.Texto, "'", "''") & "',ADICIONAL3='" & Replace(txtTxt3.Texto, "'", "''") & "'," &
                   "ADICIONAL4='" &
                   Replace(txtTxt4.Text, "'", "''") & "',ADICIONAL5='" & Replace(txtTxt5.Text, "'", "''") & "',BITADICIONAL1=" & wbit1 & ",BITADICIONAL2=" & wbit2 & "," &
                   "NUMADICIONAL1=" & txtNum1.Valor & ",NUMADICIONAL2=" & txtNum2.Valor &
                   ",NUMADICIONAL3=" & txtNum3.Valor & ",FECHAADICIONAL1='" & wfecha1 & "',FECHAADICIONAL2='" &
                   wfecha2 & "',FECHAADICIONAL3='" & wfecha3 & "' WHERE " & "SERIE='" & Replace(Serie, "'", "''") & "' AND " & "FOLIO=" & Folio & " AND " & "TIPO='" & Replace(Tipo, "'", "''") & "'"

        End If

        ' con.Conexion prepares Conn, and EjecutaSQL then runs the statement on it. The connection
        ' is closed here once the statement returns, before the form reports success.
        Dim con As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        con.Conexion(Conn)

        con.EjecutaSQL(wsql, Conn)

        Conn.Close()

        ' The confirmation message and Ok = True are reached only after EjecutaSQL has returned,
        ' so a caller seeing Ok True knows the statement ran.
        MsgBox("Adicionales registrados con éxito")
        Ok = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns today's date, built from its day, month and full year, so the current culture's
    ''' date order plays no part.
    ''' </summary>
    Public Function DameFecha() As Date
        Dim lFecha As Date
        Dim lDia, lMes, lAno, wFecha As String
        Dim wDato As String
        ' Date.Today has no time part, so the date this returns is midnight of the current day.
        lFecha = Date.Today

        lDia = lFecha.Day.ToString
        lMes = lFecha.Month.ToString
        wDato = lFecha.Year.ToString
        lAno = wDato.Substring(2, 2)

        If lDia.Length = 1 Then
            lDia = "0" & lDia
        End If

        If lMes.Length = 1 Then
            lMes = "0" & lMes
        End If

        ' CInt turns the padded strings back into numbers, so "05" becomes 5; the year is taken
        ' directly from lFecha as a full four-digit value.
        Return New Date(lFecha.Year, CInt(lMes), CInt(lDia))
    End Function

    Private Sub frmExtras_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Character 13 is Enter. It is marked handled and replaced by a Tab keystroke, so pressing
        ' Enter moves focus to the next control instead of acting on the focused one.
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmExtras_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' All three dates start at today; this holds when there is no saved row, and the values
        ' are overwritten below when one is found.
        txtFecha1.Fecha = DameFecha()
        txtFecha2.Fecha = DameFecha()
        txtFecha3.Fecha = DameFecha()
        ' Every caption is read from Etiquetas.ini in the application folder, section DATOS, with
        ' one key per field (TEXTO1-5, NUM1-3, FECHA1-3, CHK1-2). The same fourth argument
        ' "Etiqueta" is passed for each key.
        lblTxt1.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "TEXTO1", "Etiqueta")
        lblTxt2.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "TEXTO2", "Etiqueta")
        lblTxt3.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "TEXTO3", "Etiqueta")
        lblTxt4.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "TEXTO4", "Etiqueta")
        lblTxt5.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "TEXTO5", "Etiqueta")

        lblNum1.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "NUM1", "Etiqueta")
        lblNum2.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "NUM2", "Etiqueta")
        lblNum3.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "NUM3", "Etiqueta")

        lblFecha1.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "FECHA1", "Etiqueta")
        lblFecha2.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "FECHA2", "Etiqueta")
        lblFecha3.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "FECHA3", "Etiqueta")

        chk1.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "CHK1", "Etiqueta")
        chk2.Text = ObtenerDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "CHK2", "Etiqueta")

        ' An IDDocto of 0 skips the lookup, so Editar stays False and accepting the form will
        ' insert.
        If IDDocto <> 0 Then
            Dim con As New clsConexiones.clsConexiones
            Dim Conn As New SqlConnection
            con.Conexion(Conn)

            Dim Tabla As New DataTable

            ' The query filters only on ID_REFERENCIA, and only the first returned row is loaded
            ' into the controls.
            Tabla = con.LeerSQL("SELECT * FROM ADICIONALES WHERE ID_REFERENCIA =  " & IDDocto, Conn)

            ' With no rows, the controls keep their defaults and Editar stays False, so the form
            ' behaves as new.
            If Tabla.Rows.Count > 0 Then
                Editar = True
                txtTxt1.Texto = Tabla(0)("ADICIONAL1")
                txtTxt2.Texto = Tabla(0)("ADICIONAL2")
                txtTxt3.Texto = Tabla(0)("ADICIONAL3")
                txtTxt4.Text = Tabla(0)("ADICIONAL4")
                txtTxt5.Text = Tabla(0)("ADICIONAL5")

                ' The bit column is compared with True and copied to the check box, so a stored 0
                ' leaves it unchecked.
                If Tabla(0)("BITADICIONAL1") = True Then
                    chk1.Checked = True
                Else
                    chk1.Checked = False
                End If
                If Tabla(0)("BITADICIONAL2") = True Then
                    chk2.Checked = True
                Else
                    chk2.Checked = False
                End If
                txtNum1.Valor = Tabla(0)("NUMADICIONAL1")
                txtNum2.Valor = Tabla(0)("NUMADICIONAL2")
                txtNum3.Valor = Tabla(0)("NUMADICIONAL3")
                ' The stored dates replace the today defaults set at the top of Load.
                txtFecha1.Fecha = Tabla(0)("FECHAADICIONAL1")
                txtFecha2.Fecha = Tabla(0)("FECHAADICIONAL2")
                txtFecha3.Fecha = Tabla(0)("FECHAADICIONAL3")
            End If
            ' The connection is closed whether or not a row was found.
            Conn.Close()
        End If

    End Sub

    ''' <summary>
    ''' Clicking a caption lets the user rename it. An empty reply, which is also what InputBox
    ''' returns on Cancel, exits without touching the file or the label.
    ''' </summary>
    Private Sub lblTxt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTxt1.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , lblTxt1.Text)
        If resp = "" Then
            Exit Sub
        End If

        ' The ini is written before the label is changed, so the new caption is also what the next
        ' Load of this form will read.
        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "TEXTO1", resp)

        lblTxt1.Text = resp
    End Sub

    ''' <summary>
    ''' Same rename flow as lblTxt1_Click, stored under key TEXTO2.
    ''' </summary>
    Private Sub lblTxt2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTxt2.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , lblTxt2.Text)
        If resp = "" Then
            Exit Sub
        End If

        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "TEXTO2", resp)

        lblTxt2.Text = resp
    End Sub

    Private Sub lblTxt3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTxt3.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , lblTxt3.Text)
        If resp = "" Then
            Exit Sub
        End If

        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "TEXTO3", resp)

        lblTxt3.Text = resp
    End Sub

    ''' <summary>
    ''' Same rename flow, stored under key TEXTO4; the label and the key must match the ones read in
    ''' Load, or the caption will not persist.
    ''' </summary>
    Private Sub lblTxt4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTxt4.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , lblTxt4.Text)
        If resp = "" Then
            Exit Sub
        End If

        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "TEXTO4", resp)

        lblTxt4.Text = resp
    End Sub

    Private Sub lblTxt5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTxt5.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , lblTxt5.Text)
        If resp = "" Then
            Exit Sub
        End If

        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "TEXTO5", resp)

        lblTxt5.Text = resp
    End Sub

    ''' <summary>
    ''' The numeric field captions follow the same pattern under keys NUM1 to NUM3.
    ''' </summary>
    Private Sub lblNum1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNum1.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , lblNum1.Text)
        If resp = "" Then
            Exit Sub
        End If

        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "NUM1", resp)

        lblNum1.Text = resp
    End Sub

    Private Sub lblNum2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNum2.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , lblNum2.Text)
        If resp = "" Then
            Exit Sub
        End If

        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "NUM2", resp)

        lblNum2.Text = resp
    End Sub

    Private Sub lblNum3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNum3.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , lblNum3.Text)
        If resp = "" Then
            Exit Sub
        End If

        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "NUM3", resp)

        lblNum3.Text = resp
    End Sub

    ''' <summary>
    ''' The date field captions follow the same pattern under keys FECHA1 to FECHA3.
    ''' </summary>
    Private Sub lblFecha1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFecha1.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , lblFecha1.Text)
        If resp = "" Then
            Exit Sub
        End If

        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "FECHA1", resp)

        lblFecha1.Text = resp
    End Sub

    Private Sub lblFecha2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFecha2.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , lblFecha2.Text)
        If resp = "" Then
            Exit Sub
        End If

        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "FECHA2", resp)

        lblFecha2.Text = resp
    End Sub

    Private Sub lblFecha3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFecha3.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , lblFecha3.Text)
        If resp = "" Then
            Exit Sub
        End If

        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "FECHA3", resp)

        lblFecha3.Text = resp
    End Sub

    Private Sub chk1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk1.CheckedChanged

    End Sub

    Private Sub chk1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk1.Click

    End Sub

    ''' <summary>
    ''' The chk1 caption is edited from a separate button rather than by clicking the check box, and
    ''' the result is saved under key CHK1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , chk1.Text)
        If resp = "" Then
            Exit Sub
        End If

        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "CHK1", resp)

        chk1.Text = resp
    End Sub

    ''' <summary>
    ''' Edits the chk2 caption under key CHK2, the key Load reads for chk2.Text.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim resp As String
        resp = InputBox("Texto de la etiqueta", , chk2.Text)
        If resp = "" Then
            Exit Sub
        End If

        EscribirDatosIni(AppPath() + "\Etiquetas.ini", "DATOS", "CHK2", resp)

        chk2.Text = resp

    End Sub
End Class
