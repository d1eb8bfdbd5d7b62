' Collects an invoice's header, amounts and line items in public fields, then lets one of the
' Mostrar methods pick a stamping screen, copy those values into it and show it modally. When the
' screen closes, its Ok is copied back. Which screen opens depends on the CFDI40 and RETENCION
' keys of the DATOS section in Conf.ini, which are read again on every call, or on the CFDI32 and
' CFDI33 flags for MostrarVidrios. Callers set the fields first, call a Mostrar method, and then
' read Ok. Ver switches every screen into view mode, where only identifying header values are
' passed.
Imports System.Data.SqlClient
Imports EmailSMTP
Imports System.Windows.Forms

Partial Public Class clsTimbrado
    ''' <summary>
    ''' Passed unchanged to every screen. Since most tipoTimbrado names share the value 1, a screen
    ''' cannot tell Factura from ingreso or Normal.
    ''' </summary>
    Public TipoComprobante As tipoTimbrado
    ''' <summary>
    ''' Starts as an empty string, so screens get text rather than Nothing when the caller sets no
    ''' notes.
    ''' </summary>
    Public Observaciones As String = ""
    Public Serie As String
    Public Folio As String

    Public Vendedor As String
    Public FechaVenc As String
    Public ListaPrecio As String

    Public Cliente As String

    ''' <summary>
    ''' When True, screens receive only UUID, the period flag, notes, type, client, series, folio,
    ''' price list and Ver itself. Amounts, seller, due date and dtPartidas are not passed.
    ''' </summary>
    Public Ver As Boolean

    ''' <summary>
    ''' Amounts are kept as text. Each Mostrar method calls ToString on them when Ver is False, so
    ''' they must be assigned before the call or a NullReferenceException is thrown.
    ''' </summary>
    Public Subtotal As String
    Public Descuento As String
    Public IVA As String
    Public IEPS As String
    Public Total As String
    Public RetencionISR As String
    Public RetencionIVA As String
    Public PRetencionIVA As String
    Public PRetencionISR As String

    ''' <summary>
    ''' Created empty so that, unless the caller replaces it, screens are always handed a table
    ''' rather than Nothing.
    ''' </summary>
    Public dtPartidas As New DataTable

    Public PDescto1 As Double
    Public PDescto2 As Double
    Public PDescto3 As Double

    Public UUID As String

    Public Property FacturaPeriodo As Boolean
        Get
            Return varFacturaPeriodo
        End Get
        Set(ByVal value As Boolean)
            varFacturaPeriodo = value
        End Set
    End Property

    ''' <summary>
    ''' The setter runs CBool on the text, so "True", "False" and numeric text work ("0" gives
    ''' False, "1" gives True), while other text throws InvalidCastException. Every Mostrar method
    ''' overwrites the backing value when its screen closes.
    ''' </summary>
    Public Property Ok As String
        Get
            Return varOk
        End Get
        Set(ByVal value As String)
            varOk = CBool(value)
        End Set
    End Property

    ''' <summary>
    ''' Every name except egreso is 1, so comparisons and Select Case treat ingreso, Normal,
    ''' efactura, Factura, FFactura and tFactura as one value. Only egreso (2) stands apart.
    ''' </summary>
    Public Enum tipoTimbrado As Integer
        ingreso = 1
        egreso = 2
        ' named by the POS (012): an income CFDI
        Normal = 1
        efactura = 1
        ' named by the sales (010): an income CFDI
        Factura = 1
        FFactura = 1
        tFactura = 1
    End Enum

    ''' <summary>
    ''' Show is non-modal, so this returns at once and leaves Ok unchanged. The UUID parameter hides
    ''' the UUID field, which is neither read nor changed.
    ''' </summary>
    Public Sub Cancelar(ByVal UUID As String)
        Dim f As New frmCancelarSAT40


        f.UUID = UUID
        f.Show()
    End Sub

    Public Sub Mostrar()

        ' Looks up the CFDI40 key in Conf.ini beside the application, under section DATOS, with
        ' False as the default. It selects the 4.0 screen over the 3.3 ones.
        Dim _cfdi40 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI40", False)
        Dim _retencion As Boolean
        If _cfdi40 Then
            Dim f As New frmTimbrado40

            With f
                .UUID = UUID
                .FacturaPeriodo = varFacturaPeriodo
                .Observaciones = Observaciones
                .TipoComprobante = TipoComprobante
                .Cliente = Cliente
                .Serie = Serie
                .Folio = Folio
                .ListaPrecio = ListaPrecio

                If Ver = False Then
                    .Vendedor = Vendedor
                    .FechaVenc = FechaVenc
                    .ListaPrecio = ListaPrecio
                    .Subtotal = Subtotal.ToString
                    .Descuento = Descuento.ToString
                    .IVA = IVA.ToString
                    .IEPS = IEPS.ToString
                    .Total = Total.ToString
                    ' Only the 4.0 screen gets retentions through Val, which reads the leading
                    ' number: "16.5abc" gives 16.5, and "abc" gives 0.
                    .RetencionISR = Val(RetencionISR)
                    .RetencionIVA = Val(RetencionIVA)
                    .PRetencionISR = Val(PRetencionISR)
                    .PRetencionIVA = Val(PRetencionIVA)
                    .dtPartidas = dtPartidas
                Else
                    .Ver = Ver
                End If

                ' ShowDialog blocks until the screen closes, so Ok is read only after the user has
                ' finished.
                f.ShowDialog()

                varOk = .Ok
            End With
        Else
            ' RETENCION is consulted only when CFDI40 is off. It chooses between the plain 3.3
            ' screen and the one that also carries retentions.
            _retencion = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RETENCION", False)
            If _retencion = False Then
                Dim f As New frmTimbrado33

                With f
                    .UUID = UUID
                    .FacturaPeriodo = varFacturaPeriodo
                    .Observaciones = Observaciones
                    .TipoComprobante = TipoComprobante
                    .Cliente = Cliente
                    .Serie = Serie
                    .Folio = Folio
                    .ListaPrecio = ListaPrecio

                    If Ver = False Then
                        .Vendedor = Vendedor
                        .FechaVenc = FechaVenc
                        .ListaPrecio = ListaPrecio
                        .Subtotal = Subtotal.ToString
                        .Descuento = Descuento.ToString
                        .IVA = IVA.ToString
                        .IEPS = IEPS.ToString
                        .Total = Total.ToString
                        .dtPartidas = dtPartidas
                    Else
                        .Ver = Ver
                    End If

                    f.ShowDialog()

                    varOk = .Ok
                End With

            Else
                Dim f As New frmTimbrado33Ret

                With f
                    .UUID = UUID
                    .FacturaPeriodo = varFacturaPeriodo
                    .Observaciones = Observaciones
                    .TipoComprobante = TipoComprobante
                    .Cliente = Cliente
                    .Serie = Serie
                    .Folio = Folio
                    .ListaPrecio = ListaPrecio

                    If Ver = False Then
                        .Vendedor = Vendedor
                        .FechaVenc = FechaVenc
                        .ListaPrecio = ListaPrecio
                        .Subtotal = Subtotal.ToString
                        .Descuento = Descuento.ToString
                        .IVA = IVA.ToString
                        .IEPS = IEPS.ToString
                        .Total = Total.ToString
                        ' Unlike the 4.0 screen, this one receives the retention values as text,
                        ' unconverted.
                        .RetencionISR = RetencionISR.ToString
                        .RetencionIVA = RetencionIVA.ToString
                        .PRetencionISR = PRetencionISR.ToString
                        .PRetencionIVA = PRetencionIVA.ToString
                        .dtPartidas = dtPartidas
                    Else
                        .Ver = Ver
                    End If

                    f.ShowDialog()

                    varOk = .Ok
                End With
            End If


        End If

    End Sub

    Public Sub MostrarVidrios()

        ' CFDI32 is checked first, so when both flags are set no screen opens. With neither set,
        ' nothing opens either, and Ok keeps its previous value.
        If CFDI32 Then
            Exit Sub
        ElseIf CFDI33 Then
            Dim f As New frmTimbrado33Vidrios

            With f
                .UUID = UUID
                .FacturaPeriodo = varFacturaPeriodo
                .Observaciones = Observaciones
                .TipoComprobante = TipoComprobante
                .Cliente = Cliente
                .Serie = Serie
                .Folio = Folio
                .ListaPrecio = ListaPrecio

                If Ver = False Then
                    .Vendedor = Vendedor
                    .FechaVenc = FechaVenc
                    .ListaPrecio = ListaPrecio
                    .Subtotal = Subtotal.ToString
                    .Descuento = Descuento.ToString
                    .IVA = IVA.ToString
                    .IEPS = IEPS.ToString
                    .Total = Total.ToString
                    .dtPartidas = dtPartidas
                Else
                    .Ver = Ver
                End If

                f.ShowDialog()

                varOk = .Ok
            End With
        End If


        Exit Sub

    End Sub

    ''' <summary>
    ''' The stamping screen of the Fer invoice (010 frmFacturasFer), a CFDI 3.3 screen opened as
    ''' MostrarVidrios opens the glass-trade one.
    ''' </summary>
    Public Sub MostrarFer()
        ' Opens this screen unconditionally, reading neither Conf.ini nor the CFDI flags.
        Dim f As New frmTimbradoFer

        With f
            .UUID = UUID
            .FacturaPeriodo = varFacturaPeriodo
            .Observaciones = Observaciones
            .TipoComprobante = TipoComprobante
            .Cliente = Cliente
            .Serie = Serie
            .Folio = Folio
            .ListaPrecio = ListaPrecio

            If Ver = False Then
                .Vendedor = Vendedor
                .FechaVenc = FechaVenc
                .Subtotal = Subtotal.ToString
                .Descuento = Descuento.ToString
                .IVA = IVA.ToString
                .IEPS = IEPS.ToString
                .Total = Total.ToString
                .dtPartidas = dtPartidas
            Else
                .Ver = Ver
            End If

            f.ShowDialog()

            varOk = .Ok
        End With
    End Sub

    Public Sub MostrarPeriodos()
        ' The same CFDI40 key picks between the 4.0 and 3.3 period screens. Neither screen has a
        ' retention variant, so retention fields are never passed here.
        Dim _cfdi40 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI40", False)

        If _cfdi40 Then

            Dim f As New frmTimbradoPeriodo40

            With f
                .UUID = UUID
                .FacturaPeriodo = varFacturaPeriodo
                .Observaciones = Observaciones
                .TipoComprobante = TipoComprobante
                .Cliente = Cliente
                .Serie = Serie
                .Folio = Folio
                .ListaPrecio = ListaPrecio

                If Ver = False Then
                    .Vendedor = Vendedor
                    .FechaVenc = FechaVenc
                    .ListaPrecio = ListaPrecio
                    .Subtotal = Subtotal.ToString
                    .Descuento = Descuento.ToString
                    .IVA = IVA.ToString
                    .IEPS = IEPS.ToString
                    .Total = Total.ToString
                    .dtPartidas = dtPartidas
                Else
                    .Ver = Ver
                End If

                f.ShowDialog()

                varOk = .Ok
            End With

        Else
            Dim f As New frmTimbradoPeriodo33

            With f
                .UUID = UUID
                .FacturaPeriodo = varFacturaPeriodo
                .Observaciones = Observaciones
                .TipoComprobante = TipoComprobante
                .Cliente = Cliente
                .Serie = Serie
                .Folio = Folio
                .ListaPrecio = ListaPrecio

                If Ver = False Then
                    .Vendedor = Vendedor
                    .FechaVenc = FechaVenc
                    .ListaPrecio = ListaPrecio
                    .Subtotal = Subtotal.ToString
                    .Descuento = Descuento.ToString
                    .IVA = IVA.ToString
                    .IEPS = IEPS.ToString
                    .Total = Total.ToString
                    .dtPartidas = dtPartidas
                Else
                    .Ver = Ver
                End If

                f.ShowDialog()

                varOk = .Ok
            End With

        End If

    End Sub

    Public Sub New()
        ' Runs on every new instance, before the caller can set any field or call a Mostrar
        ' method.
        DatosINI()
    End Sub

End Class
