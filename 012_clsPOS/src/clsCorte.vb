''' <summary>
''' Builds the WHERE clause that picks the rows of one cash-register cut. It matches the day as an
''' eight-digit yyyyMMdd string, the register and the cut ID, and it adds the user only when one is
''' given. Single quotes in the register and user names are doubled so each value stays inside its
''' SQL string literal.
''' </summary>
Public Class clsCorte
    Private Function RegresarValor(Fecha As Date, Caja As String, Usuario As String, CondicionCorte As Integer) As DataTable

    End Function

    Private Function RegresaCondicion(Fecha As Date, Caja As String, Usuario As String, CondicionIDCorte As Integer) As String
        Dim Excluye_Activos As Boolean
        Dim Excluye_Pagados As Boolean
        Dim CondicionSQL As String
        Dim FechaStr As String
        FechaStr = Format(Fecha, "yyyyMMdd")

        Excluye_Activos = ObtenerDatosIni(modPOS.AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", True)
        Excluye_Pagados = ObtenerDatosIni(modPOS.AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False)

        CondicionSQL = " WHERE FECHA='" & FechaStr & "'"

        ' If Caja is Nothing, it becomes an empty string, so the filter then matches CAJA = ''.
        CondicionSQL = CondicionSQL & " AND CAJA = '" & If(Caja, "").Replace("'", "''") & "'"

        CondicionSQL = CondicionSQL & " AND IDCORTE= " & CondicionIDCorte

        ' Len of Nothing is 0, so a Nothing or empty user leaves the user filter out and keeps
        ' rows from all users of the register.
        If Len(Usuario) > 0 Then
            CondicionSQL = CondicionSQL & " AND USUARIO= '" & Usuario.Replace("'", "''") & "' "
        End If
        Return CondicionSQL

    End Function

End Class
