' Sends one unsynchronised customer through EnviaCliente as branch MATRIZ, checks that the local
' SINCRONIZADO flag is set, then downloads as a newly named branch, marks the downloads as done
' and checks that a second download no longer contains the key.
Imports System.Data.SqlClient
Imports Xunit

''' <summary>A customer of one branch goes up to the cloud (the sync stand-in) and another branch downloads it once.</summary>
Public Class ClientesTests
    Inherits Nube

    <Fact>
    Public Sub ClienteEnviadoLoBajaOtraSucursalUnaVez()
        ' A random key keeps this run's customer apart from rows left in the shared database by
        ' earlier runs.
        Dim Clave As String = "S" & Guid.NewGuid().ToString("N").Substring(0, 7)
        Using Cn As New SqlConnection(Cadena)
            Cn.Open()
            Using Cmd As New SqlCommand("INSERT INTO CLIENTES (CLAVE, NOMBRE, RFC, SINCRONIZADO) VALUES (@C, @N, @R, 0)", Cn)
                Cmd.Parameters.AddWithValue("@C", Clave)
                Cmd.Parameters.AddWithValue("@N", "Ferretería Ñandú")
                Cmd.Parameters.AddWithValue("@R", "FEÑ010101AB1")
                Cmd.ExecuteNonQuery()
            End Using
        End Using
        EscribeIni("Conf.ini", "DATOS", "SUCURSAL", "MATRIZ")
        Assert.Equal("Cliente dado de alta con éxito.", New Global.clsSyncRenreRo.clsSyncRenreRo().EnviaCliente(Clave))
        Assert.True(CBool(Escalar("SELECT SINCRONIZADO FROM CLIENTES WHERE CLAVE='" & Clave & "'")))

        ' A fresh branch name means nothing has yet been downloaded or marked for it, so the first
        ' download must include the new customer.
        Dim Otra As String = "SUC" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim Sync As New Global.clsSyncRenreRo.clsSyncRenreRo
        Dim Bajados As DataTable = Sync.DescargaClientes(Otra).Tables("CLIENTES")
        Assert.Equal("Ferretería Ñandú", Bajados.Select("CLAVE='" & Clave & "'").Single()("NOMBRE"))
        ' Marking must report at least one record for this branch, after which the same branch's
        ' download must leave the key out.
        Assert.True(Sync.EliminaClientesActualizados(Otra) >= 1)
        Assert.DoesNotContain(Clave, Sync.DescargaClientes(Otra).Tables("CLIENTES").Rows.Cast(Of DataRow).Select(Function(r) r("CLAVE").ToString()))
    End Sub
End Class
