' Partial form class whose shown part declares the nested structures that carry invoice lines,
' promotions, cash register routes, ticket references and documents, and wires a few control
' events. The structures are plain value containers with no methods, and their array fields start
' as Nothing until they are sized with ReDim. The event handlers either open a secondary window
' seeded with the current document's serie, folio and ID, or show or hide two filter checkboxes
' depending on which document type radio button is selected.
Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

#Region "Structs"
    Public Structure DefineRutas
        Dim Caja As Integer
        Dim Ruta As String
    End Structure
    Private Structure Temporal
        Dim Cantidad As Double
        Dim UMed As String
        Dim Codigo As String
        Dim Descripcion As String
        Dim PDesc As Double
        Dim Precio As Double
        Dim PrecioLista As Double
        Dim PIEPS As Double
        Dim PIVA As Double
        Dim ID As Long
        Dim Ref As String
        Dim Tipo As String
    End Structure
    Public Structure PromoCabezas
        Dim Clave As String
        Dim Aplica As Boolean
        Dim Precio As Double
        Dim Descto As Double
        Dim PrecioOferta As Double
        Dim Acumulativa As Boolean
        Dim Sustitutiva As Boolean
        ''' <summary>
        ''' Arrays inside a structure are references, so assigning one PromoCabezas to another
        ''' shares the same Doctos array rather than duplicating its elements.
        ''' </summary>
        Dim Doctos() As String
    End Structure
    Private Structure PromoDesctos
        Dim Clave As String
        Dim Vigencia As Boolean
        Dim FechaI As Date
        Dim FechaF As Date
        Dim Cantidad As Double
        Dim Codigos() As String
        Dim Doctos() As String
        Dim Acumulados As Double
        Dim PDescto As Double
    End Structure
    Private Structure PromoParts
        Dim Clave As String
        Dim Vigencia As Boolean
        Dim FechaI As Date
        Dim FechaF As Date
        Dim Cantidad As Double
        Dim PrecioOferta As Double
        Dim SeAplica As String
        Dim Codigos() As String
        Dim Doctos() As String
        Dim Acumulados As Double
        Dim MontoReal As Double
        Dim PrecioPromedio As Double
        Dim HayPromocion As Boolean
        Dim PIEPS As Double
        Dim PIVA As Double
    End Structure
    Private Structure PromoKitts
        Dim Clave As String
        Dim Vigencia As Boolean
        Dim FechaI As Date
        Dim FechaF As Date
        ''' <summary>
        ''' Each kit holds its components as a nested array of PromoKittsDetalle; Encontrado on each
        ''' component is a per-item flag kept apart from the kit-level HayPromocion.
        ''' </summary>
        Dim Contenido() As PromoKittsDetalle
        Dim Doctos() As String
        Dim Acumulados As Double
        Dim MontoReal As Double
        Dim CantidadKitts As Double
        Dim PrecioOferta As Double
        Dim HayPromocion As Boolean
    End Structure
    Private Structure PromoKittsDetalle
        Dim Codigo As String
        Dim Cantidad As Double
        Dim Precio As Double
        Dim PIEPS As Double
        Dim PIVA As Double
        Dim Encontrado As Boolean
    End Structure
    Private Structure PromoPrecios
        Dim Clave As String
        Dim Vigencia As Boolean
        Dim FechaI As Date
        Dim FechaF As Date
        Dim Cantidad As Double
        Dim ListaPrecios As Integer
        Dim Codigos() As String
        Dim Doctos() As String
        Dim Acumulados As Double
    End Structure
    Public Structure RTickets
        Dim Caja As String
        Dim ID As Long
        Dim Referencia As String
    End Structure
    Private Structure RenglonLLeno
        Dim Codigo As String
        Dim Precio As Double
        Dim Cantidad As Double
        Dim PDescto As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        Dim Descripcion As String
    End Structure
    Private Structure T016
        Dim Tasa0 As Double
        Dim Tasa16 As Double
    End Structure
    Public Structure Documentos
        Dim Clave As String
        Dim Descripcion As String
    End Structure
#End Region

    ''' <summary>
    ''' Copies the serie, folio and ID into frmExtras with Tipo fixed to "FACT"; CLng raises an
    ''' exception if the folio text cannot convert to a Long, so the window opens only for a numeric
    ''' folio.
    ''' </summary>
    Private Sub btnExtras_Click(sender As System.Object, e As System.EventArgs) Handles btnExtras.Click
        Dim NExtras As New frmExtras
        NExtras.Serie = txtSerie.Texto
        NExtras.Folio = CLng(txtFolio.Texto)
        NExtras.IDDocto = ID
        NExtras.Tipo = "FACT"
        ' Show is modeless, so this form stays usable and each click opens another frmExtras
        ' instance.
        NExtras.Show()
    End Sub
    ''' <summary>
    ''' Visibility changes only when radNotas becomes checked and the unchecking event does nothing,
    ''' so whichever of the two radio handlers last ran with Checked True decides whether chkActivas
    ''' and chkPagadas show.
    ''' </summary>
    Private Sub radNotas_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radNotas.CheckedChanged
        If radNotas.Checked = True Then
            chkActivas.Visible = True
            chkPagadas.Visible = True
        End If
    End Sub
    Private Sub radRemisiones_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radRemisiones.CheckedChanged
        If radRemisiones.Checked = True Then
            chkActivas.Visible = False
            chkPagadas.Visible = False
        End If
    End Sub

    Private Sub txtVendedor_Load(sender As System.Object, e As System.EventArgs) Handles txtVendedor.Load

    End Sub

    Private Sub txtDoctoReferencia_txtLostFocus() Handles txtDoctoReferencia.txtLostFocus

    End Sub

    Private Sub btnConsultaComplemento_Click(sender As System.Object, e As System.EventArgs) Handles btnConsultaComplemento.Click

    End Sub
End Class
