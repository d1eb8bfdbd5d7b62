' Opens the payment-complement screens: the listing and the two creation screens open non-modally,
' and one method opens the creation screen in edit mode.
Imports System.Data.SqlClient
Imports EmailSMTP
Imports System.Windows.Forms

Partial Public Class clsTimbrado

    Public Sub Listado()
        Dim f As New frmListadoPagos
        f.Show()
    End Sub

    Public Sub CreaComplementos()
        Dim f As New frmComplementosPagos
        f.Show()
    End Sub

    Public Sub CreaComplementosCxC()
        Dim f As New frmComplementosPagosCxC
        f.Show()
    End Sub

    ''' <summary>
    ''' Serie and Folio are taken from the fields the caller already set on this partial class.
    ''' </summary>
    Public Sub ConsultarComplemento1aMuchos(ByVal IDPago As Long)

        Dim f As New frmComplementosPagos
        f.IDPago = IDPago
        f.Editar = True
        f.Serie = Serie
        f.Folio = Folio
        f.Show()

    End Sub

End Class
