' Each test first stamps an invoice through TimbradoTests.Factura and Mostrar, accepting it with
' Aceptar, and then reads the UUID that stamping stored in CFDI. The first test calls Cancelar
' directly and drives frmCancelarSAT40 through Manejar. The second reopens the invoice with Ver
' set and presses its cancel button, and a third argument to Manejar drives the cancel form when
' it appears. Both expect the status label to read "201" and the CFDI row's STATUS to be 0. The
' xUnit collection attribute shares the injected Empresa with the other classes of the same
' collection and keeps them from running in parallel.
Imports System.IO
Imports System.Xml.Linq
Imports Xunit

''' <summary>A stamped CFDI cancelled at the SAT (stand-in) through clsTimbrado.Cancelar.</summary>
<Collection("PAC")>
Public Class CancelacionTests
    ''' <summary>
    ''' The Empresa is the collection's shared fixture, used here to query the company database.
    ''' </summary>
    Private ReadOnly E As Empresa

    Public Sub New(ByVal E As Empresa)
        Me.E = E
    End Sub

    <Fact>
    Public Sub CancelaUnCFDITimbradoYLoMarcaCancelado()
        ' Each test stamps its own folio, 201 or 202, so each one reads back only its own UUID.
        Dim Timbrado = TimbradoTests.Factura("201")
        Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar, Sub(F) TimbradoTests.Aceptar(F, 0))
        Dim UUID As String = E.Escalar("SELECT UUID FROM CFDI WHERE SERIE='A' AND FOLIO=201")

        Dim Estatus As String = ""
        Dim Mensajes = Manejar(Of clsCFDI.frmCancelarSAT40)(Sub() Timbrado.Cancelar(UUID),
            Sub(F)
                ' Index 1 selects the second cancellation reason in the list.
                Control(Of ComboBox)(F, "cboMotivoCancelacion").SelectedIndex = 1
                Control(Of Button)(F, "btnCancelar").PerformClick()
                Estatus = Control(Of Label)(F, "lblStatus").Text
            End Sub)

        ' On failure the message shows the status together with every message collected while the
        ' form was driven.
        Assert.True(Estatus = "201", Estatus & " " & String.Join(" | ", Mensajes))
        Assert.Equal(0, CInt(E.Escalar("SELECT STATUS FROM CFDI WHERE UUID='" & UUID & "'")))
    End Sub

    ''' <summary>The same from the stamped invoice's own screen (viewed again): its "Cancelar SAT" button.</summary>
    <Fact>
    Public Sub CancelaDesdeLaPantallaDeLaFacturaTimbrada()
        Dim Timbrado = TimbradoTests.Factura("202")
        Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar, Sub(F) TimbradoTests.Aceptar(F, 0))
        Dim UUID As String = E.Escalar("SELECT UUID FROM CFDI WHERE SERIE='A' AND FOLIO=202")
        Dim Ver As New clsCFDI.clsTimbrado With {.TipoComprobante = clsCFDI.clsTimbrado.tipoTimbrado.ingreso, .Serie = "A", .Folio = "202", .Cliente = "C1", .Ver = True}

        Dim Estatus As String = "", Aviso As String = "", Abierto As Boolean = False
        ' the cancel screen is a dialog of the invoice's screen: it is driven while it is open, then the invoice shows the result
        Dim Mensajes = Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Ver.Mostrar,
            Sub(F)
                Control(Of Button)(F, "btnCancelarsat").PerformClick()
                Aviso = Control(Of RichTextBox)(F, "txtMensaje").Text
                ' one left open (shown modeless) is closed, so the invoice's screen can close
                For Each C In Application.OpenForms.OfType(Of clsCFDI.frmCancelarSAT40)().ToList()
                    C.Close()
                Next
            End Sub,
            Function(C)
                If Not TypeOf C Is clsCFDI.frmCancelarSAT40 Then Return False
                ' The flag makes sure the cancel form is driven only once, even if this function
                ' is called again for it.
                If Not Abierto Then
                    Abierto = True
                    ' BeginInvoke puts the driving off until the current callback has returned, so
                    ' the form has finished opening when its controls are used.
                    C.BeginInvoke(Sub()
                                      Control(Of ComboBox)(C, "cboMotivoCancelacion").SelectedIndex = 1
                                      Control(Of Button)(C, "btnCancelar").PerformClick()
                                      Estatus = Control(Of Label)(C, "lblStatus").Text
                                      C.Close()
                                  End Sub)
                End If
                Return True
            End Function)

        Assert.True(Estatus = "201", Estatus & " " & String.Join(" | ", Mensajes))
        Assert.Equal("CANCELADO ANTE EL SAT", Aviso)
        Assert.Equal(0, CInt(E.Escalar("SELECT STATUS FROM CFDI WHERE UUID='" & UUID & "'")))
    End Sub
End Class
