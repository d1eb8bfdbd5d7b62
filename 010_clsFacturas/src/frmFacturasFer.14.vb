' Loads the sale headers from a date range into the invoice grid, writing one line per sale, so
' that a single invoice can cover that period's sales. Both loaders clear the grid and open a
' connection through clsConexiones. They build a SELECT between the yyyyMMdd forms of the start
' and end date pickers, then write one grid row per result with quantity 1, code ACT and the folio
' in the description. Totales runs only when rows were loaded, and the Finally block closes the
' connection once the read starts. After a successful read the grid becomes read-only with one
' trailing blank row, and the document and price combos lock once any row was loaded.
Imports System.Data
Imports System.Data.SqlClient


Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the grid from CABEZAS headers dated within the picker range whose status matches the
    ''' check boxes or the module flags. The form flags are set before connecting, so they stay set
    ''' even when the connection fails and the method returns early.
    ''' </summary>
    Private Sub CargaNotasXDia()
        EsFacturaMostrCFDI33 = True
        FactDiaAccess = True
        Dim I%, J% : Dim A As New clsConexiones.clsConexiones, cn As New SqlConnection
        Dim SqlSTR$, StatusNOTA$, ffi$, ffF$, FF$
        FactDiaAccess = True
        Dim FecFactu As Date, Linea As Integer = 0

        FecFactu = txtFechaFactIni.Fecha
        ' Clearing first makes the rows added below start at index 0, which is what Linea indexes.
        Grid.Rows.Clear()
        ' On a failed connection the method returns with an empty grid, the date pickers still
        ' enabled and the cursor unchanged.
        If A.Conexion(cn) = False Then Exit Sub
        Cursor = Cursors.WaitCursor
        ' Checking both boxes takes active and paid headers. Otherwise GloActivos wins over
        ' GloPagados, and with neither set the condition 1=0 makes the query return no rows.
        If chkActivas.Checked = True And chkPagadas.Checked = True Then
            StatusNOTA = "dbo.CABEZAS.STATUS  IN('A','P')"
        Else
            If modFacturas.GloActivos = True Then
                StatusNOTA = "dbo.CABEZAS.STATUS ='A'"
            ElseIf modFacturas.GloPagados = True Then
                StatusNOTA = "dbo.CABEZAS.STATUS ='P'"
            Else
                StatusNOTA = "1=0"
            End If
        End If

        ' The dates enter the SQL as yyyyMMdd literals, and BETWEEN includes both ends, so equal
        ' start and end dates select that single date.
        ffi = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        FF = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
        ' Disabling the pickers keeps the loaded range fixed on the form.
        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Enabled = False
        Dim DatosNOTA As New DataTable
        SqlSTR = "SELECT dbo.CABEZAS.CAJA, dbo.CABEZAS.FOLIO,  dbo.CABEZAS.FECHA, dbo.CABEZAS.STATUS, dbo.CABEZAS.TOTALANTESDESC AS NETO, " & _
                "dbo.CABEZAS.SUBTOTAL_ANTES_DESC AS SUB_ANTES, CABEZAS.DESCUENTO_MONTO, CABEZAS.SUBTOTAL_DESP_DESC AS SUB_DESP, CABEZAS.IVA, " & _
                "CABEZAS.TOTAL FROM  CABEZAS " & _
                "WHERE CABEZAS.FECHA BETWEEN '" & ffi & "' AND " & _
                "'" & FF & "'  AND " & StatusNOTA & _
                " ORDER BY dbo.CABEZAS.FOLIO"

        ' There is no Catch: if LeerSQL throws, Finally closes the connection and resets the
        ' cursor, then the exception leaves the method before the grid setup that follows End Try.
        Try
        DatosNOTA = A.LeerSQL(SqlSTR, cn)
        FactDiaAccess = True
        If DatosNOTA.Rows.Count <> 0 Then
            ' All rows are added at once, and each loop pass then fills the row at index Linea.
            ' Linea ends equal to the number of headers read.
            Grid.Rows.Add(DatosNOTA.Rows.Count)
            For Each Tabla As DataRow In DatosNOTA.Rows
                Grid.Item("UMED", Linea).Value = "NA"
                Grid.Item("RENGLON", Linea).Value = Linea + 1
                Grid.Item("CANTIDAD", Linea).Value = 1
                Grid.Item("CODIGO", Linea).Value = "ACT"
                Dim CP As Double
                I = J.ToString
                If Len(I) = 1 Then I = "0" & I
                FecFactu = Tabla("FECHA")
                Grid.Item("DESCRIPCION", Linea).Value = "VENTAS FOLIO [" & Tabla("FOLIO") & "]"
                ' The price is the header's NETO, replaced by the pre-discount subtotal when
                ' chkIVA is shown. %IVA is written as 16 whatever the header holds.
                CP = Tabla("NETO")
                If chkIVA.Visible = True Then CP = Tabla("SUB_ANTES")
                Grid.Item("PRECIO", Linea).Value = CP
                Grid.Item("SUBTOTAL", Linea).Value = Tabla("SUB_ANTES")
                Grid.Item("%DESCTO", Linea).Value = 0
                Grid.Item("DESCUENTO", Linea).Value = Tabla("DESCUENTO_MONTO")
                Grid.Item("PREC_DESC", Linea).Value = Tabla("SUB_DESP")
                Grid.Item("SUB_DESC", Linea).Value = Tabla("SUB_DESP")
                Grid.Item("%IVA", Linea).Value = 16
                Grid.Item("IVA", Linea).Value = Tabla("IVA")
                Grid.Item("TOTAL", Linea).Value = Tabla("TOTAL")
                Grid.Item("IEPS", Linea).Value = 0
                Linea = Linea + 1
            Next Tabla
            ' Totales is reached only when at least one header was read.
            Totales()
        End If
        Grid.Refresh()
        Finally
        cn.Close()
        Cursor = Cursors.Default
        End Try
        ' The grid becomes editable only from code, and the single added row sits blank after the
        ' loaded sales.
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Rows.Add()
        End With
        groupDia.Visible = False
        ' Any loaded row locks the document and price combos; an empty load leaves them usable.
        If Linea > 0 Then
            cboDocumento.Enabled = False
            cboPrecio.Enabled = False
        Else
            cboDocumento.Enabled = True
            cboPrecio.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Follows the same flow as CargaNotasXDia but reads REMISIONES_CAB. The Conf.ini flag chooses
    ''' between two ways of deriving price and IVA.
    ''' </summary>
    Private Sub CargaRemisionesXDia()
        EsFacturaMostrCFDI33 = True
        FactDiaAccess = True
        Dim I%, J% : Dim A As New clsConexiones.clsConexiones, cn As New SqlConnection
        Dim SqlSTR$, ffi$, ffF$, FF$
        Dim FecFactu As Date, Linea As Integer = 0, EsConDescudento As Boolean

        FecFactu = txtFechaFactIni.Fecha
        Grid.Rows.Clear()
        If A.Conexion(cn) = False Then Exit Sub
        Cursor = Cursors.WaitCursor
        ' BELMELIA in Conf.ini selects the discount layout and defaults to False when absent.
        EsConDescudento = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BELMELIA", False)

        ffi = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        FF = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Enabled = False
        Dim DatosNOTA As New DataTable
        ' There is no status condition, so every remission dated in the range is read, ordered by
        ' date and then folio.
        SqlSTR = "SELECT dbo.REMISIONES_CAB.FOLIO,  dbo.REMISIONES_CAB.FECHA, dbo.REMISIONES_CAB.STATUS, " & _
                "dbo.REMISIONES_CAB.SUBTOTAL_ANTES_DESC AS SUB_ANTES, REMISIONES_CAB.DESCUENTO_MONTO, " & _
                "REMISIONES_CAB.SUBTOTAL_DESP_DESC AS SUB_DESP, REMISIONES_CAB.IVA, REMISIONES_CAB.TOTAL FROM  REMISIONES_CAB " & _
                "WHERE REMISIONES_CAB.FECHA BETWEEN '" & ffi & "' AND " & _
                "'" & FF & "'  " & _
                "ORDER BY dbo.REMISIONES_CAB.FECHA, dbo.REMISIONES_CAB.FOLIO"

        Try
        DatosNOTA = A.LeerSQL(SqlSTR, cn)
        FactDiaAccess = True
        If DatosNOTA.Rows.Count <> 0 Then
            Grid.Rows.Add(DatosNOTA.Rows.Count)
            If EsConDescudento = True Then
                For Each Tabla As DataRow In DatosNOTA.Rows
                    Grid.Item("UMED", Linea).Value = "NA"
                    Grid.Item("RENGLON", Linea).Value = Linea + 1
                    Grid.Item("CANTIDAD", Linea).Value = 1
                    Grid.Item("CODIGO", Linea).Value = "ACT"
                    Dim CP As Double
                    I = J.ToString
                    If Len(I) = 1 Then I = "0" & I
                    FecFactu = Tabla("FECHA")
                    Grid.Item("DESCRIPCION", Linea).Value = "VENTAS FOLIO [" & Tabla("FOLIO") & "]"
                    ' Dividing by 1.16 removes a 16% tax from the pre-discount subtotal: a
                    ' SUB_ANTES of 116 gives a price of 100.
                    CP = Tabla("SUB_ANTES") / 1.16
                    Grid.Item("PRECIO", Linea).Value = CP
                    Grid.Item("SUBTOTAL", Linea).Value = Tabla("SUB_ANTES")
                    Grid.Item("%DESCTO", Linea).Value = 0
                    Grid.Item("DESCUENTO", Linea).Value = Tabla("DESCUENTO_MONTO")
                    Grid.Item("PREC_DESC", Linea).Value = Tabla("SUB_DESP")
                    Grid.Item("SUB_DESC", Linea).Value = Tabla("SUB_DESP")
                    Grid.Item("%IVA", Linea).Value = 16
                    ' Division binds before subtraction, so IVA is TOTAL minus the tax-free
                    ' discounted subtotal: TOTAL 116 and SUB_DESP 116 give 116 - 100 = 16.
                    Grid.Item("IVA", Linea).Value = Tabla("TOTAL") - Tabla("SUB_DESP") / 1.16
                    Grid.Item("TOTAL", Linea).Value = Tabla("TOTAL")
                    Grid.Item("IEPS", Linea).Value = 0
                    Linea = Linea + 1
                Next Tabla
            Else
                For Each Tabla As DataRow In DatosNOTA.Rows
                    Grid.Item("UMED", Linea).Value = "NA"
                    Grid.Item("RENGLON", Linea).Value = Linea + 1
                    Grid.Item("CANTIDAD", Linea).Value = 1
                    Grid.Item("CODIGO", Linea).Value = "ACT"
                    Dim CP As Double
                    I = J.ToString
                    If Len(I) = 1 Then I = "0" & I
                    FecFactu = Tabla("FECHA")
                    Grid.Item("DESCRIPCION", Linea).Value = "VENTAS FOLIO [" & Tabla("FOLIO") & "]"
                    ' Without the flag, the price is the remission's TOTAL, or SUB_ANTES when
                    ' chkIVA is visible.
                    CP = Tabla("TOTAL")
                    If chkIVA.Visible = True Then CP = Tabla("SUB_ANTES")
                    Grid.Item("PRECIO", Linea).Value = CP
                    Grid.Item("SUBTOTAL", Linea).Value = Tabla("SUB_ANTES")
                    Grid.Item("%DESCTO", Linea).Value = 0
                    Grid.Item("DESCUENTO", Linea).Value = Tabla("DESCUENTO_MONTO")
                    Grid.Item("PREC_DESC", Linea).Value = Tabla("SUB_DESP")
                    Grid.Item("SUB_DESC", Linea).Value = Tabla("SUB_DESP")
                    ' %IVA follows the stored IVA: 16 when it is positive, 0 when it is zero or
                    ' negative.
                    If Tabla("IVA") > 0 Then
                        Grid.Item("%IVA", Linea).Value = 16
                    Else
                        Grid.Item("%IVA", Linea).Value = 0
                    End If
                    ' In this layout IVA is copied as stored rather than recomputed from TOTAL as
                    ' in the other branch.
                    Grid.Item("IVA", Linea).Value = Tabla("IVA")
                    Grid.Item("TOTAL", Linea).Value = Tabla("TOTAL")
                    Grid.Item("IEPS", Linea).Value = 0
                    Linea = Linea + 1
                Next Tabla
            End If

            ' As in CargaNotasXDia, totals are computed before the trailing blank row is added
            ' below.
            Totales()
        End If
        Grid.Refresh()
        Finally
        cn.Close()
        Cursor = Cursors.Default
        End Try
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Rows.Add()
        End With
        groupDia.Visible = False
        ' Locking depends only on whether any remission was loaded, not on which layout was used.
        If Linea > 0 Then
            cboDocumento.Enabled = False
            cboPrecio.Enabled = False
        Else
            cboDocumento.Enabled = True
            cboPrecio.Enabled = True
        End If
    End Sub

End Class
