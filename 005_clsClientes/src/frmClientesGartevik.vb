' Declares this partial form's public and private state fields and a constructor that builds its
' controls before anything else uses them.
Imports clsProcedures.Procedimientos
Imports clsConexiones.Conexion
Imports clsClientes.ClientesNegocio
Imports clsReportesCLientes.ReportesCliente
Imports clsCxC.CXC
Imports clsSyncRenreRo.SyncSAPyME

Partial Public Class frmClientesGartevik
#Region "Declaración de Variables"
    Public Editar As Boolean
    Public Ok As Boolean
    Public Clave As String
    Public Tool As Boolean
    Dim VariosDescuentos As Boolean
    Dim CreditoPOS As Boolean
    Dim strFolio As String

#End Region

    ''' <summary>
    ''' InitializeComponent runs first so the form's controls exist before any other code touches
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
