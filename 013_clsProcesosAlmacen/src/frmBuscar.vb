''' <summary>
''' Finds a code in the physical count sheet that is open (frmInventarioFisico, toolbar BUSCAR) and selects its row.
''' </summary>
Public Class frmBuscar
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each search walks every open frmInventarioFisico, so the sheet must already be open; this
    ''' form does not open one.
    ''' </summary>
    Friend WithEvents txtBuscar As New System.Windows.Forms.TextBox
    Friend WithEvents btnBuscar As New System.Windows.Forms.Button

    Public Sub New()
        txtBuscar.SetBounds(12, 12, 200, 20)
        btnBuscar.SetBounds(220, 10, 80, 26)
        btnBuscar.Text = "Buscar"
        Me.AcceptButton = btnBuscar
        Me.ClientSize = New System.Drawing.Size(312, 46)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {txtBuscar, btnBuscar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Text = "Buscar código"
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        ' With several count sheets open, the first one holding the code wins and the rest are not
        ' searched.
        For Each Forma As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
            If TypeOf Forma Is frmInventarioFisico Then
                Dim Grid As DataGridView = CType(Forma, frmInventarioFisico).Grid
                For Each Renglon As DataGridViewRow In Grid.Rows
                    ' Case is ignored and only the typed text is trimmed, so "abc " finds a cell
                    ' holding "ABC" but not one holding " ABC"; an empty box matches the first row
                    ' whose CODIGO is empty.
                    If UCase(CStr(Renglon.Cells("CODIGO").Value & "")) = UCase(Trim(txtBuscar.Text)) Then
                        Grid.CurrentCell = Renglon.Cells("CODIGO")
                        ' Brings the sheet forward on the selected row; this search window stays
                        ' open for the next code.
                        Forma.Activate()
                        Exit Sub
                    End If
                Next
            End If
        Next
        ' Reached when no open sheet has the code, including when no sheet is open at all.
        Mensaje.Mensaje("Código no encontrado", "", True, False, True)
    End Sub
End Class
