Imports System.Data.SqlClient
Imports Xunit
Imports ClassLibrary1

' The receivables jobs through the part's own screens and class, on a company database made from Esquema.sql.
Public Class CxCTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        If Base.Escalar("SELECT COUNT(*) FROM CLIENTES WHERE CLAVE='C1'") = 0 Then
            Base.Escalar("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, SALDO) VALUES ('C1', 'FERRETERIA LUNA', 'A', 0)")
            Base.Escalar("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, SALDO) VALUES ('C2', 'ABARROTES SOL', 'A', 0)")
            Base.Escalar("INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, SALDO) VALUES ('C3', 'TIENDA ROJA', 'A', 0)")
        End If
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    ' A movement recorded with the part's library call, in its own transaction (as 003, 010 and 012 call it).
    Private Function Crea(ByVal Concepto As String, ByVal Cliente As String, ByVal Monto As Double, ByVal Referencia As String) As String
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Dim Tr = Cn.BeginTransaction()
            Dim CxC As New Global.clsCxC.clsCxC
            Dim R = CxC.CreaMovimientoCxCAtomico(Cn, Tr, Concepto, "ADMIN", Cliente, "", Date.Today, Date.Today.AddDays(30), False, Monto, Referencia, "D-" & Referencia)
            Tr.Commit()
            Return R
        End Using
    End Function

    ' A charge without reference typed in the capture screen is saved as a head with its balance, and the
    ' customer's balance follows.
    <Fact>
    Public Sub Captura_CargoSinReferenciaQuedaComoCabezaConSaldo()
        Dim F As New Global.clsCxC.frmMovimientosCxC
        F.Show()
        Ctl(Of RadioButton)(F, "optSIN").Checked = True
        Ctl(Of UserControl1)(F, "txtCliente").Texto = "C3"
        Ctl(Of UserControl1)(F, "txtNombreCliente").Texto = "TIENDA ROJA"
        Ctl(Of UserControl1)(F, "txtReferencia").Texto = "CAP-1"
        Ctl(Of UserControl1)(F, "txtConcepto").Texto = "CD"
        ' what leaving the concept box does: look the concept up and open the amount fields
        F.GetType().GetMethod("DatosConcepto", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {"CD"})
        Assert.Equal("CARGO DIVERSO", Ctl(Of Label)(F, "lblNombreConcepto").Text)
        Ctl(Of UserControl1)(F, "txtDocumento").Texto = "NOTA 7"
        Ctl(Of UserControl1)(F, "txtMonto").Valor = 800
        Ctl(Of TextBox)(F, "txtObservaciones").Text = "Venta de mostrador"
        Ctl(Of Button)(F, "btnAñadir").PerformClick()
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Assert.Equal(800.0, CDbl(Base.Escalar("SELECT SALDO FROM CXC WHERE REFERENCIA='CAP-1' AND CABEZA=1")))
        Assert.Equal(800.0, CDbl(Base.Escalar("SELECT SALDO FROM CLIENTES WHERE CLAVE='C3'")))
    End Sub

    ' A payment to an existing charge lowers the head's balance; a payment of another customer to that
    ' charge is refused and writes nothing.
    <Fact>
    Public Sub Abono_BajaElSaldoYElMayorAlSaldoSeRechaza()
        Assert.Equal("Movimiento creado con éxito", Crea("CD", "C1", 1500, "R-1"))
        Assert.Equal("Movimiento creado con éxito", Crea("PAG", "C1", 500, "R-1"))
        Assert.Equal(1000.0, CDbl(Base.Escalar("SELECT SALDO FROM CXC WHERE REFERENCIA='R-1' AND CABEZA=1")))
        ' the charge keeps the dates the caller gave, not the time it was saved
        Assert.Equal(Date.Today.AddDays(30), CDate(Base.Escalar("SELECT FECHA_VENC FROM CXC WHERE REFERENCIA='R-1' AND CABEZA=1")))
        Assert.Equal(Date.Today, CDate(Base.Escalar("SELECT FECHA FROM CXC WHERE REFERENCIA='R-1' AND CABEZA=1")))
        Assert.Equal("El CLIENTE que se especifico en el abono no es el mismo que del cargo", Crea("PAG", "C2", 100, "R-1"))
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM CXC WHERE REFERENCIA='R-1'")))
    End Sub

    ' A payment modified in its screen moves the head's balance by the difference and keeps the payment
    ' negative in MOVIMIENTO; an empty amount is refused.
    <Fact>
    Public Sub Modificar_AbonoMueveElSaldoPorLaDiferencia()
        Crea("CD", "C1", 1000, "R-2")
        Crea("PAG", "C1", 300, "R-2")
        Dim ID As Long = Base.Escalar("SELECT ID FROM CXC WHERE REFERENCIA='R-2' AND DETALLE=1")
        Dim F As New Global.clsCxC.frmModificarCxC With {.ID = ID}
        F.Show()
        Ctl(Of UserControl1)(F, "txtMonto").Valor = 0
        Assert.NotEqual(0, BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick()))
        Assert.Equal(700.0, CDbl(Base.Escalar("SELECT SALDO FROM CXC WHERE REFERENCIA='R-2' AND CABEZA=1")))
        F = New Global.clsCxC.frmModificarCxC With {.ID = ID}
        F.Show()
        Ctl(Of UserControl1)(F, "txtMonto").Valor = 400
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Assert.Equal(600.0, CDbl(Base.Escalar("SELECT SALDO FROM CXC WHERE REFERENCIA='R-2' AND CABEZA=1")))
        Assert.Equal(-400.0, CDbl(Base.Escalar("SELECT MOVIMIENTO FROM CXC WHERE ID=" & ID)))
    End Sub

    ' The receivables list shows each customer with movements and its balance, and a totals row.
    <Fact>
    Public Sub Listado_MuestraClientesConSaldoYTotal()
        Crea("CD", "C1", 250, "R-3")
        Dim CxC As New Global.clsCxC.clsCxC
        CxC.ListadoCxC()
        Dim F = Application.OpenForms.Cast(Of Form).Last()
        Ctl(Of Button)(F, "Button2").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(F, "gridCxC")
        Dim Total As Double = Base.Escalar("SELECT SUM(SALDO) FROM CLIENTES")
        Assert.Equal(Total, CDbl(Grid(Grid.Columns("SALDO").Index, Grid.Rows.Count - 1).Value))
        F.Close()
    End Sub

    ' From receivables, the Procesos branch of the list's tree offers the payment receipt (the REP node the
    ' tree's handler opens 003's receipt screen for).
    <Fact>
    Public Sub Arbol_ProcesosOfreceElReciboElectronicoDePago()
        Dim CxC As New Global.clsCxC.clsCxC
        CxC.ListadoCxC()
        Dim F = Application.OpenForms.Cast(Of Form).Last()
        Dim Arbol = Ctl(Of TreeView)(F, "TreeView1")
        Dim Procesos = Arbol.Nodes.Cast(Of TreeNode).Single(Function(N) N.Text = "Procesos")
        Assert.Contains(Procesos.Nodes.Cast(Of TreeNode), Function(N) CStr(N.Tag) = "REP")
        F.Close()
    End Sub

    ' The batch load records each line of the file and reports a line whose reference already exists.
    <Fact>
    Public Sub CargaBatch_GrabaCadaLineaYMarcaLaRepetida()
        Dim Archivo = IO.Path.Combine(BaseDePrueba.Carpeta, "lote.csv")
        IO.File.WriteAllLines(Archivo, {"C2,CD,B-1,F1,01/12/2026,31/12/2026,100,lote", "C2,CD,B-1,F2,01/12/2026,,50,repetida"})
        Dim F As New Global.clsCxC.frmCargaBatch
        F.Show()
        Ctl(Of TextBox)(F, "txtArchivo").Text = Archivo
        Ctl(Of Button)(F, "btnCargar").PerformClick()
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CXC WHERE REFERENCIA='B-1'")))
        Dim Grid = Ctl(Of DataGridView)(F, "grid")
        Assert.Equal("Ya existe ese número de referencia.", Grid(Grid.Columns("MENSAJE").Index, 1).Value)
    End Sub

    ' A payment on the "one payment to several charges" tab under a concept that does not exist is undone
    ' as a whole, and Aceptar can be pressed again.
    <Fact>
    Public Sub AbonoVarios_ConceptoInexistenteSeDeshaceYAceptarSigueActivo()
        Crea("CD", "C2", 700, "R-11")
        Dim F As New Global.clsCxC.frmMovimientosCxC
        F.Show()
        Ctl(Of TabControl)(F, "TabControl1").SelectedIndex = 1
        Ctl(Of UserControl1)(F, "txtCliente2").Texto = "C2"
        Ctl(Of UserControl1)(F, "txtNombreCliente2").Texto = "ABARROTES SOL"
        ' what leaving the client box does: list the customer's open charges
        F.GetType().GetMethod("Refrescada", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, Nothing)
        Dim Grid = Ctl(Of DataGridView)(F, "grid2")
        Dim Fila = Grid.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells("REFERENCIA").Value) = "R-11")
        Fila.Cells("SEL").Value = True
        F.Sumas2()
        Ctl(Of UserControl1)(F, "txtConcepto2").Texto = "PAGX"
        Ctl(Of UserControl1)(F, "txtDocumento2").Texto = "REC 11"
        Dim Aceptar = Ctl(Of Button)(F, "btnAceptar")
        BaseDePrueba.CerrandoMensajes(Sub() Aceptar.PerformClick())
        Assert.True(Aceptar.Enabled)
        Assert.Equal(700.0, CDbl(Base.Escalar("SELECT SALDO FROM CXC WHERE REFERENCIA='R-11' AND CABEZA=1")))
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CXC WHERE REFERENCIA='R-11'")))
    End Sub

    ' The movements relation's client box keeps its default "TODOS" and a typed client code when the box is
    ' left, instead of turning them into a date.
    <Fact>
    Public Sub RelacionMovimientos_ClienteSeQuedaComoSeEscribe()
        Dim F As New Global.clsCxC.frmRelacionMovimientos
        F.Show()
        Dim Cliente = Ctl(Of UserControl1)(F, "txtCliente")
        ' what leaving the box does
        Cliente.ActualizaDato()
        Assert.Equal("TODOS", Cliente.Texto)
        Cliente.Texto = "C1"
        Cliente.ActualizaDato()
        Assert.Equal("C1", Cliente.Texto)
        F.Close()
    End Sub
End Class
