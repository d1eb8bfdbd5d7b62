' Persists eight checkbox states and fills the brand and location combo boxes from the INVENTARIO
' table. Pressing Enter anywhere on the form acts as Tab. On closing, the states of chkUtil1 to
' chkUtil8 are written to Conf.ini beside the application. Each combo queries the distinct
' non-null values of its column the first time it drops down. The flags DDM and DDU then stop
' later drops from querying again.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports clsFiltroVistas.clsFiltroVistas
Imports clsAccesos.clsAccesos
Imports ClassLibrary1
Imports ExtControls
Imports clsProcedures.clsProcedures
Imports clsProcesosInventario.clsProcesosInventario
Imports clsConexiones
Imports clsProveedores
Imports clsReportesInve
Partial Public Class frmInventarioTouch
    Inherits System.Windows.Forms.Form


    Private Sub frmInventario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Character 13 is Enter. It is marked handled and replaced by a Tab keystroke, so Enter
        ' moves focus to the next control instead of reaching it.
        If e.KeyChar = Chr(13) Then

            e.Handled = True
            SendKeys.Send("{TAB}")

        End If


    End Sub

    Private Sub frmInventario_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing




        ' The eight states go to the UTILIDADES section under keys UTIL1 to UTIL8, one write per
        ' checkbox.
        EscribirDatosIni(AppPath() & "\Conf.ini", _
"UTILIDADES", "UTIL1", chkUtil1.Checked)


        EscribirDatosIni(AppPath() & "\Conf.ini", _
      "UTILIDADES", "UTIL2", chkUtil2.Checked)



        EscribirDatosIni(AppPath() & "\Conf.ini", _
"UTILIDADES", "UTIL3", chkUtil3.Checked)


        EscribirDatosIni(AppPath() & "\Conf.ini", _
"UTILIDADES", "UTIL4", chkUtil4.Checked)


        EscribirDatosIni(AppPath() & "\Conf.ini", _
"UTILIDADES", "UTIL5", chkUtil5.Checked)


        EscribirDatosIni(AppPath() & "\Conf.ini", _
"UTILIDADES", "UTIL6", chkUtil6.Checked)


        EscribirDatosIni(AppPath() & "\Conf.ini", _
"UTILIDADES", "UTIL7", chkUtil7.Checked)

        EscribirDatosIni(AppPath() & "\Conf.ini", _
"UTILIDADES", "UTIL8", chkUtil8.Checked)


    End Sub

    Private Sub cboMarca_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMarca.DropDown

        Dim FxCnn As clsConexiones.clsConexiones
        Dim CONN As SqlConnection
        Dim rs As SqlDataReader

        Dim ComboSave As String

        ' DDM becomes True only after a load completes. A failed connection or an exception in the
        ' query leaves it False, so the next drop tries again.
        If DDM = True Then
            Exit Sub
        End If

        CONN = New SqlConnection
        FxCnn = New clsConexiones.clsConexiones

        If Not FxCnn.Conexion(CONN) Then
            MsgBox("No se pudo establecer conexión", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        FxCnn = Nothing

        Dim sSQL As String

        sSQL = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Dim COMM As New SqlCommand(sSQL, CONN)
        Try
        rs = COMM.ExecuteReader

        With cboMarca
            ' The typed or selected text is kept before Clear wipes the items, then passed to
            ' BuscaEnCombo once the list is rebuilt.
            ComboSave = .Text
            .Items.Clear()


            Do While rs.Read()
                ' NULL brands are skipped. SelectedIndex returns to 0 after every added row, so
                ' with no rows the selection is not touched.
                If Not rs.Item(0) Is DBNull.Value Then
                    .Items.Add(rs.Item(0))
                    .SelectedIndex = 0
                End If
            Loop
            BuscaEnCombo(cboMarca, ComboSave)

        End With
        Finally
        ' rs is still Nothing if ExecuteReader threw, so it is closed only when it was opened.
        If rs IsNot Nothing Then rs.Close()
        CONN.Close()
        End Try
        ''------------------------------------------------------
        ''----------------- LA ASIGNACION DEBE IR AQUI
        ''------------------

        DDM = True

    End Sub

    Private Sub cboUbicacion_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUbicacion.DropDown

        Dim FxCnn As clsConexiones.clsConexiones
        Dim CONN As SqlConnection
        Dim rs As SqlDataReader

        Dim ComboSave As String

        ' Follows the same pattern as cboMarca, using flag DDU and column UBICACION.
        If DDU = True Then
            Exit Sub
        End If

        CONN = New SqlConnection
        FxCnn = New clsConexiones.clsConexiones

        If Not FxCnn.Conexion(CONN) Then
            MsgBox("No se pudo establecer conexión", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        FxCnn = Nothing

        Dim sSQL As String

        sSQL = "SELECT DISTINCT(UBICACION) FROM INVENTARIO ORDER BY UBICACION"
        Dim COMM As New SqlCommand(sSQL, CONN)
        Try
        rs = COMM.ExecuteReader

        With cboUbicacion
            ComboSave = .Text
            .Items.Clear()


            Do While rs.Read()
                ' NULL locations are left out of the list.
                If Not rs.Item(0) Is DBNull.Value Then

                    .Items.Add(rs.Item(0))
                    .SelectedIndex = 0
                End If
            Loop
            BuscaEnCombo(cboUbicacion, ComboSave)
        End With

        Finally
        If rs IsNot Nothing Then rs.Close()
        CONN.Close()
        End Try
        ''------------------------------------------------------
        ''----------------- LA ASIGNACION DEBE IR AQUI
        ''------------------

        DDU = True

    End Sub

End Class
