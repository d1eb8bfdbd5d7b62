' Adds and removes a product's presentations and extras, keyed by the product code in txtCodigo,
' and keeps each grid in step with its table. Both delete handlers ask for confirmation and run a
' DELETE on that code plus the selected row's CODIGO. They drop the grid row only if the statement
' does not throw. Adding an extra opens frmExtras modally, shows the result as a grid row and
' inserts it with parameters, removing the row again if the insert fails. Each handler opens its
' own connection through Conexion and closes it in a Finally.
Imports clsInventario.modInventario
Imports System.Data.SqlClient
Imports clsConexiones
Imports System.Drawing.Printing


Partial Public Class frmInventarioComanda
    Inherits System.Windows.Forms.Form


    Private Structure rRenglones
        Dim Renglon1 As String
        Dim Renglon2 As String
        Dim Renglon3 As String
        Dim Renglon4 As String
    End Structure


    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Try
            ' With no current row, CurrentRow is Nothing, so this line throws and the outer Catch
            ' shows the message.
            If gridPresentaciones.CurrentRow.Index < 0 Then Exit Sub

            Dim sCodigo As String = gridPresentaciones.Item("CODIGO", gridPresentaciones.CurrentRow.Index).Value
            Dim sDescripcion As String = gridPresentaciones.Item("DESCRIPCION", gridPresentaciones.CurrentRow.Index).Value

            If (MsgBox("¿Deseas eliminar la presentación codigo " & sCodigo & vbNewLine & sDescripcion & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No) Then Exit Sub

            Dim ConexionSQL As New clsConexiones.clsConexiones
            Dim oConn As New SqlConnection
            ConexionSQL.Conexion(oConn)

            Try
                ' Doubling single quotes lets the values sit inside SQL string literals, so O'Neil
                ' becomes 'O''Neil'. Only the row matching both the product code and the component
                ' code is deleted.
                ConexionSQL.EjecutaSQL("DELETE FROM PRESENTACIONES WHERE CODIGO='" & txtCodigo.Texto.Replace("'", "''") & "' AND CODIGOCOMP='" & sCodigo.Replace("'", "''") & "'", oConn)
            Finally
                ' The connection closes even when the delete throws. The exception then goes to
                ' the outer Catch, which skips the grid removal below.
                oConn.Close()
            End Try

            ' Reached only after the delete returned without an exception.
            gridPresentaciones.Rows.Remove(gridPresentaciones.CurrentRow)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try


    End Sub

    Private Sub tabGenerales_Click(sender As Object, e As System.EventArgs) Handles tabGenerales.Click

    End Sub

    Private Sub chkKardex_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKardex.CheckedChanged
        ' Writes CStr of the Boolean, "True" or "False", under DATOS/KARDEXINICIAL in Conf.ini.
        ' This also runs when Checked is changed from code.
        modInventario.EscribirDatosIni(modInventario.AppPath & "\Conf.ini", "DATOS", "KARDEXINICIAL", CStr(chkKardex.Checked))
    End Sub

    Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles Label1.Click
        If imgNext.Visible Then
            imgNext.Visible = False
        Else
            imgNext.Visible = True
        End If
    End Sub

    Private Sub imgNext_Click(sender As System.Object, e As System.EventArgs) Handles imgNext.Click
        Dim ConPaquetes As New clsConexiones.clsConexiones
        ' Overwrites whatever code is already typed in txtCodigo.
        txtCodigo.Texto = ConPaquetes.Siguiente(clsConexiones.clsConexiones.eSiguiente.PRODUCTOS)
    End Sub

    Private Sub btnExtraMas_Click(sender As System.Object, e As System.EventArgs) Handles btnExtraMas.Click
        Dim Extras As New frmExtras
        Extras.CodigoPadre = txtCodigo.Texto
        Extras.DescripcionPadre = txtDescripcion.Texto
        Extras.ShowDialog()

        ' Ok is read after the modal dialog closes. When it is False, nothing is added to the grid
        ' or the table.
        If Extras.Ok Then
            ' The grid row is filled before the insert and is removed again if the insert
            ' throws.
            gridExtras.Rows.Add()
            ' i is kept so the Catch can remove this same row if the insert fails.
            Dim i As Integer = gridExtras.Rows.Count - 1
            gridExtras.Item("CODIGO", i).Value = Extras.Codigo
            gridExtras.Item("DESCRIPCION", i).Value = Extras.Descripcion
            gridExtras.Item("CANTIDAD", i).Value = Extras.Cantidad

            Dim ConexionSQL As New clsConexiones.clsConexiones
            Dim oConn As New SqlConnection
            Try
                ConexionSQL.Conexion(oConn)

                ' Open is called only if Conexion left the connection closed, since opening an
                ' already open SqlConnection throws.
                If oConn.State <> System.Data.ConnectionState.Open Then oConn.Open()

                Using cmd As New SqlCommand("INSERT INTO EXTRAS (CODIGO, CANTIDAD, CODIGOPADRE) " & _
                                            " VALUES (@CODIGO, @CANTIDAD, @CODIGOPADRE)", oConn)
                    cmd.Parameters.AddWithValue("@CODIGO", Extras.Codigo)
                    cmd.Parameters.AddWithValue("@CANTIDAD", Extras.Cantidad)
                    ' The parent code is read from txtCodigo at insert time, not from the value
                    ' given to frmExtras.
                    cmd.Parameters.AddWithValue("@CODIGOPADRE", txtCodigo.Texto)
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                ' Undoes the grid row added above, so the grid shows only extras that were
                ' inserted.
                gridExtras.Rows.RemoveAt(i)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Finally
                oConn.Close()
            End Try

        End If
    End Sub

    Private Sub btnExtraDel_Click(sender As System.Object, e As System.EventArgs) Handles btnExtraDel.Click
        Try
            If gridExtras.CurrentRow.Index < 0 Then Exit Sub


            Dim sCodigo As String = gridExtras.Item("CODIGO", gridExtras.CurrentRow.Index).Value
            Dim sDescripcion As String = gridExtras.Item("DESCRIPCION", gridExtras.CurrentRow.Index).Value

            If (MsgBox("¿Deseas eliminar el codigo " & sCodigo & vbNewLine & sDescripcion & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No) Then Exit Sub

            Dim ConexionSQL As New clsConexiones.clsConexiones
            Dim oConn As New SqlConnection
            ConexionSQL.Conexion(oConn)

            Try
                ' Uses the same quote doubling as the presentation delete, matching on the parent
                ' product code and the extra's code.
                ConexionSQL.EjecutaSQL("DELETE FROM EXTRAS WHERE CODIGOPADRE='" & txtCodigo.Texto.Replace("'", "''") & "' AND CODIGO='" & sCodigo.Replace("'", "''") & "'", oConn)
            Finally
                oConn.Close()
            End Try

            ' As with presentations, the row goes only after the DELETE returns without an
            ' exception.
            gridExtras.Rows.Remove(gridExtras.CurrentRow)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

End Class
