''' <summary>
''' Displays one record's values in labels and reports clicks to its host through two events. Each
''' property setter stores its value in a private field, and most setters also refresh a label,
''' formatting dates and amounts. FormaPago and Status both recolor lblForma and lblSaldo and
''' nothing resets those colors, so the result depends on which is set last: Status "T" after a
''' non-"CRED" FormaPago leaves blue, while the reverse order leaves red. Cliente, ID and Indice are
''' stored but not displayed. ID is sent with every click, and Indice is also sent on observation
''' clicks.
''' </summary>
Public Class UserControl1
    Dim auxFecha As Date
    Dim auxFolio As Long
    Dim auxCliente As String
    Dim auxNombreCliente As String
    Dim auxStatus As String
    Dim auxTotal As Double
    Dim auxSaldo As Double
    Dim auxID As Long
    Dim auxObs As String
    Dim auxFormaPago As String
    Dim auxIndice As Long
    Public Event btnClick(ByVal Tag As Long)
    Public Event lblClick(ByVal Tag As Long, ByVal Indice As Long)
    Property Fecha() As Date
        Get
            Return auxFecha
        End Get
        Set(ByVal value As Date)
            auxFecha = value
            Me.lblFecha.Text = Format(auxFecha, "dd/MMM/yy")
        End Set
    End Property
    Property Folio() As Long
        Get
            Return auxFolio
        End Get
        Set(ByVal value As Long)
            auxFolio = value
            Me.lblFolio.Text = auxFolio
        End Set
    End Property
    Property ID() As Long
        Get
            Return auxID
        End Get
        Set(ByVal value As Long)
            auxID = value
        End Set
    End Property
    Property Indice() As Long
        Get
            Return auxIndice
        End Get
        Set(ByVal value As Long)
            auxIndice = value
        End Set
    End Property
    Property Cliente() As String
        Get
            Return auxCliente
        End Get
        Set(ByVal value As String)
            auxCliente = value
        End Set
    End Property
    Property FormaPago() As String
        Get
            Return auxFormaPago
        End Get
        Set(ByVal value As String)
            auxFormaPago = value
            ' Any payment value other than exactly "CRED" paints both labels red. The colors are
            ' never restored, so reusing the control keeps earlier red.
            If auxFormaPago <> "CRED" Then
                Me.lblForma.ForeColor = Color.Red
                Me.lblSaldo.ForeColor = Color.Red
            End If
        End Set

    End Property
    Property Observaciones() As String
        Get
            Return auxObs
        End Get
        Set(ByVal value As String)
            auxObs = value
            Me.lblObs.Text = auxObs
        End Set
    End Property

    Property Status() As String
        Get
            Return auxStatus
        End Get
        Set(ByVal value As String)
            auxStatus = value
            ' The comparisons are exact and use binary compare by default. Any other code leaves
            ' the text and colors as they were.
            If auxStatus = "A" Then
                Me.lblForma.ForeColor = Color.Red
                Me.lblSaldo.ForeColor = Color.Red
            ElseIf auxStatus = "T" Then
                Me.lblForma.ForeColor = Color.Blue
                Me.lblSaldo.ForeColor = Color.Blue
                Me.lblForma.Text = "Abono:"
            ElseIf auxStatus = "P" Then
                Me.lblForma.Text = "Abono:"
            End If
        End Set
    End Property
    Property NombreCliente() As String
        Get
            Return auxNombreCliente
        End Get
        Set(ByVal value As String)
            auxNombreCliente = value
            Me.lblCliente.Text = auxNombreCliente
        End Set
    End Property
    Property Total() As Double
        Get
            Return auxTotal
        End Get
        Set(ByVal value As Double)
            auxTotal = value
            ' Formatting goes through the current culture, so 1234.5 shows as "1,234.50" with
            ' comma-and-dot separators.
            Me.lblTotal.Text = Format(auxTotal, "#,##0.00")
        End Set
    End Property
    Property Saldo() As Double
        Get
            Return auxSaldo
        End Get
        Set(ByVal value As Double)
            auxSaldo = value
            Me.lblSaldo.Text = Format(auxSaldo, "#,##0.00")
        End Set
    End Property
    ''' <summary>
    ''' The handler takes no parameters, which VB's relaxed delegate conversion permits for Click.
    ''' </summary>
    Private Sub btnOk_Click() Handles btnOk.Click
        RaiseEvent btnClick(auxID)
    End Sub

    Private Sub lblObs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblObs.Click
        RaiseEvent lblClick(auxID, auxIndice)
    End Sub
End Class
