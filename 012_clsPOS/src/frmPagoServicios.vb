''' <summary>
''' Dialog that gathers a service payment's description, price and commission; Avanza events move
''' focus from description to price to the accept button, and accepting copies the values into
''' public fields and sets Ok before closing.
''' </summary>
Public Class frmPagoServicios
    Public Servicio As Double
    Public Comision As Double

    ''' <summary>
    ''' Only btnAceptar sets this True; closing through btnCerrar leaves it and the value fields
    ''' untouched.
    ''' </summary>
    Public Ok As Boolean
    Public Descripcion As String

    Private Sub txtDescripcion_Avanza() Handles txtDescripcion.Avanza
        txtPrecio.Enfoca()
    End Sub

    Private Sub txtDescripcion_Load(sender As System.Object, e As System.EventArgs) Handles txtDescripcion.Load

    End Sub

    Private Sub txtPrecio_Avanza() Handles txtPrecio.Avanza
        btnAceptar.Focus()
    End Sub

    Private Sub txtPrecio_Load(sender As System.Object, e As System.EventArgs) Handles txtPrecio.Load

    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Ok = True
        Servicio = txtPrecio.Valor
        Comision = txtComision.Valor
        Descripcion = txtDescripcion.Texto
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
