' Designer half of a partial Windows Forms class whose fields declare numbered label and button
' controls in pairs that share a suffix, plus three public string fields. The constructor calls
' InitializeComponent before returning, and Dispose releases the component container before
' handing off to the base Form. Handlers for the WithEvents controls can attach through Handles
' clauses on these fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEvento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Calls InitializeComponent first, so any setup it performs is done before a caller reads or
    ''' sets this form's fields.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the
        ' form's own cleanup is never skipped.
        Try
            ' When disposing is False, the call comes from finalization, and the managed container
            ' must not be touched. The Nothing check covers a form where no component was ever
            ' placed in the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form dispose releases the window handle and the child controls, so it runs
            ' on both the managed and the finalizer path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each lblE/btnE field pair with the same number forms one slot. WithEvents means assigning a
    ''' new control to one of these fields moves any Handles-based handlers onto the new instance.
    ''' </summary>
    Friend WithEvents lblE49 As System.Windows.Forms.Label
    Friend WithEvents btnE49 As System.Windows.Forms.Button
    Friend WithEvents lblE48 As System.Windows.Forms.Label
    Friend WithEvents btnE48 As System.Windows.Forms.Button
    Friend WithEvents lblE47 As System.Windows.Forms.Label
    Friend WithEvents btnE47 As System.Windows.Forms.Button
    Friend WithEvents lblE46 As System.Windows.Forms.Label
    Friend WithEvents btnE46 As System.Windows.Forms.Button
    Friend WithEvents lblE45 As System.Windows.Forms.Label
    Friend WithEvents btnE45 As System.Windows.Forms.Button
    Friend WithEvents lblE44 As System.Windows.Forms.Label
    Friend WithEvents btnE44 As System.Windows.Forms.Button
    Friend WithEvents lblE43 As System.Windows.Forms.Label
    Friend WithEvents btnE43 As System.Windows.Forms.Button
    Friend WithEvents lblE42 As System.Windows.Forms.Label
    Friend WithEvents btnE42 As System.Windows.Forms.Button
    Friend WithEvents lblE41 As System.Windows.Forms.Label
    Friend WithEvents btnE41 As System.Windows.Forms.Button
    Friend WithEvents lblE40 As System.Windows.Forms.Label
    Friend WithEvents btnE40 As System.Windows.Forms.Button
    Friend WithEvents lblE39 As System.Windows.Forms.Label
    Friend WithEvents btnE39 As System.Windows.Forms.Button
    Friend WithEvents lblE38 As System.Windows.Forms.Label
    Friend WithEvents btnE38 As System.Windows.Forms.Button
    Friend WithEvents lblE37 As System.Windows.Forms.Label
    Friend WithEvents btnE37 As System.Windows.Forms.Button
    Friend WithEvents lblE36 As System.Windows.Forms.Label
    Friend WithEvents btnE36 As System.Windows.Forms.Button
    Friend WithEvents lblE35 As System.Windows.Forms.Label
    Friend WithEvents btnE35 As System.Windows.Forms.Button
    Friend WithEvents lblE34 As System.Windows.Forms.Label
    Friend WithEvents btnE34 As System.Windows.Forms.Button
    Friend WithEvents lblE33 As System.Windows.Forms.Label
    Friend WithEvents btnE33 As System.Windows.Forms.Button
    Friend WithEvents lblE32 As System.Windows.Forms.Label
    Friend WithEvents btnE32 As System.Windows.Forms.Button
    Friend WithEvents lblE31 As System.Windows.Forms.Label
    Friend WithEvents btnE31 As System.Windows.Forms.Button
    ''' <summary>
    ''' The second run of pairs counts down from 70.
    ''' </summary>
    Friend WithEvents lblE70 As System.Windows.Forms.Label
    Friend WithEvents btnE70 As System.Windows.Forms.Button
    Friend WithEvents lblE69 As System.Windows.Forms.Label
    Friend WithEvents btnE69 As System.Windows.Forms.Button
    Friend WithEvents lblE68 As System.Windows.Forms.Label
    Friend WithEvents btnE68 As System.Windows.Forms.Button
    Friend WithEvents lblE67 As System.Windows.Forms.Label
    Friend WithEvents btnE67 As System.Windows.Forms.Button
    Friend WithEvents lblE66 As System.Windows.Forms.Label
    Friend WithEvents btnE66 As System.Windows.Forms.Button
    Friend WithEvents lblE65 As System.Windows.Forms.Label
    Friend WithEvents btnE65 As System.Windows.Forms.Button
    Friend WithEvents lblE64 As System.Windows.Forms.Label
    Friend WithEvents btnE64 As System.Windows.Forms.Button
    Friend WithEvents lblE63 As System.Windows.Forms.Label
    Friend WithEvents btnE63 As System.Windows.Forms.Button
    Friend WithEvents lblE62 As System.Windows.Forms.Label
    Friend WithEvents btnE62 As System.Windows.Forms.Button
    Friend WithEvents lblE61 As System.Windows.Forms.Label
    Friend WithEvents btnE61 As System.Windows.Forms.Button
    Friend WithEvents lblE60 As System.Windows.Forms.Label
    Friend WithEvents btnE60 As System.Windows.Forms.Button
    Friend WithEvents lblE59 As System.Windows.Forms.Label
    Friend WithEvents btnE59 As System.Windows.Forms.Button
    Friend WithEvents lblE58 As System.Windows.Forms.Label
    Friend WithEvents btnE58 As System.Windows.Forms.Button
    Friend WithEvents lblE57 As System.Windows.Forms.Label

    ''' <summary>
    ''' These three fields are plain public strings, so callers can set them before or after showing
    ''' the form. Precio is held as text, so any arithmetic on it has to parse it first.
    ''' </summary>
    Public Usuario As String
    Public Area As String
    Public Precio As String

End Class
