''' <summary>
''' Displays one order's data in labels and reports clicks back to its host through two events.
''' Setting Fecha, Folio, NombreCliente, Total, Saldo or Observaciones stores the value and updates
''' its label at once, while ID, Indice, Cliente and Status are only stored. The host must set ID
''' and Indice before a click, because clicking btnOk raises btnClick with ID and clicking lblObs
''' raises lblClick with ID and Indice. FormaPago turns two labels red when it is anything other
''' than "CRED".
''' </summary>
Public Class UserControl1
    Public Event btnClick(ByVal Tag As Long)
    Public Event lblClick(ByVal Tag As Long, ByVal Indice As Long)

    Private auxFecha As Date
    Private auxFolio As Long
    Private auxCliente As String
    Private auxNombreCliente As String
    Private auxRepartidor As String
    Private auxStatus As String
    Private auxTotal As Double
    Private auxSaldo As Double
    Private auxID As Long
    Private auxObs As String
    Private auxFormaPago As String
    Private auxIndice As Long


    Public Property Fecha() As Date
        Get
            Return auxFecha
        End Get
        Set(value As Date)
            auxFecha = value
            ' The format gives a two-digit day, the month's abbreviated name in the current
            ' culture and a two-digit year.
            Me.lblFecha.Text = Format(auxFecha, "dd/MMM/yy")

        End Set
    End Property
    Public Property Folio() As Long
        Get
            Return auxFolio
        End Get
        Set(value As Long)
            auxFolio = value
            ' The Long is converted implicitly to text for the label.
            Me.lblFolio.Text = auxFolio
        End Set
    End Property
    ''' <summary> Identificador único para el pedido </summary>
    Public Property ID() As Long
        Get
            Return auxID
        End Get
        Set(value As Long)
            auxID = value
        End Set
    End Property

    Public Property Indice() As Long
        Get
            Return auxIndice
        End Get
        Set(value As Long)
            auxIndice = value

        End Set
    End Property

    Public Property Cliente() As String
        Get
            Return auxCliente
        End Get
        Set(value As String)
            auxCliente = value
        End Set
    End Property

    Public Property FormaPago() As String
        Get
            Return auxFormaPago
        End Get
        Set(value As String)
            auxFormaPago = value
            ' Any value other than exactly "CRED", including Nothing, makes both labels red;
            ' "CRED" leaves their current colors unchanged.
            If auxFormaPago <> "CRED" Then

                lblForma.ForeColor = System.Drawing.Color.Red
                lblSaldo.ForeColor = System.Drawing.Color.Red
            End If
        End Set
    End Property


    Public Property Observaciones() As String
        Get
            Return auxObs
        End Get
        Set(value As String)
            auxObs = value
            Me.lblObs.Text = auxObs
        End Set
    End Property

    Public Property Status() As String
        Get
            Return auxStatus
        End Get
        Set(value As String)
            auxStatus = value
        End Set
    End Property

    Public Property NombreCliente() As String
        Get
            Return auxNombreCliente
        End Get
        Set(value As String)
            auxNombreCliente = value
            Me.lblCliente.Text = auxNombreCliente
        End Set
    End Property

    Public Property Total() As Double
        Get
            Return auxTotal
        End Get
        Set(value As Double)
            auxTotal = value
            ' The format groups thousands and keeps two decimals, so 1234.5 shows as 1,234.50,
            ' with separators set by the current culture.
            Me.lblTotal.Text = Format(auxTotal, "#,##0.00")
        End Set
    End Property

    Public Property Saldo() As Double
        Get
            Return auxSaldo
        End Get
        Set(value As Double)
            auxSaldo = value
            Me.lblSaldo.Text = Format(auxSaldo, "#,##0.00")
        End Set
    End Property

    Private Sub btnOk_Click() Handles btnOk.Click
        RaiseEvent btnClick(Me.auxID)
    End Sub

 
    ''' <summary>
    ''' Despite its name, this handler is wired to lblObs.
    ''' </summary>
    Private Sub lblRepartidor_Click(sender As Object, e As EventArgs) Handles lblObs.Click
        RaiseEvent lblClick(auxID, auxIndice)
    End Sub


End Class
