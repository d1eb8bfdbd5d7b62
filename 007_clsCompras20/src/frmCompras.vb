' Splits a tax-inclusive price into net price, IEPS and IVA, removing IVA then IEPS so that IVA is
' charged on price plus IEPS.
Imports clsConexiones.Conexiones
Imports System.Windows.Forms
Imports clsProveedores
Imports clsCxP
Imports clsMensaje
Imports clsAccesos.Accesos
Imports clsInventario
Imports clsCrearTablas
Imports System.Math
Imports System.Drawing.Printing
Imports clsMinv
Imports clsDocto
Imports ClassLibrary1
Imports clsCalculos
Imports clsFiltroVistas
Imports ReportesImpresiones

Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos

        ' Rates are percentages: a price of 116 with IEPS 0 and IVA 16 gives 100.
        PrecioSINImp.Precio = (Precio / (1 + PORC_IEPS / 100)) / (1 + PORC_IVA / 100)
        PrecioSINImp.IEPS = (PrecioSINImp.Precio) * (PORC_IEPS / 100)
        ' IVA is only set for a positive rate; otherwise it keeps its default value.
        If (PORC_IVA > 0) Then PrecioSINImp.IVA = (PrecioSINImp.Precio + PrecioSINImp.IEPS) * (PORC_IVA / 100)

    End Function

End Class
