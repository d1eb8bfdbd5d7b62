''' <summary>
''' The inventory reports, opened from the Reportes tree of the product catalogue by the TAG of the
''' node (table MENUS, SECCION 'INVE'), and the kardex of one product.
''' </summary>
Public Class clsReportesInve

    ''' <summary>
    ''' Upper-cases TAG, so tags match in any case, then shows the chosen form without waiting for
    ''' it to close.
    ''' </summary>
    Public Sub Reporte(ByVal TAG As String)
        Dim Forma As Form
        Select Case UCase(TAG)
            Case "INVENTARIO"
                Dim General As New frmFiltroInventario
                General.Tipo = frmFiltroInventario.tipoReporte.Selectivo
                Forma = General
            Case "EXISTENCIAS"
                ' The DATOS/TORTAVIK flag in Conf.ini picks the stock-and-cost form; a missing key
                ' reads as "False", which gives the standard form.
                If CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TORTAVIK", False)) Then
                    Forma = New frmExistenciasyCostosSysalor
                Else
                    Forma = New frmExistenciasyCostos
                End If
            Case "LISTAPRECIOS"
                Forma = New frmListaPrecios
            Case "ETIQUETAS"
                Forma = New frmPrecios
            Case "PROMEDIO"
                Forma = New frmPromedio
            Case "SINVENTA"
                Forma = New frmDiasSinVenta
            Case "SURTIR"
                ' SURTIR and RECIBIR open the same frmMultiple; only the flag set on it tells them
                ' apart.
                Dim Pendientes As New frmMultiple
                Pendientes.Surtir = True
                Forma = Pendientes
            Case "RECIBIR"
                Dim Pendientes As New frmMultiple
                Pendientes.Recibir = True
                Forma = Pendientes
            Case "UTILIDADES"
                Forma = New frmUtilidades
            Case "ANALISISCOSTOS"
                Forma = New frmListadoAnalisisCostos
            Case "VENTASUTILIDAD"
                Forma = New ReporteVentasUtilidad
            Case Else
                Mensaje.Mensaje("Reporte no disponible: " & TAG, "", True, False, True)
                ' Leaving here is required: Forma is still Nothing for an unknown tag, so the Show
                ' below would fail.
                Exit Sub
        End Select
        Forma.Show()
    End Sub

    ''' <summary>
    ''' Opens the kardex of the product Codigo names, without waiting for it to close.
    ''' </summary>
    Public Sub Kardex(ByVal Codigo As String)
        Dim Forma As New frmKardex
        Forma.Codigo = Codigo
        Forma.Show()
    End Sub

End Class
