' Handles several actions on the client form. Deleting an account reads the ID and CUENTA cells of
' the current grid row and runs a DELETE on a new connection. It then reloads the grid with
' CuentasBancarias. Label printing reads the EtiquetaC.prn template beside the executable and
' fills its placeholders with the client key and name through Reemplazar. It then sends the text
' raw to the printer named in Conf.ini. Clicking Label1 shows or hides imgNext, which puts the
' next key into txtClave.
Option Strict Off
Imports clsClientes.modClientes

Partial Public Class frmClientes
    Inherits System.Windows.Forms.Form

    Private Sub btnEliminarCuenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarCuenta.Click
        ' Deleting only proceeds once a client's RFC is filled in.
        If txtRFC.Texto = "" Then Exit Sub
        Dim Id As Long
        Try
            ' With no current row, CurrentRow is Nothing, and the exception goes to the outer
            ' Catch, which ends the handler without a message.
            Id = gridCuentas("ID", gridCuentas.CurrentRow.Index).Value
            ' DefaultButton2 makes No the default, so pressing Enter cancels.
            If MsgBox("¿Deseas eliminar la cuenta " + gridCuentas("CUENTA", gridCuentas.CurrentRow.Index).Value + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
            Dim objConexiones As New clsConexiones.clsConexiones
            Dim cnn As New SqlClient.SqlConnection
            Try
                objConexiones.Conexion(cnn)
                objConexiones.EjecutaSQL("DELETE FROM CUENTAS WHERE ID=" & Id, cnn)
            Catch exDel As Exception
                MsgBox(exDel.Message, MsgBoxStyle.Critical)
                ' A failed delete leaves the grid as it was, and Finally still closes the
                ' connection.
                Exit Sub
            Finally
                cnn.Close()
            End Try
            ' The grid is reloaded after a successful delete, so the removed row disappears.
            CuentasBancarias()
            Mensaje.Mensaje("Cuenta eliminada con éxito", "", True, False, True)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tmrDes_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDes.Tick
        ' The timer is disabled first so the tick only runs once and moves focus to the name box.
        tmrDes.Enabled = False
        txtNombre.Enfoca()
    End Sub

    Private Sub btnEtiquetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtiquetas.Click
        EtiquetasManuel()

    End Sub

    Private Sub EtiquetasManuel()
        Dim Archivo As String
        Dim caCounter As Integer
        Dim caLetter As String
        Dim caSQL As String
        Dim Impresora As String
        Dim Cod As String
        Dim Pre1 As Double
        Dim Cuantas As Integer = 1
        If Val(Cuantas) < 1 Then Exit Sub
        Archivo = AppPath() + "\EtiquetaC.prn"
        If Not System.IO.File.Exists(Archivo) Then
            Mensaje.Mensaje("No se encontro el formato de impresión de etiqueta en la ruta", Archivo, True, False, True)
            Exit Sub
        End If
        caCounter = FreeFile()
        caSQL = ""
        FileOpen(caCounter, Archivo, OpenMode.Input, OpenAccess.Read)
        ' Each line is appended with vbCrLf, so the printed text has CRLF line ends whatever the
        ' file used.
        Do While Not (EOF(caCounter))
            caLetter = LineInput(caCounter)
            caSQL = caSQL & caLetter & vbCrLf
        Loop
        FileClose(caCounter)
        Dim x As New RawPrinterHelper
        Impresora = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAETIQUETAS", "4BARCODE 4B-2054L")
        x.OpenPrint(Impresora)
        Cod = txtClave.Texto
        Dim Desc As String = txtNombre.Texto
        Dim Desc1 As String = Desc
        ' Descripcion2 is empty and Pre1 stays 0, so PRECIO1 becomes "0.00", and with Cuantas at 1
        ' "P1" is written as "P1".
        Dim Archivo_E As String = Reemplazar(caSQL, Desc1, "", Pre1, Cod, Cuantas)
        x.SendStringToPrinter(Impresora, Archivo_E)
        x.ClosePrint()
    End Sub

    Private Function Reemplazar(ByVal Cadena As String, ByVal Descripcion1 As String, ByVal Descripcion2 As String, ByVal Precio1 As Double, ByVal Codigo As String, ByVal Cuantas As Integer) As String
        ' Str(3) gives " 3", so Trim is needed to produce "P3". This runs first, so "P1" inside the
        ' inserted name or code is left as it is.
        Cadena = Replace(Cadena, "P1", "P" & Trim(Str(Cuantas)))
        Cadena = Replace(Cadena, "DESCRIPCION1", Descripcion1)
        Cadena = Replace(Cadena, "DESCRIPCION2", Descripcion2)
        Cadena = Replace(Cadena, "PRECIO1", Format(Precio1, "#,##0.00"))
        Cadena = Replace(Cadena, "CODIGO", Codigo)
        Return Cadena
    End Function

    Private Sub imgNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNext.Click
        Dim objConexiones As New clsConexiones.clsConexiones
        txtClave.Texto = objConexiones.Siguiente(clsConexiones.clsConexiones.eSiguiente.Cliente)
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Label1 works as a switch that shows or hides the button that fetches the next key.
        If imgNext.Visible Then
            imgNext.Visible = False
        Else
            imgNext.Visible = True
        End If
    End Sub
End Class
