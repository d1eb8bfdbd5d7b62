Option Strict Off
Option Explicit On

''' <summary>
''' DLL que contiene las funciones y procedimientos de todas las facturas 
''' Ventas, Remisiones, Pedidos, Cotizaciones y Devoluciones
''' </summary>
Public Class clsFacturas

    ''' <summary>
    ''' Tipos de documentos de Ventas aceptados por esta DLL
    ''' </summary>
    Public Enum tipoDocumento
        Facturas = 1
        Remisiones = 2
        Devoluciones = 3
        Pedidos = 4
        Cotizaciones = 5
    End Enum

    Public TDocto As tipoDocumento

    ''' <summary>
    ''' Sirve para obtener o establecer la serie del Documento a mostrar
    ''' </summary>
    Public Property Serie() As String
        Get
            Return varSerie
        End Get
        Set(Value As String)
            varSerie = Value

        End Set
    End Property

    ''' <summary>
    ''' Sirve para obtener o establecer el valor del folio a mostrar 
    ''' </summary>
    Public Property Folio() As String
        Get
            Return varFolio
        End Get
        Set(ByVal value As String)
            varFolio = value
        End Set
    End Property

    ''' <summary>
    ''' Sirve para obtener o establecer si vamos a editar el Documento 
    ''' </summary>
    Public Property Editar() As Boolean
        Get
            Return varEditar
        End Get
        Set(ByVal value As Boolean)
            varEditar = value
        End Set
    End Property

    ''' <summary>
    ''' Sirve para obtener o establecer si vamos a Cancelar el Documento 
    ''' </summary>
    Public Property Cancelar() As Boolean
        Get
            Return varCancelar
        End Get
        Set(ByVal value As Boolean)
            varCancelar = value
        End Set
    End Property
    ''' <summary>
    ''' Muestra la ventana de listados de Facturas 
    ''' </summary>
    Public Sub VerFacturas()
        ' The list window receives TDocto, so TDocto must be set before this call.
        frmLstFacturas = New frmListadoFacturas
        'Pasamos a ventas 
        frmLstFacturas.tipoDoctos = TDocto
        frmLstFacturas.Show()
    End Sub

    ''' <summary>
    ''' Muestra la ventana del Documento seleccionado 
    ''' </summary>
    ''' <remarks>
    ''' Debemos primero establecer el tipo de Documento del objeto y establecer la instancia Si es que vamos a editar o Cancelar el documento
    ''' </remarks>
    Public Sub Mostrar()
        Dim actF, actFR, actFT, actR As Boolean

        ' Each flag picks a customer-specific form variant. More than one can be on, so the
        ' order of the If/ElseIf checks below decides which variant wins.
        actF = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VIDRIOS", False))
        actFR = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FER", False))
        actFT = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TAPATIAS", False))
        actR = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FACTURARA", False))

        ' TDocto is compared by number. Its default of 0 matches no branch, so nothing opens
        ' if it was never set.
        If (TDocto = 1) Then 'Facuras
            ' For invoices, VIDRIOS takes precedence over FER. The TAPATIAS and FACTURARA
            ' flags do not affect invoices.
            If actF Then
                Dim fac As Object
                fac = Tardio("clsFacturas.frmFacturasVidrios")
                fac.Editar = varEditar
                fac.Cancelar = varCancelar
                ' Serie and Folio reach the form only when editing or cancelling. In those
                ' modes Folio must be a numeric string that fits a Long, or CLng throws.
                If (varEditar Or varCancelar) Then
                    fac.Serie = varSerie
                    fac.Folio = CLng(varFolio)
                End If
                fac.Show()
            ElseIf actFR Then
                Dim facFR As Object
                facFR = Tardio("clsFacturas.frmFacturasFer")
                facFR.Editar = varEditar
                facFR.Cancelar = varCancelar
                If (varEditar Or varCancelar) Then
                    facFR.Serie = varSerie
                    facFR.Folio = CLng(varFolio)
                End If
                facFR.Show()
            Else
                frmFactura = New frmFacturas
                frmFactura.Editar = varEditar
                frmFactura.Cancelar = varCancelar
                If (varEditar Or varCancelar) Then
                    frmFactura.Serie = varSerie
                    frmFactura.Folio = CLng(varFolio)
                End If
                frmFactura.Show()
            End If
        ElseIf (TDocto = 2) Then 'Remisiones
            ' For delivery notes the order is VIDRIOS, then TAPATIAS, then FACTURARA, then the
            ' standard form. FER does not affect delivery notes.
            If actF Then
                Dim remisionV As Object
                remisionV = Tardio("clsFacturas.frmRemisionesVidrios")
                remisionV.Editar = varEditar
                remisionV.Cancelar = varCancelar
                If (varEditar Or varCancelar) Then
                    remisionV.Serie = varSerie
                    remisionV.Folio = CLng(varFolio)
                End If
                remisionV.Show()
            ElseIf actFT Then
                Dim remisionT As Object
                remisionT = Tardio("clsFacturas.frmRemisionesTapas")
                remisionT.Editar = varEditar
                remisionT.Cancelar = varCancelar
                If (varEditar Or varCancelar) Then
                    remisionT.Serie = varSerie
                    remisionT.Folio = CLng(varFolio)
                End If
                remisionT.Show()
            ElseIf actR Then
                Dim remision20 As Object
                remision20 = Tardio("clsFacturas.frmRemisiones20")
                remision20.Editar = varEditar
                remision20.Cancelar = varCancelar
                If (varEditar Or varCancelar) Then
                    remision20.Serie = varSerie
                    remision20.Folio = CLng(varFolio)
                End If
                remision20.Show()
            Else
                frmRemision = New frmRemisiones
                frmRemision.Editar = varEditar
                frmRemision.Cancelar = varCancelar
                If (varEditar Or varCancelar) Then
                    frmRemision.Serie = varSerie
                    frmRemision.Folio = CLng(varFolio)
                End If
                frmRemision.Show()
            End If
        ElseIf (TDocto = 4) Then 'Pedidos
            frmPedido = New frmPedidos
            frmPedido.Editar = varEditar
            frmPedido.Cancelar = varCancelar
            If (varEditar Or varCancelar) Then
                frmPedido.Serie = varSerie
                frmPedido.Folio = CLng(varFolio)
            End If
            frmPedido.Show()
        ElseIf (TDocto = 5) Then 'Cotizaciones
            frmCotizacion = New frmCotizaciones
            frmCotizacion.Editar = varEditar
            frmCotizacion.Cancelar = varCancelar
            If (varEditar Or varCancelar) Then
                frmCotizacion.Serie = varSerie
                frmCotizacion.Folio = CLng(varFolio)
            End If
            frmCotizacion.Show()
        ElseIf (TDocto = 3) Then 'Devoluciones
            frmDevolucion = New frmDevoluciones
            frmDevolucion.Editar = varEditar
            frmDevolucion.Cancelar = varCancelar
            If (varEditar Or varCancelar) Then
                frmDevolucion.Serie = varSerie
                frmDevolucion.Folio = CLng(varFolio)
            End If
            frmDevolucion.Show()
        End If

    End Sub

    Public Sub NCDirecta()
        Dim frmNC As frmNCDirecta
        frmNC = New frmNCDirecta
        ' ShowDialog blocks until the credit note window closes, unlike the Show calls in
        ' Mostrar, which return at once.
        frmNC.ShowDialog()
        frmNC = Nothing
    End Sub

    Public Sub FacturaDia()
        Dim frmFactDia As New frmFacturaDia
        frmFactDia.Show()
    End Sub

    Sub New()
        ' Runs on every new instance, before VerFacturas or Mostrar can be called.
        DatosINI()
    End Sub

End Class

Public Class PaginarDGV
    ''' <summary>
    ''' inicial and final are zero-based, inclusive row indexes. For example, 0 to 9 returns 10
    ''' rows. If inicial is greater than final, the result is an empty table with the original
    ''' columns.
    ''' </summary>
    Public Shared Function paginarDataDridView(ByVal dtPaginar As DataTable, ByVal inicial As Integer, ByVal final As Integer)
        Dim dt As New DataTable
        ' Clone copies the columns and constraints without rows, so ImportRow can add rows
        ' that match the source schema.
        dt = dtPaginar.Clone 'se clona el datatble, se copia el diseño del original

        Try
            ' An index past the last row throws, which ends the loop inside the Try. For
            ' example, a 25-row table asked for 20 to 29 returns only rows 20 to 24.
            For r As Integer = inicial To final Step 1
                dt.ImportRow(dtPaginar.Rows(r))
            Next
        Catch

        End Try

        Return dt
    End Function

End Class
