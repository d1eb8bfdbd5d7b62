' Designer-managed half of a Windows Forms class: it declares public flags and a key string that
' other code can read or set, private flags, a folio string, and the component container that
' disposal releases.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmClientes40Sucursal
    Inherits System.Windows.Forms.Form

    Public Editar, Ok As Boolean
    Public Clave As String
    Public Tool As Boolean
    Private VariosDescuentos As Boolean
    Private CreditoPOS As Boolean
    Private strFolio As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed even if releasing the
        ' component container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label30 As System.Windows.Forms.Label

End Class
