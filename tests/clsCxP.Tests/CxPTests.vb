Imports System.Data.SqlClient
Imports Xunit
Imports ClassLibrary1

' The payables jobs through the part's own screens and class, on a company database made from Esquema.sql.
Public Class CxPTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        If Base.Escalar("SELECT COUNT(*) FROM PROVEEDORES") = 0 Then
            Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, SALDO) VALUES ('P1', 'ACEROS DEL NORTE', 0)")
            Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, SALDO) VALUES ('P2', 'PAPELERA CENTRAL', 0)")
            Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, SALDO) VALUES ('P3', 'MADERAS DEL SUR', 0)")
            Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, SALDO) VALUES ('P4', 'VIDRIOS OCCIDENTE', 0)")
        End If
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    ' A movement recorded with the part's library call, in its own transaction (as 006, 007 and 012 call it).
    Private Function Crea(ByVal Concepto As String, ByVal Proveedor As String, ByVal Monto As Double, ByVal Referencia As String) As String
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Dim Tr = Cn.BeginTransaction()
            Dim R = New Global.clsCxP.clsCxP().CreaMovimientoCXPAtomico(Cn, Tr, Concepto, "ADMIN", Proveedor, Date.Today, Date.Today.AddDays(30), False, Monto, Referencia, "D-" & Referencia)
            Tr.Commit()
            Return R
        End Using
    End Function

    ' A purchase charge typed in the capture screen is saved as a head with its balance and the
    ' supplier's balance follows; without a reference nothing is saved.
    <Fact>
    Public Sub Captura_CargoQuedaComoCabezaConSaldo()
        Dim F As New Global.clsCxP.frmMovimientosCxP With {.Proveedor = "P2"}
        F.Show()
        Ctl(Of UserControl1)(F, "txtConcepto").Texto = "COM"
        Ctl(Of UserControl1)(F, "txtMonto").Valor = 800
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM CXP WHERE PROVEEDOR='P2'")))
        F = New Global.clsCxP.frmMovimientosCxP With {.Proveedor = "P2"}
        F.Show()
        Ctl(Of UserControl1)(F, "txtConcepto").Texto = "COM"
        Ctl(Of UserControl1)(F, "txtMonto").Valor = 800
        Ctl(Of UserControl1)(F, "txtReferencia").Texto = "F-100"
        Ctl(Of UserControl1)(F, "txtDocumento").Texto = "FACT 100"
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Assert.Equal(800.0, CDbl(Base.Escalar("SELECT SALDO FROM CXP WHERE REFERENCIA='F-100' AND CABEZA=1")))
        Assert.Equal(800.0, CDbl(Base.Escalar("SELECT SALDO FROM PROVEEDORES WHERE CLAVE='P2'")))
    End Sub

    ' A payment lowers the charge's balance and settles it when it covers it; a payment to a
    ' reference the supplier does not have is refused and writes nothing.
    <Fact>
    Public Sub Abono_BajaElSaldoYSinCargoSeRechaza()
        Assert.Equal("Movimiento creado con éxito", Crea("COM", "P1", 1500, "R-1"))
        Assert.Equal("Movimiento creado con éxito", Crea("PAG", "P1", 1500, "R-1"))
        Assert.True(CBool(Base.Escalar("SELECT SALDADO FROM CXP WHERE REFERENCIA='R-1' AND CABEZA=1")))
        Assert.Equal("No se encontro la referencia para agregarle el abono", Crea("PAG", "P2", 100, "R-1"))
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM CXP WHERE REFERENCIA='R-1'")))
    End Sub

    ' The reference pick lists only the supplier's pending charges; a payment modified in its screen
    ' moves the head's balance by the difference, and cancelling it gives the balance back.
    <Fact>
    Public Sub Referencia_YModificarYCancelarAbono()
        Crea("COM", "P1", 1000, "R-2")
        Crea("PAG", "P1", 300, "R-2")
        Dim R As New Global.clsCxP.frmReferenciasCxP With {.PROVEEDOR = "P1"}
        R.Show()
        Dim Grid = Ctl(Of DataGridView)(R, "Grid")
        Assert.Contains("R-2", Grid.Rows.Cast(Of DataGridViewRow).Select(Function(x) CStr(x.Cells("REFERENCIA").Value)))
        R.Close()
        Dim ID As Long = Base.Escalar("SELECT ID FROM CXP WHERE REFERENCIA='R-2' AND DETALLE=1")
        Dim F As New Global.clsCxP.frmModificarCxP With {.ID = ID}
        F.Show()
        Ctl(Of UserControl1)(F, "txtMonto").Valor = 400
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Assert.Equal(600.0, CDbl(Base.Escalar("SELECT SALDO FROM CXP WHERE REFERENCIA='R-2' AND CABEZA=1")))
        F = New Global.clsCxP.frmModificarCxP With {.ID = ID, .Cancelar = True}
        F.Show()
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Assert.Equal(1000.0, CDbl(Base.Escalar("SELECT SALDO FROM CXP WHERE REFERENCIA='R-2' AND CABEZA=1")))
        Assert.Equal("C", Base.Escalar("SELECT STATUS FROM CXP WHERE ID=" & ID))
    End Sub

    ' The payables list shows each supplier and a totals row; a supplier's documents and
    ' the movements of one document follow.
    <Fact>
    Public Sub Listado_TotalDocumentosYMovimientos()
        Crea("COM", "P1", 250, "R-3")
        Crea("PAG", "P1", 50, "R-3")
        Call New Global.clsCxP.clsCxP().ListadoCxP()
        Dim F = Application.OpenForms.Cast(Of Form).Last()
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "gridCxP")
        Dim Total As Double = Base.Escalar("SELECT SUM(SALDO) FROM PROVEEDORES")
        Assert.Equal(Total, CDbl(Grid(Grid.Columns("SALDO").Index, Grid.Rows.Count - 1).Value))
        Dim D As New Global.clsCxP.frmDetalleMovs With {.Proveedor = "P1", .Referencia = "R-3"}
        D.Show()
        Assert.Equal(2, Ctl(Of DataGridView)(D, "grid").Rows.Cast(Of DataGridViewRow).Count(Function(x) Not x.IsNewRow))
        D.Close()
        F.Close()
    End Sub

    ' The batch load records each line of the file and reports a line whose reference already exists.
    <Fact>
    Public Sub CargaBatch_GrabaCadaLineaYMarcaLaRepetida()
        Dim Archivo = IO.Path.Combine(BaseDePrueba.Carpeta, "lotecxp.csv")
        IO.File.WriteAllLines(Archivo, {"P2,COM,B-1,F1,01/12/2026,31/12/2026,100,lote", "P2,COM,B-1,F2,01/12/2026,,50,repetida"})
        Dim F As New Global.clsCxP.frmCargaBatch
        F.Show()
        Ctl(Of TextBox)(F, "txtArchivo").Text = Archivo
        Ctl(Of Button)(F, "btnCargar").PerformClick()
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CXP WHERE REFERENCIA='B-1'")))
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Assert.Equal("Ya existe ese número de referencia.", Grid(Grid.Columns("MENSAJE").Index, 1).Value)
    End Sub

    ' The supplier analysis, opened from the tree's Procesos with the selected supplier, shows its open
    ' charge with its balance.
    <Fact>
    Public Sub Analisis_CargoAbiertoDelProveedor()
        Crea("COM", "P2", 640, "R-5")
        Call New Global.clsCxP.clsCxP().Procesos("ANALISIS", "P2")
        Dim F = Application.OpenForms.Cast(Of Form).Last()
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Dim Fila = Grid.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells("REFERENCIA").Value) = "R-5")
        Assert.Equal(640.0, CDbl(Fila.Cells("SALDO").Value))
        F.Close()
    End Sub

    ' A payment edited in the library stays negative in MOVIMIENTO, and cancelling a payment as large as
    ' the head's balance gives the balance back and leaves the head pending.
    <Fact>
    Public Sub Abono_EditadoSigueNegativoYCanceladoDejaLaCabezaPendiente()
        Crea("COM", "P3", 1000, "R-7")
        Crea("PAG", "P3", 400, "R-7")
        Dim ID As Long = Base.Escalar("SELECT ID FROM CXP WHERE REFERENCIA='R-7' AND DETALLE=1")
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Dim Tr = Cn.BeginTransaction()
            Call New Global.clsCxP.clsCxP().ModificaMovimientoCXPAtomico(Cn, Tr, ID, "PAG", Date.Today, Date.Today, 500, "R-7", "D-R-7")
            Tr.Commit()
        End Using
        Assert.Equal(-500.0, CDbl(Base.Escalar("SELECT MOVIMIENTO FROM CXP WHERE ID=" & ID)))
        Assert.Equal(500.0, CDbl(Base.Escalar("SELECT SALDO FROM CXP WHERE REFERENCIA='R-7' AND CABEZA=1")))
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Dim Tr = Cn.BeginTransaction()
            Call New Global.clsCxP.clsCxP().CancelaMovimientoCXPAtomico(ID, Cn, Tr)
            Tr.Commit()
        End Using
        Assert.Equal(1000.0, CDbl(Base.Escalar("SELECT SALDO FROM CXP WHERE REFERENCIA='R-7' AND CABEZA=1")))
        Assert.False(CBool(Base.Escalar("SELECT SALDADO FROM CXP WHERE REFERENCIA='R-7' AND CABEZA=1")))
    End Sub

    ' A pending payment made active again goes to its own supplier's head, even when another supplier has
    ' a head with the same reference.
    <Fact>
    Public Sub Abono_ReactivadoVaALaCabezaDeSuProveedor()
        Crea("COM", "P3", 300, "R-8")
        Crea("COM", "P4", 200, "R-8")
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Dim Tr = Cn.BeginTransaction()
            Call New Global.clsCxP.clsCxP().CreaMovimientoCXPAtomico(Cn, Tr, "PAG", "ADMIN", "P4", Date.Today, Date.Today, False, 200, "R-8", "D-R-8", Status:="P")
            Tr.Commit()
        End Using
        Dim ID As Long = Base.Escalar("SELECT ID FROM CXP WHERE REFERENCIA='R-8' AND DETALLE=1")
        Call New Global.clsCxP.clsCxP().ActualizaStatus(ID, "A", "")
        Assert.Equal(300.0, CDbl(Base.Escalar("SELECT SALDO FROM CXP WHERE REFERENCIA='R-8' AND CABEZA=1 AND PROVEEDOR='P3'")))
        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT SALDO FROM CXP WHERE REFERENCIA='R-8' AND CABEZA=1 AND PROVEEDOR='P4'")))
    End Sub

    ' The analysis puts each open charge under the ageing column of its due date (interval 15): due in 30
    ' days under "Pos 16-30", 20 days overdue under "Ant 16-30".
    <Fact>
    Public Sub Analisis_CadaCargoEnSuColumnaDeAntiguedad()
        Crea("COM", "P3", 120, "R-9")
        Crea("COM", "P3", 80, "R-10")
        Base.Escalar("UPDATE CXP SET FECHA_VENC='" & Date.Today.AddDays(-20).ToString("yyyyMMdd") & "' WHERE REFERENCIA='R-10'")
        Call New Global.clsCxP.clsCxP().Procesos("ANALISIS", "P3")
        Dim F = Application.OpenForms.Cast(Of Form).Last()
        Ctl(Of UserControl1)(F, "txtIntervalo").Texto = "15"
        Ctl(Of Button)(F, "btnRefresh").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Dim Fila = Function(Ref As String) Grid.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells("REFERENCIA").Value) = Ref)
        Assert.Equal(120.0, CDbl(Fila("R-9").Cells("Pos 16-30").Value))
        Assert.Equal(80.0, CDbl(Fila("R-10").Cells("Ant 16-30").Value))
        F.Close()
    End Sub
End Class
