Partial Public Class frmCompraVidrios
    Inherits System.Windows.Forms.Form

    Public Enum famCompras
        OrdenesCompra = 1
        Compras = 2
        DevCompra = 3
    End Enum
    Public Structure Documentos
        Dim Clave As String
        Dim Descripcion As String
    End Structure
    Private Structure RenglonLLeno
        Dim Codigo As String
        Dim Costo As Double
        Dim Cantidad As Double
        Dim PDescto As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        Dim Descripcion As String
    End Structure

#Region "Variables"

#End Region

#Region "Funciones varias"
    ''' <summary>
    ''' Replaces each apostrophe with a space, trims, then keeps the text up to and including the
    ''' first "KG". For example, "VIDRIO 3MM 25 KG CAJA" gives "VIDRIO 3MM 25 KG". Text without
    ''' "KG", including empty input, gives "".
    ''' </summary>
    Private Function QuitaRaros(ByVal Cadena As String) As String
        Dim Letra, NuevaCadena As String
        NuevaCadena = ""
        For i = 1 To Len(Cadena)
            Letra = Mid(Cadena, i, 1)
            If Letra = "'" Then Letra = " "
            NuevaCadena = NuevaCadena & Letra
        Next
        QuitaRaros = Trim(NuevaCadena)
        If InStr(QuitaRaros, "KG") Then
            ' The first "KG" found at position p means keeping p + 1 characters, which ends on the
            ' "G".
            QuitaRaros = Mid(QuitaRaros, 1, InStr(QuitaRaros, "KG") + 1)
            QuitaRaros = Trim(QuitaRaros)
        Else
            QuitaRaros = ""
        End If
    End Function

#End Region

#Region "funciones de Clase"
    Private Sub txtDescto2_Avanza() Handles txtDescto2.Avanza
        ' Advancing goes from discount 2 to discount 3, then on to the reference field.
        txtDescto3.Enfoca()
    End Sub

    Private Sub txtDescto3_Avanza() Handles txtDescto3.Avanza
        txtReferencia.Enfoca()
    End Sub

    Private Sub txtDescto2_txtGotFocus() Handles txtDescto2.txtGotFocus
        ' The value on entry is stored so leaving the field can tell whether it was actually
        ' edited.
        DesctoAnterior2 = txtDescto2.Valor
    End Sub

    Private Sub txtDescto3_txtGotFocus() Handles txtDescto3.txtGotFocus
        DesctoAnterior3 = txtDescto3.Valor
    End Sub

    Private Sub txtDescto2_txtLostFocus() Handles txtDescto2.txtLostFocus
        ' CambiaCostos runs only when the discount differs from its value on entry, so tabbing
        ' through without editing triggers nothing.
        If txtDescto2.Valor <> DesctoAnterior2 Then
            CambiaCostos(True)
        End If
    End Sub

    Private Sub txtDescto3_txtLostFocus() Handles txtDescto3.txtLostFocus
        If txtDescto3.Valor <> DesctoAnterior3 Then
            CambiaCostos(True)
        End If
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub txtProveedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProveedor.Load

    End Sub

    Private Sub btnExtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtras.Click
        Dim FORMA As New clsFacturas.frmExtras
        FORMA.Serie = txtSerie.Texto
        FORMA.Folio = txtFolio.Texto
        FORMA.IDDocto = ID
        FORMA.Tipo = "COMP"
        ' Show is non-modal, so this form stays usable while the extras are open.
        FORMA.Show()
    End Sub

    Private Sub lblAfectoCxP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAfectoCxP.Click
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Con.Conexion(Cnn)
        Dim Sql As String
        Sql = "Select * from cxc where cabeza=1 and "
    End Sub


#End Region
End Class
