''' <summary>
''' Lists the ALMACEN-family document types from DEF_DOCTOS and returns the chosen one through Tipo
''' (CLAVE) and Texto (CONCEPTO), with Ok set True. On load, each row's permission is checked and
''' stored in AccesoDocto at the same position as its list item. Seleccionar runs from the accept
''' button, a double-click or Enter; it looks up that permission by the selected index and refuses a
''' denied type. A timer then preselects the first item, or disables accept while the list is empty.
''' </summary>
Public Class frmSeleccionDocumento
    Public Tipo, Texto As String
    Public Ok As Boolean = False
    ''' <summary>
    ''' There is one entry for each loaded row, in list order, so a list index is also an index into
    ''' this array.
    ''' </summary>
    Private AccesoDocto() As Boolean

    Private Sub frmTipoNota_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me.lstNotas
            'Cabecera
            .View = View.Details
            .GridLines = True
            .FullRowSelect = True

            .Columns.Add("Tipo", 70)
            .Columns.Add("Descripcion", 250)
        End With

        Dim consulta As clsConexiones.clsConexiones
        Dim Conn As SqlClient.SqlConnection
        consulta = New clsConexiones.clsConexiones
        Conn = New SqlClient.SqlConnection
        ' If the connection cannot be opened, the list stays empty and the timer disables accept.
        If consulta.Conexion(Conn) = False Then Exit Sub

        Dim Tabla As New DataTable
        Tabla = consulta.LeerSQL("SELECT * FROM DEF_DOCTOS WHERE TIPO='ALMACEN' AND FAMILIA='ALMACEN' ORDER BY ID", Conn)
        Dim Dr As DataRow
        Conn.Close()
        If Tabla.Rows.Count = 0 Then
            Mensaje.Mensaje("No se han configurado documentos de Entrada/Salida para el Almácen.", "", True, False, True)
            Exit Sub
        End If
        Dim flds(8) As String
        Dim Ky As Integer = 0

        ' Each row checks the next access ID in query order: the first row checks 561, the second
        ' 562, and so on. The ID a document checks therefore depends on its position in the ORDER
        ' BY ID result.
        Dim IDAcceso As Integer = 560
        For Each Dr In Tabla.Rows
            IDAcceso = IDAcceso + 1
            ReDim Preserve AccesoDocto(Ky)
            AccesoDocto(Ky) = Acceso.Acceso(IDAcceso, False, "")
            flds(0) = Dr("CLAVE")
            flds(1) = Dr("CONCEPTO")
            ' The image index depends on AFECTA_INV and on access. A value of 1 gives image 0 if
            ' allowed or 3 if not, -1 gives 1 or 4, and any other value gives 2 either way.
            If AccesoDocto(Ky) = True Then
                If Dr("AFECTA_INV") = 1 Then
                    Dim Item1 = New ListViewItem(flds, 0)
                    lstNotas.Items.Add(Item1)
                ElseIf Dr("AFECTA_INV") = -1 Then
                    Dim Item1 = New ListViewItem(flds, 1)
                    lstNotas.Items.Add(Item1)
                Else
                    Dim Item1 = New ListViewItem(flds, 2)
                    lstNotas.Items.Add(Item1)

                End If
            Else
                If Dr("AFECTA_INV") = 1 Then
                    Dim Item1 = New ListViewItem(flds, 3)
                    lstNotas.Items.Add(Item1)
                ElseIf Dr("AFECTA_INV") = -1 Then
                    Dim Item1 = New ListViewItem(flds, 4)
                    lstNotas.Items.Add(Item1)
                Else
                    Dim Item1 = New ListViewItem(flds, 2)
                    lstNotas.Items.Add(Item1)

                End If

            End If
            ' Ky advances for every row, allowed or not, so list items and AccesoDocto stay
            ' aligned.
            Ky = Ky + 1

        Next

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If lstNotas.Items.Count = 0 Then
            Me.btnAceptar.Enabled = False
        Else
            Me.Timer1.Enabled = False
            ' Selecting and focusing the first item lets Enter choose it at once.
            Me.lstNotas.Items(0).Selected = True
            Me.lstNotas.Focus()
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Seleccionar()
    End Sub

    Private Sub Seleccionar()

        If lstNotas.SelectedItems.Count = 0 Then Exit Sub

        'Verifica Acceso
        If AccesoDocto(lstNotas.SelectedIndices(0)) = False Then
            Mensaje.Mensaje("Tu perfil de usuario no tiene permitido elaborar este tipo de documento.", "", True, False, True)
            Exit Sub
        End If

        Tipo = lstNotas.SelectedItems(0).SubItems(0).Text
        Texto = lstNotas.SelectedItems(0).SubItems(1).Text
        Ok = True
        Me.Close()

    End Sub

    Private Sub lstNotas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNotas.DoubleClick
        Seleccionar()

    End Sub

    Private Sub lstNotas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstNotas.KeyPress
        ' Chr(13) is Enter; marking it handled keeps the list from processing the key further.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            Seleccionar()
        End If

    End Sub

    Private Sub lstNotas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstNotas.SelectedIndexChanged

    End Sub
End Class
