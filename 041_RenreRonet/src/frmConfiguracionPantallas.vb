' Lets the user choose which database views back four screens (POS, Facturación, Compras,
' Almacén), saving each choice under the DATOS section of Vistas.ini in the application folder.
' Loading fills all four combo boxes from the database's views and then re-selects the names saved
' in the file. Accepting writes the chosen names back, and the delete button removes the whole
' file.
Imports System.Data.SqlClient
Imports System.IO

Public Class frmConfiguracionPantallas

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The connection is closed right after the query, before any combo is filled. If connecting
    ''' fails, the form opens with empty combos and no saved choice is restored.
    ''' </summary>
    Private Sub frmConfiguracionPantallas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim obj As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim dr As DataRow
        Dim dt As DataTable
        Dim sCampo As String
        Dim Cont As Integer

        If Not obj.Conexion(cnn) Then
            Exit Sub
        End If
        dt = New DataTable
        dt = obj.LeerSQL("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'VIEW'", cnn)
        cnn.Close()
        ' With no views there are no items to match, so the message is shown and restoring saved
        ' choices is skipped.
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se han configurado vistar para el Modulo de Almácen (Notas).", "", True, False, True)
            Exit Sub
        End If

        Cont = 1
        ' Every combo gets the same names in the same query order, so an index means the same view
        ' in each one.
        For Each dr In dt.Rows
            If dr("TABLE_TYPE") = "VIEW" Then
                cboAyudaPOS.Items.Add(dr("TABLE_NAME"))
                cboAyudaFacturacion.Items.Add(dr("TABLE_NAME"))
                cboAyudaCompras.Items.Add(dr("TABLE_NAME"))
                cboAyudaAlmacen.Items.Add(dr("TABLE_NAME"))
            End If
        Next

        ' The empty default means a missing key or file gives "", and the Len check then skips
        ' matching. Matching is an exact string comparison; a saved name that is no longer a view
        ' selects nothing.
        sCampo = ObtenerDatosIni(AppPath() + "\Vistas.ini", "DATOS", "AYUDAPOS", "")
        If Len(sCampo) > 0 Then
            For i As Integer = 0 To cboAyudaPOS.Items.Count - 1
                If sCampo = cboAyudaPOS.Items.Item(i) Then
                    cboAyudaPOS.SelectedIndex = i
                    Exit For
                End If
            Next
        End If

        sCampo = ObtenerDatosIni(AppPath() + "\Vistas.ini", "DATOS", "AYUDAFACT", "")
        If Len(sCampo) > 0 Then
            For i As Integer = 0 To cboAyudaFacturacion.Items.Count - 1
                If sCampo = cboAyudaFacturacion.Items.Item(i) Then
                    cboAyudaFacturacion.SelectedIndex = i
                    Exit For
                End If
            Next
        End If

        sCampo = ObtenerDatosIni(AppPath() + "\Vistas.ini", "DATOS", "AYUDACOMP", "")
        If Len(sCampo) > 0 Then
            For i As Integer = 0 To cboAyudaCompras.Items.Count - 1
                If sCampo = cboAyudaCompras.Items.Item(i) Then
                    cboAyudaCompras.SelectedIndex = i
                    Exit For
                End If
            Next
        End If
        sCampo = ObtenerDatosIni(AppPath() + "\Vistas.ini", "DATOS", "AYUDAALM", "")
        If Len(sCampo) > 0 Then
            For i As Integer = 0 To cboAyudaAlmacen.Items.Count - 1
                If sCampo = cboAyudaAlmacen.Items.Item(i) Then
                    cboAyudaAlmacen.SelectedIndex = i
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only non-empty choices are written, so clearing a combo leaves the previously saved key in
    ''' the file. The success message and close happen whether or not anything was written.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If Len(cboAyudaPOS.Text) > 0 Then
            EscribirDatosIni(AppPath() + "\Vistas.ini", "DATOS", "AYUDAPOS", cboAyudaPOS.Text)
        End If
        If Len(cboAyudaFacturacion.Text) > 0 Then
            EscribirDatosIni(AppPath() + "\Vistas.ini", "DATOS", "AYUDAFACT", cboAyudaFacturacion.Text)
        End If
        If Len(cboAyudaCompras.Text) > 0 Then
            EscribirDatosIni(AppPath() + "\Vistas.ini", "DATOS", "AYUDACOMP", cboAyudaCompras.Text)
        End If
        If Len(cboAyudaAlmacen.Text) > 0 Then
            EscribirDatosIni(AppPath() + "\Vistas.ini", "DATOS", "AYUDAALM", cboAyudaAlmacen.Text)
        End If
        MsgBox("Configuración de pantallas registrada con éxito")

        Me.Close()
    End Sub

    Private Sub btnDelConf_Click(sender As Object, e As EventArgs) Handles btnDelConf.Click
        ' DefaultButton2 makes No the default, so pressing Enter does not delete.
        If MsgBox("¿Deseas eliminar la configuración de vistas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
            Exit Sub
        End If
        ' If the file is already gone, nothing is shown and the button stays enabled. Pressing
        ' Aceptar afterwards recreates the file from the current selections.
        If File.Exists(AppPath() + "\Vistas.ini") Then
            File.Delete(AppPath() + "\Vistas.ini")
            MsgBox("Archivo de vistas eliminado con éxito")
            btnDelConf.Enabled = False
        End If
    End Sub
End Class
