' Tests the customer lookup end to end against a fresh SQL Server database. Empresa creates the
' database, seeds it and writes Conf.ini beside the lookup's assembly so the lookup connects
' there. A WinForms timer started before clsAyudaClientes.Mostrar drives the form from its ticks:
' it filters by name, clicks Mostrar, picks the first row and accepts. The assertions come after
' Mostrar returns, so the tick handler must already have run while the form was open.
Imports System.Data.SqlClient
Imports Xunit

Public Class AyudaClientesTests
    ''' <summary>
    ''' Esquema.sql is read from this folder and Conf.ini is written here, so both live beside the
    ''' lookup's assembly.
    ''' </summary>
    Private Shared ReadOnly Carpeta As String = IO.Path.GetDirectoryName(GetType(Global.AyudaClientes.clsAyudaClientes).Assembly.Location)

    ' A company database made from the shipped Esquema.sql on the stand-in, named in Conf.ini.
    Private Shared Function Empresa(ParamArray sql() As String) As String
        ' Each call gets its own database named P plus the first 8 hex digits of a new GUID, for
        ' example P3f2a9c01, so tests never share rows.
        Dim cadena = "SERVER=127.0.0.1," & Environment.GetEnvironmentVariable("STANDIN_SQL_PORT") & ";database=P" & Guid.NewGuid().ToString("N").Substring(0, 8) & ";User ID=sa;Password=x;"
        Using cn As New SqlConnection(cadena)
            cn.Open()
            ' The schema runs before the seed statements because they insert into its tables.
            Call New SqlCommand(IO.File.ReadAllText(IO.Path.Combine(Carpeta, "Esquema.sql")), cn).ExecuteNonQuery()
            For Each s In sql
                Call New SqlCommand(s, cn).ExecuteNonQuery()
            Next
        End Using
        ' Conf.ini is overwritten on each call, so the lookup uses the database from the most
        ' recent call.
        IO.File.WriteAllLines(IO.Path.Combine(Carpeta, "Conf.ini"), {"[DATOS]", "CADENACONEXION=" & cadena})
        Return cadena
    End Function

    ' The lookup lists VISTA_CLIENTES filtered on the chosen column ("contains"), and accepting
    ' the chosen row hands its CLAVE back through the facade.
    <Fact>
    Public Sub Mostrar_BuscaPorNombreYDevuelveLaClave()
        Empresa("INSERT INTO CLIENTES (CLAVE, NOMBRE) VALUES ('C1', 'JUAN PEREZ')",
                "INSERT INTO CLIENTES (CLAVE, NOMBRE) VALUES ('C2', 'ANA LOPEZ')")
        Dim filas As Integer = -1
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "frmAyudaClientes" AndAlso x.Visible)
                               If f Is Nothing Then Return
                               ' The timer stops before the clicks so the handler runs only once,
                               ' even if later ticks arrive while the buttons work.
                               t.Stop()
                               DirectCast(f.Controls.Find("cboFiltrarX", True)(0), ComboBox).SelectedItem = "NOMBRE"
                               DirectCast(f.Controls.Find("txtFiltro", True)(0), ClassLibrary1.UserControl1).Texto = "LOPEZ"
                               DirectCast(f.Controls.Find("btnMostrar", True)(0), Button).PerformClick()
                               Dim g = DirectCast(f.Controls.Find("Grid", True)(0), DataGridView)
                               ' filas starts at -1, so it stays there if the form never appeared,
                               ' and the assertion then fails with a distinct value.
                               filas = g.Rows.Count
                               g.CurrentCell = g.Rows(0).Cells(0)
                               DirectCast(f.Controls.Find("btnAceptar", True)(0), Button).PerformClick()
                           End Sub
        t.Start()
        Dim ayuda As New Global.AyudaClientes.clsAyudaClientes
        ayuda.Mostrar()
        Assert.Equal(1, filas)
        Assert.True(ayuda.Ok)
        Assert.Equal("C2", ayuda.Clave)
    End Sub
End Class
