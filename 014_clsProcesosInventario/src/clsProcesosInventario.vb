Imports System.Data.SqlClient

''' <summary>
''' The product catalogue's stock processes (011): an adjustment to a counted stock, an entry or exit of a quantity,
''' and the catalogue tree's processes. Each movement is a warehouse document (DOCTOS_CAB) of the entry or exit
''' type chosen in frmSeleccionConceptos, posted to MINV and INVENTARIO through clsMinv, in one transaction.
''' </summary>
Public Class clsProcesosInventario

    Public Sub New()
        DatosINI()
    End Sub

    ''' <summary>Asks the counted stock and posts the difference; True when a document was saved.</summary>
    Public Function Ajuste(ByVal Codigo As String, ByVal Descripcion As String, ByVal Costo As Double) As Boolean
        Return AjusteDesdeListado(Codigo, Descripcion, Costo) <> -1
    End Function

    ''' <summary>As Ajuste; returns the new stock, or -1 when nothing was saved.</summary>
    Public Function AjusteDesdeListado(ByVal Codigo As String, ByVal Descripcion As String, ByVal Costo As Double) As Double
        Dim Texto As String = InputBox("Existencia física de " & Descripcion, "Ajuste de inventario")
        If Not IsNumeric(Texto) Then Return -1
        Dim Existencia As Double = DameExistencia(Codigo)
        If CDbl(Texto) = Existencia Then Return -1
        If Not Mueve(Codigo, CDbl(Texto) - Existencia, Costo) Then Return -1
        Return CDbl(Texto)
    End Function

    ''' <summary>Asks a quantity (negative for an exit) and posts it; True when a document was saved.</summary>
    Public Function EntradaSalida(ByVal Codigo As String, ByVal Descripcion As String, ByVal Costo As Double) As Boolean
        Dim Texto As String = InputBox("Cantidad que entra (negativa si sale) de " & Descripcion, "Entradas y salidas")
        If Not IsNumeric(Texto) OrElse CDbl(Texto) = 0 Then Return False
        Return Mueve(Codigo, CDbl(Texto), Costo)
    End Function

    Public Sub Procesos(ByVal TAG As String, ByVal Codigo As String)
        Select Case TAG
            Case "PLANTILLA"
                Dim Frm As New frmPlantilla
                Frm.ShowDialog()
                Frm = Nothing
        End Select
    End Sub

    Private Function DameExistencia(ByVal Codigo As String) As Double
        Dim con As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not con.Conexion(cn) Then Return 0
        Dim Mvto As New clsMinv.clsMinv
        DameExistencia = Mvto.DameExistencia(Codigo, cn)
        cn.Close()
    End Function

    ''' <summary>Saves a document of the chosen entry (Cantidad &gt; 0) or exit type with one line.</summary>
    Private Function Mueve(ByVal Codigo As String, ByVal Cantidad As Double, ByVal Costo As Double) As Boolean
        Dim Conceptos As New frmSeleccionConceptos
        Conceptos.ShowDialog()
        If Not Conceptos.Ok Then Return False
        Dim Suma As Boolean = Cantidad > 0
        Dim Documento As String = If(Suma, Conceptos.Entrada, Conceptos.Salida)
        Cantidad = Math.Abs(Cantidad)

        Dim con As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not con.Conexion(cn) Then Return False
        Dim Trans As SqlTransaction = cn.BeginTransaction
        Try
            ' The concept's next folio (DEF_DOCTOS) is taken first, so the movement carries it.
            Dim Siguiente As New SqlCommand("SELECT FOLIO FROM DEF_DOCTOS WHERE CLAVE=@Clave", cn, Trans)
            Siguiente.Parameters.AddWithValue("@Clave", Documento)
            Dim Folio As Long = con.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.ALM, Documento, Val(Siguiente.ExecuteScalar() & ""), cn, Trans)
            Dim Mvto As New clsMinv.clsMinv
            Mvto.Inicializa(Suma, Not Suma)
            Mvto.AddPartida("ES", Codigo, Cantidad, Costo, 0, DameFecha(), "", "", Usuario, "", Documento, Folio, Suma, Not Suma, "GENERAL")
            If Not Suma And Not PermitirNegativos Then
                If Not Mvto.ValidaInventarioAtomica(cn, Trans) Then Trans.Rollback() : cn.Close() : Return False
            End If

            Dim Crea As New clsCrearTablas.clsCrearTablas
            Dim Cab As DataTable = Crea.DoctosCabeza()
            Dim Dr As DataRow = Cab.NewRow
            Dr("FECHA") = DameFecha() : Dr("DOCUMENTO") = Documento : Dr("FOLIO") = Folio : Dr("USUARIO") = Usuario
            Dr("STATUS") = "A" : Dr("TOTAL") = Cantidad * Costo : Dr("OBSERVACIONES") = "" : Dr("BODEGAORIGEN") = "GENERAL" : Dr("BODEGADESTINO") = ""
            Cab.Rows.Add(Dr)
            Dim Part As DataTable = Crea.DoctosPart()
            Dr = Part.NewRow
            Dr("IDDOCTO") = 0 : Dr("NUM_PARTIDA") = 1 : Dr("CODIGO") = Codigo : Dr("UMEDIDA") = ""
            Dr("CANTIDAD") = Cantidad : Dr("COSTO") = Costo : Dr("TOTAL") = Cantidad * Costo
            Part.Rows.Add(Dr)
            Dim Docto As New clsDocto.clsDocto
            Docto.GrabaDoctoAtomico(Cab, Part, "DOCTOS", cn, Trans)

            If Suma Then
                Mvto.EntradaAtomica(DameFecha(), Folio, cn, Trans, False, False)
            Else
                Mvto.SalidaAtomica(DameFecha(), Folio, cn, Trans, False, True, False)
            End If
            Trans.Commit()
            Return True
        Catch ex As Exception
            Trans.Rollback()
            Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
            Return False
        Finally
            cn.Close()
        End Try
    End Function
End Class
