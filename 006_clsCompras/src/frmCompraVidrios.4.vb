' Looks up the supplier whose key is typed in txtProveedor and copies its name, base discount and
' credit days into the form, enabling btnProveedor on success. When the key is unknown, it shows a
' message and flags the field with ErrorProvider1.
Imports clsConexiones
Imports clsProveedores
Imports clsProcedures


Partial Public Class frmCompraVidrios
    Inherits System.Windows.Forms.Form

    Private Sub DatosProveedor()
        Try
            ' An empty key disables the supplier button and returns without querying the database.
            If Len(txtProveedor.Texto) = 0 Then
                txtProveedor.Texto = ""
                btnProveedor.Enabled = False
                Return
            End If
            Dim DtProveedor As New DataTable, Proveedor As DataRow
            Dim con2 As New clsConexiones.clsConexiones
            Dim Conn As New SqlClient.SqlConnection

            con2.Conexion(Conn)
            ' Single quotes are doubled so the key stays inside the SQL literal; O'Neil becomes
            ' O''Neil.
            DtProveedor = con2.LeerSQL("SELECT NOMBRE, DIAS_CREDITO, DESCTO_BASE FROM PROVEEDORES WHERE CLAVE='" & Replace(txtProveedor.Texto, "'", "''") & "'", Conn)
            Conn.Close()
            ' When the key is not found, the name is cleared, but the discount and credit days
            ' keep their earlier values.
            If DtProveedor.Rows.Count = 0 Then
                MsgBox("El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.", MsgBoxStyle.Information)
                ErrorProvider1.SetError(txtProveedor, "El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.")
                btnProveedor.Enabled = False
                txtNombreProveedor.Texto = ""
                btnProveedor.Enabled = False
                Exit Sub
            Else
                ' If several rows match, only the first is used.
                Proveedor = DtProveedor.Rows(0)
                ErrorProvider1.Clear()
                btnProveedor.Enabled = True
                ' A null column makes the conversion throw, so the later fields stay unfilled
                ' and the error is shown.
                txtNombreProveedor.Texto = CStr(Proveedor("NOMBRE"))
                txtDescuentoGeneral.Valor = CDbl(Proveedor("DESCTO_BASE"))
                txtDiasCredito.Texto = CStr(Proveedor("DIAS_CREDITO"))
                If Len(txtNombreProveedor.Texto) > 0 Then
                    btnProveedor.Enabled = True
                End If
            End If
        Catch ex As Exception
            ' Any failure, including a failed connection, is reported here.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
