' Lets the user pick inventory items either by a code range or by brand, line, location and
' supplier filters, then builds a SELECT over INVENTARIO and passes it to
' clsTermica.ImprimeSelectivo before closing. Filter text accumulates in the form field Condicion
' through MeteCondicion. The three refresh buttons reload their combo boxes from distinct column
' values and use BuscaEnCombo to restore the previous choice. The two option buttons switch which
' group of controls is enabled, and Load fills the sort choices used in the ORDER BY.
Imports System.Data.SqlClient
Imports clsConexiones
Imports clsTermica80

Public Class frmSelectivos
    ''' <summary>
    ''' WHERE clause text grown by MeteCondicion. It starts as Nothing, so Len gives 0, and nothing
    ''' here clears it; btnAceptar reads it once and then closes the form.
    ''' </summary>
    Dim Condicion As String
    Public Ok As Boolean = False
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reloads cboLinea with the distinct non-null LINEA values. If the connection cannot be
    ''' opened, it shows a message and leaves the combo untouched.
    ''' </summary>
    Private Sub btnRefreshLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshLinea.Click
        Dim oConsultas As clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim resultado As SqlDataReader
        Dim Comando As SqlCommand
        Dim strSql As String
        Dim valor As String

        oConsultas = New clsConexiones.clsConexiones
        If oConsultas.Conexion(cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        oConsultas = Nothing

        strSql = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        Comando = New SqlCommand(strSql, cnn)
        resultado = Comando.ExecuteReader()
        ' The current text is read before Clear so the earlier choice can be reselected once the
        ' list is rebuilt.
        valor = cboLinea.Text
        cboLinea.Items.Clear()

        Do While resultado.Read
            If resultado(0) IsNot DBNull.Value Then
                cboLinea.Items.Add(resultado(0))
                ' Each added row selects index 0, so the first value stays selected unless
                ' BuscaEnCombo finds the saved text.
                cboLinea.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboLinea, valor)
        resultado.Close()
        cnn.Close()
    End Sub
    ''' <summary>
    ''' Linear scan that selects the first item equal to Buscar. For items {"A","B","C"} and Buscar
    ''' "B", index 1 is selected. With no match the current selection is left as it is.
    ''' </summary>
    Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        Dim i As Integer
        For i = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(i) Then
                objCombo.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same reload-and-restore pattern as the LINEA refresh, applied to MARCA and cboMarca.
    ''' </summary>
    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim oConsultas As clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim resultado As SqlDataReader
        Dim Comando As SqlCommand
        Dim strSql As String
        Dim valor As String

        oConsultas = New clsConexiones.clsConexiones
        If oConsultas.Conexion(cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        oConsultas = Nothing

        strSql = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Comando = New SqlCommand(strSql, cnn)
        resultado = Comando.ExecuteReader()
        valor = cboMarca.Text
        cboMarca.Items.Clear()

        Do While resultado.Read
            If resultado(0) IsNot DBNull.Value Then
                cboMarca.Items.Add(resultado(0))
                cboMarca.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboMarca, valor)
        resultado.Close()
        cnn.Close()
    End Sub
    ''' <summary>
    ''' Same reload-and-restore pattern, applied to UBICACION and cboUbicacion.
    ''' </summary>
    Private Sub btnRefreschUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreschUbicacion.Click
        Dim oConsultas As clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim resultado As SqlDataReader
        Dim Comando As SqlCommand
        Dim strSql As String
        Dim valor As String

        oConsultas = New clsConexiones.clsConexiones
        If oConsultas.Conexion(cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        oConsultas = Nothing

        strSql = "SELECT DISTINCT(UBICACION) FROM INVENTARIO ORDER BY UBICACION"
        Comando = New SqlCommand(strSql, cnn)
        resultado = Comando.ExecuteReader()
        valor = cboUbicacion.Text
        cboUbicacion.Items.Clear()

        Do While resultado.Read
            If resultado(0) IsNot DBNull.Value Then
                cboUbicacion.Items.Add(resultado(0))
                cboUbicacion.SelectedIndex = 0
            End If
        Loop
        BuscaEnCombo(cboUbicacion, valor)
        resultado.Close()
        cnn.Close()

    End Sub

    ''' <summary>
    ''' The first call starts the clause with " WHERE " and later calls join with " AND ". For
    ''' example, texts "X='1'" then "Y='2'" give " WHERE X='1' AND Y='2'".
    ''' </summary>
    Private Sub MeteCondicion(ByVal Texto As String)
        If Len(Condicion) = 0 Then
            Condicion = " WHERE "
        ElseIf Len(Condicion) > 0 Then
            Condicion &= " AND "
        End If
        Condicion &= Texto
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim strSql As String
        Dim cImpresora As clsTermica

        ' In range mode both ends must be filled or both left blank. When both are blank, no
        ' condition is added and the query has no WHERE clause.
        If optRango.Checked Then
            If Len(txtDesde.Texto) > 0 And Len(txtHasta.Texto) = 0 Then
                MsgBox("Debes especificar el código final.")
                txtHasta.Enfoca()
                Exit Sub
            End If
            If Len(txtDesde.Texto) = 0 And Len(txtHasta.Texto) > 0 Then
                MsgBox("Debes especificar el código inicial.")
                txtDesde.Enfoca()
                Exit Sub
            End If
            If Len(txtDesde.Texto) > 0 Then
                ' Single quotes are doubled so the typed codes stay inside their SQL literals.
                ' BETWEEN includes both end codes, and the range is further limited to TIPO 'I'.
                MeteCondicion(" INVENTARIO.CODIGO BETWEEN '" & Replace(txtDesde.Texto, "'", "''") & "' AND '" & Replace(txtHasta.Texto, "'", "''") & "' " & " AND INVENTARIO.TIPO='I'")
            End If

        Else
            ' In filter mode each non-blank field adds one equality test, and the tests are ANDed.
            If Len(cboMarca.Text) > 0 Then
                MeteCondicion(" INVENTARIO.MARCA ='" & Replace(cboMarca.Text, "'", "''") & "' ")
            End If
            If Len(cboLinea.Text) > 0 Then
                MeteCondicion(" INVENTARIO.LINEA ='" & Replace(cboLinea.Text, "'", "''") & "' ")
            End If
            If Len(cboUbicacion.Text) > 0 Then
                MeteCondicion(" INVENTARIO.UBICACION ='" & Replace(cboUbicacion.Text, "'", "''") & "' ")
            End If
            If Len(txtProveedor.Texto) > 0 Then
                MeteCondicion(" INVENTARIO.PROVEEDOR ='" & Replace(txtProveedor.Texto, "'", "''") & "' ")
            End If

            ' Added unconditionally, so in this branch Condicion always contains at least the TIPO
            ' test.
            MeteCondicion(" INVENTARIO.TIPO='I' ")

        End If

        ' The sort column is taken from cboOrdenado's text. With the default selection the query
        ' ends in " ORDER BY CODIGO".
        strSql = "SELECT     INVENTARIO.CODIGO, INVENTARIO.DESCRIPCION, INVENTARIO.EXISTENCIA   FROM INVENTARIO " & Condicion
        strSql &= " ORDER BY " & cboOrdenado.Text
        ' The form closes right after the query is handed to ImprimeSelectivo.
        cImpresora = New clsTermica
        cImpresora.ImprimeSelectivo(strSql)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Disables the range inputs and enables every filter control with its refresh button;
    ''' optRango_CheckedChanged does the reverse.
    ''' </summary>
    Private Sub optAplicar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAplicar.CheckedChanged

        lblDesde.Enabled = False
        lblHasta.Enabled = False
        txtDesde.Enabled = False
        txtHasta.Enabled = False

        lblLinea.Enabled = True
        cboLinea.Enabled = True
        btnRefreshLinea.Enabled = True

        lblMarca.Enabled = True
        cboMarca.Enabled = True
        btnRefreshMarca.Enabled = True

        lblUbicacion.Enabled = True
        cboUbicacion.Enabled = True
        btnRefreschUbicacion.Enabled = True

        lblProveedor.Enabled = True
        txtProveedor.Enabled = True

    End Sub

    Private Sub optRango_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRango.CheckedChanged

        lblDesde.Enabled = True
        lblHasta.Enabled = True
        txtDesde.Enabled = True
        txtHasta.Enabled = True

        lblLinea.Enabled = False
        cboLinea.Enabled = False
        btnRefreshLinea.Enabled = False

        lblMarca.Enabled = False
        cboMarca.Enabled = False
        btnRefreshMarca.Enabled = False

        lblUbicacion.Enabled = False
        cboUbicacion.Enabled = False
        btnRefreschUbicacion.Enabled = False

        lblProveedor.Enabled = False
        txtProveedor.Enabled = False

    End Sub

    ''' <summary>
    ''' Opens the inventory lookup. Only when it reports Ok is the chosen Codigo copied into
    ''' txtDesde and focus returned there.
    ''' </summary>
    Private Sub txtDesde_btnClick() Handles txtDesde.btnClick
        Dim oAyuda As New AyudaInventario.clsAyudaInventario

        oAyuda.Mostrar("", False)
        If oAyuda.Ok = True Then
            txtDesde.Texto = oAyuda.Codigo
            txtDesde.Enfoca()
        End If
        oAyuda = Nothing

    End Sub

    ''' <summary>
    ''' Same lookup as for txtDesde, filling the end of the range.
    ''' </summary>
    Private Sub txtHasta_btnClick() Handles txtHasta.btnClick
        Dim oAyuda As New AyudaInventario.clsAyudaInventario

        oAyuda.Mostrar("", False)
        If oAyuda.Ok = True Then
            txtHasta.Texto = oAyuda.Codigo
            txtHasta.Enfoca()
        End If
        oAyuda = Nothing

    End Sub
  
    ''' <summary>
    ''' Enter is consumed and replaced by a Tab keystroke, so it moves focus to the next control.
    ''' </summary>
    Private Sub frmSelectivos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub
    ''' <summary>
    ''' These strings are appended directly after ORDER BY, so each one must be a column of
    ''' INVENTARIO. Index 0 makes CODIGO the default sort.
    ''' </summary>
    Private Sub frmSelectivos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboOrdenado.Items.Add("CODIGO")
        cboOrdenado.Items.Add("DESCRIPCION")
        cboOrdenado.Items.Add("LINEA")
        cboOrdenado.Items.Add("MARCA")
        cboOrdenado.Items.Add("PROVEEDOR")

        cboOrdenado.SelectedIndex = 0

    End Sub

End Class
