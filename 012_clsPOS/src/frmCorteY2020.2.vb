' Holds helpers for the frmCorteY2020 form: reading a text file into one string, totalling cost
' and policy price for the current cut, and wrapping text in a font tag. DameCosto reads TIPOCAJA,
' strFecha and IDCorte, and writes its totals into GranCosto and GranPrecio.
Imports clsConexiones
Partial Public Class frmCorteY2020
    Inherits System.Windows.Forms.Form

    Private Function LeerArchivo(Archivo As String)
        Dim Retorno As String = ""
        Dim Tabla As String = ""
        Dim objReader As New System.IO.StreamReader(Archivo)
        Try
            ' Lines are read until Peek returns -1. Blank lines are skipped and the rest are
            ' joined with no separator, so the lines "a", "", "b" give "ab".
            Do While objReader.Peek() <> -1
                Tabla = objReader.ReadLine()
                If String.IsNullOrEmpty(Tabla) Then
                    Continue Do
                End If
                Retorno = Retorno & Tabla
            Loop
            objReader.Close()
        Catch ex As Exception
            ' On error the message is shown and whatever text was read so far is returned.
            MsgBox("Se presento un problema al leer el archivo: " & ex.Message, MsgBoxStyle.Critical, ":::Aprendamos de Programación:::")
        End Try
        Return Retorno
    End Function

    Private Sub DameCosto()
        Dim tabla, Venta, Partida As String
        Dim conn As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        Dim Rs As DataTable
        ' The "COBROS" cash type reads the payment tables; any other type reads the sales tables.
        If TIPOCAJA = "COBROS" Then
            Venta = "CABEZAS_PAGOS"
            Partida = "PARTIDAS_PAGOS"
        Else
            Venta = "CABEZAS"
            Partida = "PARTIDAS"
        End If
        ' Single quotes in strFecha are doubled. Only sales with status A or F count toward the
        ' totals.
        tabla = "SELECT        TOP (100) PERCENT SUM(dbo." & Partida & ".COSTO * dbo." & Partida & ".CANTIDAD) AS COSTO, SUM(dbo." & Partida & ".PRECIO_POLITICA * dbo." & Partida & ".CANTIDAD) AS PRECIO " & _
                " FROM            dbo." & Venta & " INNER JOIN  dbo." & Partida & " ON dbo." & Venta & ".ID = dbo." & Partida & ".IDVENTA " & _
                " WHERE (dbo." & Venta & ".FECHA = '" & Replace(strFecha, "'", "''") & "')  AND (dbo." & Venta & ".STATUS IN ('A', 'F')) AND (dbo." & Venta & ".IDCORTEZ = " & IDCorte & ")"
        conn.Conexion(cnn)
        Rs = New DataTable
        Rs = conn.LeerSQL(tabla, cnn)
        cnn.Close()
        ' SUM over no matching rows still returns one row holding NULL, so the previous totals are
        ' kept.
        If Not Rs.Rows(0)(0) Is DBNull.Value Then
            GranCosto = Rs.Rows(0)(0)
            GranPrecio = Rs.Rows(0)(1)
        End If
    End Sub

    Private Function Resalta(ByVal Texto As String) As String
        Return "<font color=""#fff"">" & Texto & "</font>"
    End Function
End Class
