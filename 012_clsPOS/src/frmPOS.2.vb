' Controls whether the sale form shows an active close button and applies promotion rules based on
' the time of day and the current document. EnabledCerrar feeds CreateParams, which adds the
' no-close class style when it is False. PoliticaCabeza runs only if Conf.ini enables promotions
' and the Promos.ini hour window allows it. It then sets a price level or general discount from
' PromoCabeza and recalculates. RestaTodasPromociones deducts quantity and amount from the
' matching PromoPart accumulators.
Imports System.IO

Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    <System.ComponentModel.DefaultValueAttribute(False), _
    System.ComponentModel.Description("Define si se habilita el botón cerrar en el formulario")> _
    Public Property EnabledCerrar() As Boolean
        Get
            Return _enabledCerrar
        End Get
        Set(ByVal value As Boolean)
            If _enabledCerrar = value Then Return
            _enabledCerrar = value
        End Set
    End Property

    ' Create Params
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            If Not _enabledCerrar Then
                Const CS_NOCLOSE As Integer = &H200
                cp.ClassStyle = cp.ClassStyle Or CS_NOCLOSE
            End If

            Return cp
        End Get
    End Property

#Region "Politicas"
    Private Function IncrementoPrecios() As Boolean
        IncrementoPrecios = False

        ' With no PromosInc.ini, Nothing converts to False, so no increment applies.
        If Not File.Exists(AppPath() + "\PromosInc.ini") Then Return Nothing
        Dim Inicial As Integer = CInt(ObtenerDatosIni(AppPath() + "\PromosInc.ini", "DATOS", "INICIAL", 23))
        Dim Final As Integer = CInt(ObtenerDatosIni(AppPath() + "\PromosInc.ini", "DATOS", "FINAL", 1))
        Dim HoraActual As Integer = Date.Now.Hour

        If Inicial <= Final Then
            If HoraActual >= Inicial And HoraActual <= Final Then
                IncrementoPrecios = True
            End If
        ElseIf HoraActual <= 23 And HoraActual > 12 Then
            If HoraActual >= Inicial And HoraActual <= (Final + 23) Then
                IncrementoPrecios = True
            End If
        Else
            If (HoraActual + 23) >= Inicial And HoraActual <= Final Then
                IncrementoPrecios = True
            End If
        End If
    End Function
    Private Function noCumpleHora() As Boolean
        noCumpleHora = False
        If Not File.Exists(AppPath() + "\Promos.ini") Then Return Nothing
        Dim Inicial As Integer = CInt(ObtenerDatosIni(AppPath() + "\Promos.ini", "DATOS", "INICIAL", 8))
        Dim Final As Integer = CInt(ObtenerDatosIni(AppPath() + "\Promos.ini", "DATOS", "FINAL", 20))
        Dim HoraActual As Integer = Date.Now.Hour
        ' Both ends count as outside. With defaults 8 and 20, promotions apply only from hour 9
        ' through 19.
        If HoraActual <= Inicial Or HoraActual >= Final Then noCumpleHora = True
    End Function
    Private Sub PoliticaCabeza()
        If Not CBool(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "PROMOCIONES", False)) Then Return
        If noCumpleHora() Then Exit Sub
        Try
            ' Both loops start at index 1, so element 0 of each array is never checked.
            For i = 1 To UBound(PromoCabeza)
                For j = 1 To UBound(PromoCabeza(i).Doctos)
                    If NotaActual = PromoCabeza(i).Doctos(j) Then
                        ' A positive Precio takes precedence over Descto, and only the first
                        ' matching document is applied.
                        If PromoCabeza(i).Precio > 0 Then
                            PrecioActual = CInt(PromoCabeza(i).Precio)
                            ' Price levels are 1-based while combo indexes are 0-based.
                            cboPrecio.SelectedIndex = PrecioActual - 1
                        ElseIf PromoCabeza(i).Descto > 0 Then
                            txtDescuentoGeneral.Valor = PromoCabeza(i).Descto
                        End If
                        RecalcularTodo()
                        Exit Sub
                    End If
                Next
            Next
            ' When no document matches, the discount is cleared and the current price level is
            ' reapplied.
            txtDescuentoGeneral.Valor = 0
            cboPrecio.SelectedIndex = PrecioActual - 1
            RecalcularTodo()
        Catch ex As Exception
            MsgBox("Error al Aplicar Politicas en Cabeza" + vbCr + ex.Message)
        End Try
    End Sub
    Private Sub RestaTodasPromociones(ByVal Codigo As String, ByVal Acumulado As Double, ByVal Precio As Double)
        For i = 1 To UBound(PromoPart)
            For j = 1 To UBound(PromoPart(i).Codigos)
                ' A code listed more than once in one promotion is subtracted once per listing.
                If PromoPart(i).Codigos(j) = Codigo Then
                    PromoPart(i).Acumulados -= Acumulado
                    PromoPart(i).MontoReal -= (Acumulado * Precio)
                End If
            Next
        Next
    End Sub
#End Region
End Class
