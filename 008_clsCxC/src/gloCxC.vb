' Reads the company's tax and address data from the first row of the Empresa table into
' module-wide strings. CargarDatosEmpresa must run before these globals are read.
Imports clsConexiones.clsConexiones

Module gloCxC

#Region "Global"
    Public gloRFC As String
    Public gloEMPRESA As String
    Public gloCALLE As String
    Public gloNO_EXT As String
    Public gloNO_INT As String
    Public gloCOLONIA As String
    Public gloLOCALIDAD As String
    Public gloREFERENCIA As String
    Public gloMUNICIPIO As String
    Public gloESTADO As String
    Public gloCP As String

    Public Sub CargarDatosEmpresa()

        Dim cnSAT As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Dim rw As DataRow

        ' If no connection can be opened, the globals keep their earlier values, or Nothing on
        ' first use.
        If cnSAT.Conexion(cn) = False Then
            Exit Sub
        End If

        Dim Tabla As DataTable

        Tabla = cnSAT.LeerSQL("Select * from Empresa", cn)
        ' The connection is closed right after the read; the table stays usable without it.
        cn.Close()

        If Tabla.Rows.Count > 0 Then
            ' Only the first row is used; any other rows are ignored.
            rw = Tabla.Rows(0)
            ' Each column is implicitly converted to String, so a DBNull value raises an
            ' InvalidCastException here.
            gloRFC = rw("RFC")
            gloEMPRESA = rw("EMPRESA")
            gloCALLE = rw("CALLE")
            gloNO_EXT = rw("NO_EXT")
            gloNO_INT = rw("NO_INT")
            gloCOLONIA = rw("COLONIA")
            gloLOCALIDAD = rw("LOCALIDAD")
            gloREFERENCIA = rw("REFERENCIA")
            gloMUNICIPIO = rw("MUNICIPIO")
            gloESTADO = rw("ESTADO")
            gloCP = rw("CP")
        End If
    End Sub

#End Region
End Module
