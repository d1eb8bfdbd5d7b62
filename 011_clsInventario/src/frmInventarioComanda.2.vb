' Handles Enter-key navigation, saves the eight utility checkboxes when the form closes, and fills
' the brand and location combo boxes from the INVENTARIO table. Pressing Enter moves focus forward
' as if Tab were pressed. On close, each checkbox state is written to Conf.ini under UTILIDADES.
' Each combo loads its distinct non-null values only on its first successful drop-down, guarded by
' the class-level flags DDM and DDU.
Imports System.Data.SqlClient

Partial Public Class frmInventarioComanda
    Inherits System.Windows.Forms.Form

    Private Sub frmInventario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Enter is marked handled and replaced by a Tab keystroke, so focus moves to the next
        ' control instead of the Enter reaching it.
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub frmInventario_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Keys UTIL1 through UTIL8 each take the Checked value of the checkbox with the same
        ' number.
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL1", chkUtil1.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL2", chkUtil2.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL3", chkUtil3.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL4", chkUtil4.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL5", chkUtil5.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL6", chkUtil6.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL7", chkUtil7.Checked)
        EscribirDatosIni(AppPath() & "\Conf.ini", "UTILIDADES", "UTIL8", chkUtil8.Checked)

    End Sub

    Private Sub cboMarca_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMarca.DropDown

        ' DDM becomes True only after a fill completes without an exception, so a failed query
        ' leaves it False and the next drop-down tries again.
        If Not DDM Then
            Dim Conny As New SqlConnection
            Dim cClase As New clsConexiones.clsConexiones
            If Not cClase.Conexion(Conny) Then
                MsgBox("No se pudo establecer conexión")
            Else
                cClase = Nothing
                Dim SQLtxt As String
                Dim Comando As SqlCommand
                SQLtxt = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
                Comando = New SqlCommand(SQLtxt, Conny)
                Dim mDR As SqlDataReader = Nothing
                Try
                mDR = Comando.ExecuteReader
                ' The typed text is saved before Items.Clear and passed to BuscaEnCombo once the
                ' list is rebuilt.
                Dim Acr As String = cboMarca.Text
                cboMarca.Items.Clear()
                Do While mDR.Read
                    If mDR(0) IsNot DBNull.Value Then
                        cboMarca.Items.Add(mDR(0))
                        ' This resets on every added row, so the first brand stays selected unless
                        ' BuscaEnCombo changes it.
                        cboMarca.SelectedIndex = 0
                    End If
                Loop
                BuscaEnCombo(cboMarca, Acr)
                DDM = True
                Finally
                ' mDR is still Nothing if ExecuteReader threw, so the check lets the connection
                ' close either way.
                If mDR IsNot Nothing Then mDR.Close()
                Conny.Close()
                End Try
            End If
        End If

    End Sub

    Private Sub cboUbicacion_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUbicacion.DropDown

        ' Same flow as the brand combo, with DDU as its flag and the UBICACION column as its
        ' source.
        If Not DDU Then
            Dim Conny As New SqlConnection
            Dim cClase As New clsConexiones.clsConexiones
            If Not cClase.Conexion(Conny) Then
                MsgBox("No se pudo establecer conexión")
            Else
                cClase = Nothing
                Dim SQLtxt As String
                Dim Comando As SqlCommand
                SQLtxt = "SELECT DISTINCT(UBICACION) FROM INVENTARIO ORDER BY UBICACION"
                Comando = New SqlCommand(SQLtxt, Conny)
                Dim mDR As SqlDataReader = Nothing
                Try
                mDR = Comando.ExecuteReader
                Dim Acr As String = cboUbicacion.Text
                cboUbicacion.Items.Clear()
                Do While mDR.Read
                    If mDR(0) IsNot DBNull.Value Then
                        cboUbicacion.Items.Add(mDR(0))
                        cboUbicacion.SelectedIndex = 0
                    End If
                Loop
                BuscaEnCombo(cboUbicacion, Acr)
                DDU = True
                Finally
                If mDR IsNot Nothing Then mDR.Close()
                Conny.Close()
                End Try
            End If
        End If

    End Sub

End Class
