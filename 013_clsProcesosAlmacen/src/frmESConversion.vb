''' <summary>
''' Unit conversion (process CONV of frmListadoAlmacen): breaks packages of one product into units of another,
''' through clsMinv.Conversion, in one transaction.
''' </summary>
Public Class frmESConversion
    Inherits System.Windows.Forms.Form
    Friend WithEvents txtCodigoSale As New System.Windows.Forms.TextBox
    Friend WithEvents txtCantidadSale As New System.Windows.Forms.TextBox
    Friend WithEvents txtCodigoEntra As New System.Windows.Forms.TextBox
    Friend WithEvents txtContenido As New System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As New System.Windows.Forms.Button

    Public Sub New()
        Dim Etiquetas() As String = {"Código que sale", "Cantidad que sale", "Código que entra", "Contenido por unidad"}
        Dim Cajas() As System.Windows.Forms.TextBox = {txtCodigoSale, txtCantidadSale, txtCodigoEntra, txtContenido}
        For i As Integer = 0 To 3
            Dim lbl As New System.Windows.Forms.Label
            lbl.SetBounds(12, 14 + i * 30, 130, 20) : lbl.Text = Etiquetas(i)
            Cajas(i).SetBounds(150, 12 + i * 30, 150, 20)
            ' Choose counts from 1, hence i + 1; each box gets the name of the field that holds
            ' it.
            Cajas(i).Name = Choose(i + 1, "txtCodigoSale", "txtCantidadSale", "txtCodigoEntra", "txtContenido")
            Me.Controls.Add(lbl) : Me.Controls.Add(Cajas(i))
        Next
        btnAceptar.SetBounds(220, 136, 80, 26) : btnAceptar.Text = "Aceptar" : btnAceptar.Name = "btnAceptar"
        Me.Controls.Add(btnAceptar)
        Me.ClientSize = New System.Drawing.Size(312, 172)
        Me.Text = "Conversión de unidades"
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Val reads only a leading number, so "abc" gives 0 and is refused, while "3x" passes as
        ' 3.
        If Trim(txtCodigoSale.Text) = "" Or Trim(txtCodigoEntra.Text) = "" Or Val(txtCantidadSale.Text) <= 0 Or Val(txtContenido.Text) <= 0 Then
            Mensaje.Mensaje("Debes indicar los dos códigos, la cantidad y el contenido.", "", True, False, True)
            Exit Sub
        End If
        Dim con As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        If Not con.Conexion(cn) Then Exit Sub
        Dim Mvto As New clsMinv.clsMinv
        ' The leaving product's cost is read on the same connection before the transaction starts,
        ' so it is not part of what a rollback undoes.
        Dim Costo As Double = Mvto.SoloDameCosto(txtCodigoSale.Text, cn)
        Dim Trans As SqlClient.SqlTransaction = cn.BeginTransaction
        Try
            Mvto.Inicializa(True, True)
            ' Worked example: 2 leaving packages holding 12 each send 24 as the entering quantity,
            ' 2 as the leaving quantity and 12 as the content, with the codes given entering
            ' first.
            Mvto.Conversion(txtCodigoEntra.Text, txtCodigoSale.Text, Costo, Val(txtCantidadSale.Text) * Val(txtContenido.Text), Val(txtCantidadSale.Text), Val(txtContenido.Text), cn, Trans)
            Trans.Commit()
            Mensaje.Mensaje("Conversión registrada.", "", True, False, True)
            Me.Close()
        Catch ex As Exception
            ' Rollback undoes every write Conversion made on Trans, and the form stays open with
            ' its values so they can be corrected.
            Trans.Rollback()
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        Finally
            ' Finally closes the connection on both the commit path and the error path.
            cn.Close()
        End Try
    End Sub
End Class
