''' <summary>
''' Shows the documents with status 'M' for the current POS date in a grid and lets the user pick
''' one by double-click, Enter or the accept button. All three routes go through Bajar, which copies
''' the chosen row into the public fields, sets Ok and closes the form. The caller should check Ok
''' before reading ID, Mesa, Atiende and Cliente.
''' </summary>
Public Class frmAbiertasReferencias
    ''' <summary>
    ''' Ok stays False if the form is closed without a selection.
    ''' </summary>
    Public Ok As Boolean = False
    Public ID As Long
    Public Mesa As String
    Public Atiende As String
    Public Cliente As String

    Private Sub frmAbiertasReferencias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFechaPOS()
        txtUsuario.Texto = GlobalUsuario
        txtCaja.Text = GlobalCaja
        Dim SQLFILTRO, fecha As String
        ' The filter compares FECHA as eight-digit year-month-day text.
        fecha = Format(txtFecha.Fecha, "yyyyMMdd")
        SQLFILTRO = ""
        SQLFILTRO = " AND CABEZAS.STATUS='M' "


        ' The aliases MESA, ATIENDE and CLIENTE are the column names Bajar looks up, so they must
        ' stay in step with it.
        Dim SQL As String = "Select id, Folio, Total, VENDEDOR AS MESA, DOCTO_VENTA AS ATIENDE, OBSERVACIONES AS CLIENTE from Cabezas where FECHA = '" & fecha & "'" & SQLFILTRO
        Dim DS As New clsNotas
        Dim DT As New DataTable
        DT = DS.LeerSQL(SQL)
        DS = Nothing

        grid.DataSource = DT
        grid.Refresh()

    End Sub

    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick
    End Sub

    Private Sub grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        Bajar()
    End Sub
    Private Sub grid_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grid.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            Bajar()
        End If
    End Sub
    Private Sub Bajar()
        With grid
            ' An empty grid or no current row leaves Ok False and the form open.
            If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then
                Exit Sub
            End If
            ' ID is assigned straight from the cell, unlike the text fields, which go through
            ' Convert.ToString.
            ID = .Item(.Columns("ID").Index, .CurrentRow.Index).Value
            Mesa = Convert.ToString(.Item(.Columns("MESA").Index, .CurrentRow.Index).Value)
            Atiende = Convert.ToString(.Item(.Columns("ATIENDE").Index, .CurrentRow.Index).Value)
            Cliente = Convert.ToString(.Item(.Columns("CLIENTE").Index, .CurrentRow.Index).Value)
            Ok = True
            Me.Close()
        End With
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Bajar()
    End Sub

    Private Sub txtFecha_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFecha.Load

    End Sub
End Class
