' A dialog that lists the day's open notes (CABEZAS rows with STATUS 'A' and a positive TOTAL,
' joined to the client name) so the user can pick one. On load it sets the date from DameFechaPOS,
' applies the alternate row colour from Tema.ini and runs the query. Refresh reruns the query with
' whatever date is in txtFecha. Accept, a double-click or Enter stores the selected row's ID, sets
' Ok and closes the form. Column widths are loaded from POS.ini by column name and saved back
' whenever they change.
Imports clsPOS.modPOS
Imports ClassLibrary1.UserControl1

Public Class frmPendientes

    ''' <summary>
    ''' Ok stays False when the form closes through Cerrar or when no row could be read, so callers
    ''' should use ID only when Ok is True.
    ''' </summary>
    Public Ok As Boolean = False
    Public ID As Long

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmPendientes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFechaPOS()
        Dim NCol As Long
        NCol = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORP", 0)
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        NCol = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORGRID", -984833)
        ' COLORGRID is read as a packed ARGB integer and passed straight to Color.FromArgb.
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(NCol)

        'Dame Notas Pendientes (historicos)
        DamePendientes()

    End Sub

    Private Sub DamePendientes()
        Dim Notas As New clsNotas
        Dim Campos As String
        Dim CF As New Dictionary(Of String, Object)
        Dim Dt As DataTable
        Dim SQL As String
        Dim Fecha As String
        Dim GarrovexStyle As Boolean
        Dim Condicion As String

        ' CABEZAS.FECHA is compared as text, so the date must be the eight-digit year-month-day
        ' form.
        Fecha = Format(txtFecha.Fecha, "yyyyMMdd")

        ' When RUBENS is true, the register filter keeps CAJA values below 20 except 6, so
        ' registers 5 and 7 stay while 6 and 25 are dropped.
        GarrovexStyle = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUBENS", False)
        If GarrovexStyle Then
            'COmodin
            Condicion = " AND (CABEZAS.CAJA <> 6 AND CABEZAS.CAJA <20)"
        Else
            Condicion = ""
        End If
        Campos = "SELECT     ID, CAJA, REFERENCIA, TOTAL"
        SQL = Campos & " FROM CABEZAS WHERE  STATUS = 'A'  AND  FECHA='" & Fecha & "' AND TOTAL>0 " & Condicion
        ' This query replaces the one above. Because of the inner join, a note whose CLIENTE has
        ' no CLIENTES.CLAVE match is not listed.
        SQL = "SELECT        dbo.CABEZAS.ID, dbo.CABEZAS.CAJA, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.REFERENCIA, dbo.CABEZAS.TOTAL " & _
        "FROM  dbo.CABEZAS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE " & _
        "WHERE  CABEZAS.STATUS = 'A'  AND  CABEZAS.FECHA='" & Fecha & "' AND CABEZAS.TOTAL>0 " & Condicion

        Dt = New DataTable
        Dt = Notas.LeerSQL(SQL)
        Notas = Nothing

        Grid.DataSource = Dt
        Grid.Refresh()
        ' AjustaGrid runs after binding because it looks up the grid columns by the names this
        ' query returns.
        AjustaGrid()

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        DamePendientes()
    End Sub

    Private Sub DameID()
        Try
            ' With an empty grid CurrentRow is Nothing, so the exception is swallowed and the form
            ' stays open with Ok False.
            ID = Grid.Item(Grid.Columns("ID").Index, Grid.CurrentRow.Index).Value

            Ok = True
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        DameID()
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        DameID()
    End Sub

    Private Sub AjustaGrid()
        Dim X As Integer
        Dim En As String
        Dim ValorApp As Integer

        For X = 0 To Grid.Columns.Count - 1
            En = Grid.Columns(X).Name
            ' A missing key gives -1, which leaves that column at its current width.
            ValorApp = Val(ObtenerDatosIni(AppPath() & "\POS.ini", "DATOSREF", En, "-1"))
            If ValorApp <> -1 Then

                Grid.Columns(X).Width = ValorApp
            End If
        Next

        ' formatear (# de decimales)
        With Grid
            ' For example, 1234.5 is shown as 1,234.50.
            .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' The width is stored under the column's name, the same key AjustaGrid reads back.
        EscribirDatosIni(AppPath() & "\POS.ini", "DATOSREF", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter works like Accept.
                e.Handled = True
                DameID()

        End Select
    End Sub
End Class
