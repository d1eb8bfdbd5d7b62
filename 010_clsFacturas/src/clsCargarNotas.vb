' Runs SQL Server reads and status updates against the CABEZAS table. Each method opens its own
' connection through Conexion from the public strConexion string and closes it in a Finally block.
' strConexion must be set before any call. When it is empty or the open fails, a message box is
' shown and the method returns Nothing or 0 instead of throwing. Saldar marks one row by ID and
' SaldaDia marks a date range; both set STATUS to 'F' and return the affected row count.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Public Class clsCargarNotas
    Public strConexion As String
    ''' <summary>
    ''' Creates and opens a new connection into the caller's ByRef variable, so the object the
    ''' caller passed in is replaced. Open errors are caught and reported rather than rethrown.
    ''' </summary>
    Public Function Conexion( _
                            ByRef Cnl As SqlClient.SqlConnection) As Boolean
        If Len(strConexion) = 0 Then
            MsgBox("DEBES ESPECIFICAR LA CADENA DE CONEXION EN EL ARCHIVO CONF.INI", MsgBoxStyle.Critical)
            Return False
        End If

        If Len(strConexion) = 0 Then
            MsgBox("No se ha especificado la cadena de conexión en el archivo Conf.ini, Seccion [DATOS], CADENACONEXION = ?????")
            Return False
        End If

        Try
            Cnl = New SqlClient.SqlConnection(strConexion)
            Cnl.Open()
            Return True
        Catch ex As Exception
            MsgBox(Err.Description)
            Return False
        End Try
    End Function

    Public Function LeerSQL(ByVal Query As String) As DataTable
        Dim cmdhistorial As SqlCommand
        Dim adaptadort As SqlDataAdapter
        Dim Cnctmp As New SqlClient.SqlConnection

        If Not Conexion(Cnctmp) Then
            MsgBox("No se pudo establecer conexión")
            ' Exit Function here returns Nothing, so callers must check for it before using the
            ' table.
            Exit Function
        End If

        cmdhistorial = New SqlCommand(Query, Cnctmp)
        adaptadort = New SqlDataAdapter(cmdhistorial)
        Dim dtt As New DataTable
        Try
            adaptadort.Fill(dtt)
        Finally
            Cnctmp.Close()
        End Try
        Return dtt
    End Function

    Public Function Saldar(ByVal IDSaldar As Long) As Long
        Dim Cmdx As SqlCommand
        Dim Cnnx As New SqlClient.SqlConnection
        Dim strSQL As String
        Dim Regresa As Long = 0

        ' On failure Exit Function returns the Long default 0, which callers cannot tell apart
        ' from an ID that matched no row.
        If Not Conexion(Cnnx) = True Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If
        strSQL = "UPDATE CABEZAS SET STATUS='F' WHERE ID=" + CStr(IDSaldar)

        Cmdx = New SqlCommand(strSQL, Cnnx)
        Try
            Regresa = Cmdx.ExecuteNonQuery()
        Finally
            Cnnx.Close()
        End Try

        Return Regresa
    End Function

    Public Function SaldaDia(ByVal FechaIni As DateTime, ByVal FechaFin As DateTime, ByVal Status As String) As Long
        Dim Cmdx As SqlCommand
        Dim Cnnx As New SqlClient.SqlConnection
        Dim strSQL As String
        Dim strFecha1 As String
        Dim strFecha2 As String
        Dim Regresa As Long = 0

        If Not Conexion(Cnnx) = True Then
            MsgBox("No se pudo establecer conexión")
            Exit Function
        End If

        ' The four-digit year, two-digit month and two-digit day with no separators give a literal
        ' SQL Server reads the same under any language setting; BETWEEN includes both end days.
        strFecha1 = FechaIni.ToString("yyyyMMdd")
        strFecha2 = FechaFin.ToString("yyyyMMdd")

        ' Status is appended verbatim after AND, so it must be a complete SQL condition; an empty
        ' string leaves a dangling AND and the update fails.
        strSQL = "UPDATE CABEZAS SET STATUS='F' WHERE FECHA BETWEEN " + "'" + strFecha1 + "'" + " AND " + "'" + strFecha2 + "'" + " AND " + Status

        Cmdx = New SqlCommand(strSQL, Cnnx)
        Try
            Regresa = Cmdx.ExecuteNonQuery()
        Finally
            Cnnx.Close()
        End Try

        Return Regresa
    End Function

End Class
