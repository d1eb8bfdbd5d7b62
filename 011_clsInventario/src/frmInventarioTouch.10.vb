' Changes a product's code in every table the handler names and builds label text from a
' description and prices. The change handler asks for confirmation and the new code, stops if
' INVENTARIO already has that code, then issues one UPDATE per table on a single connection,
' INVENTARIO last, before storing the code on the form. Cadenas cuts the description into label
' lines that Reemplazar then places, with prices, code and count, into a template.
Imports System.Data.SqlClient

' The code-change handler this variant's Designer names, and the two label helpers EtiquetasManuel
' calls; frmInventario has the same ones.
Partial Public Class frmInventarioTouch
    Inherits System.Windows.Forms.Form

    Private Sub btnCambioCodigo_Click(sender As System.Object, e As System.EventArgs) Handles btnCambioCodigo.Click

        Dim Codigo As String

        ' No is the default button here, so Enter alone backs out of the change.
        If MsgBox("Esta opción permite cambiar el código de un producto y es un proceso delicado" + vbCrLf + "¿Deseas continuar?", vbQuestion + vbDefaultButton2 + vbYesNo) = vbNo Then
            Exit Sub
        End If

        Codigo = InputBox("Introduce el núevo codigo del producto")
        ' Cancel and a blank entry both come back as an empty string and end the handler before
        ' any database work.
        If Codigo = "" Then Exit Sub

        Dim conn As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim strSQL As String
        Dim dt As New DataTable
        ' Both codes end up inside quoted SQL literals, so each single quote is doubled; A'1 is
        ' sent as A''1.
        Dim CodigoSQL As String = Replace(Codigo, "'", "''")
        Dim CodigoActualSQL As String = Replace(txtCodigo.Texto, "'", "''")

        conn.Conexion(cnn)

        dt = New DataTable
        ' Checking the new code first means a code already used by an INVENTARIO row stops the
        ' process before any UPDATE runs.
        dt = conn.LeerSQL("SELECT DESCRIPCION FROM INVENTARIO WHERE CODIGO='" & CodigoSQL & "'", cnn)

        If dt.Rows.Count > 0 Then
            cnn.Close()
            ' The clashing product's DESCRIPCION, from dt(0)(0), is shown in the message.
            Mensaje.Mensaje("NO SE PUEDE REALIZAR EL CAMBIO! ya que el código que intentas usar pertenece al producto: ", dt(0)(0), True, False, True)
            Exit Sub
        End If

        ' One statement per table, each finding rows by the current code read from txtCodigo.
        strSQL = "UPDATE MINV set CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE PARTIDAS SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE PARTIDAS_PAGOS SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE DOCTOS_PART SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)



        strSQL = "UPDATE COMPRAS_PART SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE ORDENES_PART SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE FACTURAS_PART SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE REMISIONES_PART SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE FACTURAS_PART SET CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE CFDI_PART set CODIGO='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        strSQL = "UPDATE ALTERNOS SET CODIGO ='" & CodigoSQL & "' WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        ' INVENTARIO comes last, and this statement also sets SINCRONIZADO to 0 alongside the new
        ' code.
        strSQL = "UPDATE INVENTARIO SET CODIGO='" & CodigoSQL & "', SINCRONIZADO=0 WHERE CODIGO='" & CodigoActualSQL & "'"
        conn.EjecutaSQL(strSQL, cnn)

        ' The form keeps the new code without the doubled quotes, in both txtCodigo and Codigo.
        txtCodigo.Texto = Codigo
        Me.Codigo = Codigo
        cnn.Close()

        MsgBox("Actualización realizada con éxito.")
    End Sub

    ''' <summary>
    ''' Splits the description into the two label lines: the first up to 30 characters, cut at the last
    ''' space within them when there is one, and the next 30 after it.
    ''' </summary>
    Private Function Cadenas(ByVal Descripcion As String) As rRenglones
        Dim Ren As rRenglones
        Dim Texto As String = Trim(Descripcion)
        Dim Corte As Integer = 30
        If Len(Texto) > 30 Then
            ' Including character 31 means a word ending exactly at 30 is not split: "TORNILLO
            ' HEXAGONAL GALVANIZADO 1/4 X 2" cuts at 30 into "TORNILLO HEXAGONAL GALVANIZADO" and
            ' "1/4 X 2". A text without spaces is cut at 30.
            Dim Espacio As Integer = InStrRev(Strings.Left(Texto, 31), " ")
            If Espacio > 1 Then Corte = Espacio - 1
        End If
        Ren.Renglon1 = Strings.Left(Texto, Corte)
        ' The leading space after the cut is trimmed, anything past 30 more characters is dropped,
        ' and short descriptions give an empty second line.
        Ren.Renglon2 = Strings.Left(Trim(Mid(Texto, Corte + 1)), 30)
        Ren.Renglon3 = ""
        Ren.Renglon4 = ""
        Return Ren
    End Function

    ''' <summary>
    ''' Fills the label template: [DESCRIPCION1], [DESCRIPCION2], [PRECIO1], [PRECIO2], [CODIGO] and [CANTIDAD]
    ''' (the number of labels the printer prints).
    ''' </summary>
    Private Function Reemplazar(ByVal Formato As String, ByVal Renglon1 As String, ByVal Renglon2 As String, ByVal Precio1 As Double, ByVal Precio2 As Double, ByVal Codigo As String, ByVal Cuantas As Integer) As String
        Dim Salida As String = Formato
        Salida = Replace(Salida, "[DESCRIPCION1]", Renglon1)
        Salida = Replace(Salida, "[DESCRIPCION2]", Renglon2)
        ' Each price prints with two decimals and thousands grouping, so 1234.5 becomes
        ' "$1,234.50" under a culture with those separators.
        Salida = Replace(Salida, "[PRECIO1]", Format(Precio1, "$#,##0.00"))
        Salida = Replace(Salida, "[PRECIO2]", Format(Precio2, "$#,##0.00"))
        Salida = Replace(Salida, "[CODIGO]", Codigo)
        Salida = Replace(Salida, "[CANTIDAD]", CStr(Cuantas))
        Return Salida
    End Function

End Class
