''' <summary>
''' Dialog that adds a line when Ver is False and edits one when Ver is True. Linea holds the
''' original name being edited. Ok becomes True after a save.
''' </summary>
Public Class frmLinea
    Public Ver As Boolean
    Public Linea As String
    Public Ok As Boolean


    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub txtTxt1_btnClick() Handles txtImagen.btnClick
        Dim OpenFD As New OpenFileDialog
        OpenFD.Filter = "Archivo de imágen (*.png)|*.png"
        OpenFD.Multiselect = False
        OpenFD.CheckFileExists = False
        OpenFD.Title = "Selección del archivo"
        Dim Carpeta As String = AppPath() & "\Imagen\Lineas"
        OpenFD.InitialDirectory = Carpeta
        OpenFD.ShowDialog()
        ' FileName stays empty when the dialog is cancelled.
        If OpenFD.FileName <> "" Then
            Dim Archivo As String = OpenFD.FileName
            Me.Img1.Image = System.Drawing.Image.FromFile(Archivo.Replace("\", IO.Path.DirectorySeparatorChar))
            Archivo = System.IO.Path.GetFileName(Archivo)
            ' Drops the last four characters, the extension, so "Bebidas.png" is stored as
            ' "Bebidas". Load adds ".png" back.
            Archivo = Mid(Archivo, 1, Len(Archivo) - 4)
            Me.txtImagen.Texto = Archivo
        End If


    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        If Len(Me.txtLinea.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la línea", , True, False, True)
            Me.txtLinea.Enfoca()
            Exit Sub
        End If

        ' Zero counts as no order entered, so 0 cannot be used as an order.
        If Me.txtOrden.Valor = 0 Then
            Mensaje.Mensaje("Debes especificar el orden de la línea", , True, False, True)
            Me.txtOrden.Enfoca()
            Exit Sub
        End If

        If Len(Me.txtImagen.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la imagen para la línea.", , True, False, True)
            Me.txtImagen.Enfoca()
            Exit Sub
        End If

        Dim Conexion As New clsConexiones.clsConexiones()
        Dim SQLConnection As New SqlClient.SqlConnection
        Dim SQL As String
        Conexion.Conexion(SQLConnection)

        If Not Ver Then
            SQL = "INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN) VALUES ('" & Replace(Me.txtLinea.Texto, "'", "''") & "'," & Me.txtOrden.Valor & ",'" & Replace(Me.txtImagen.Texto, "'", "''") & "')"
            Conexion.EjecutaSQL(SQL, SQLConnection)
        Else
            ' Matching on the old name allows the line to be renamed.
            SQL = "UPDATE LINEAS SET LINEA='" & Replace(Me.txtLinea.Texto, "'", "''") & "' , ORDEN=" & Me.txtOrden.Valor & ", IMAGEN='" & Replace(Me.txtImagen.Texto, "'", "''") & "'  WHERE LINEA='" & Replace(Me.Linea, "'", "''") & "'"
            Conexion.EjecutaSQL(SQL, SQLConnection)
            ' Products still pointing at the old line name are moved to the new one, so they stay
            ' in this line.
            SQL = "UPDATE INVENTARIO SET LINEA='" & Replace(Me.txtLinea.Texto, "'", "''") & "' WHERE LINEA='" & Replace(Me.Linea, "'", "''") & "'"
            Conexion.EjecutaSQL(SQL, SQLConnection)
        End If

        SQLConnection.Close()
        Mensaje.Mensaje("Línea registrada/editada con éxito", , True, False, True)
        ' Disabling Aceptar stops a second click from inserting the line twice.
        Me.btnAceptar.Enabled = False
        Me.Ok = True

    End Sub

    ''' <summary>
    ''' Enter moves to the next control like Tab. KeyPreview lets the form see keys before the
    ''' control does.
    ''' </summary>
    Private Sub frmInventario_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmLinea_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If Ver Then
            Dim Conexion As New clsConexiones.clsConexiones()
            Dim SQLConnection As New SqlClient.SqlConnection
            Conexion.Conexion(SQLConnection)

            Dim Str As String = "SELECT * FROM LINEAS WHERE LINEA='" & Replace(Linea, "'", "''") & "'"
            Dim dtLinea As New DataTable
            dtLinea = Conexion.LeerSQL(Str, SQLConnection)

            Me.txtLinea.Texto = Linea
            ' Assumes a row exists for the name given in Linea.
            Me.txtOrden.Valor = dtLinea(0)("ORDEN")
            If Not dtLinea(0)("IMAGEN") Is DBNull.Value Then
                Me.txtImagen.Texto = CStr(dtLinea(0)("IMAGEN"))
            End If


            Dim Carpeta As String = AppPath() & "\Imagen\Lineas"
            ' The picture is loaded only when the matching .png exists in Imagen\Lineas.
            If IO.File.Exists(Carpeta & "\" & Me.txtImagen.Texto & ".png") Then
                Me.Img1.Image = System.Drawing.Image.FromFile((Carpeta & "\" & Me.txtImagen.Texto & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If

            SQLConnection.Close()
        End If
    End Sub

    Private Sub txtImagen_Load(sender As System.Object, e As System.EventArgs) Handles txtImagen.Load

    End Sub
End Class
