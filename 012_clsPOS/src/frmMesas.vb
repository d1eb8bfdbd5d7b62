' Declares the controls and per-slot state for a Windows Forms window, plus its constructor and
' disposal. The controls are two numbered sets of 24 buttons and 24 labels, picture boxes, panels,
' a tab control, a timer and several buttons. Each control field is declared WithEvents, so event
' handlers can attach to it with Handles clauses. The constructor must call InitializeComponent
' before anything else uses these fields, because that call is what creates them. Two class-level
' arrays hold one sMesas element per index, and Dispose releases the designer's component
' container before the base form cleans up.
Option Strict On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMesas
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from any code in the same assembly, not just this
    ''' form. WithEvents means that assigning a new control to a field moves its Handles-bound
    ''' handlers to that control.
    ''' </summary>
    Friend WithEvents btnM1 As System.Windows.Forms.Button
    Friend WithEvents btnM2 As System.Windows.Forms.Button
    Friend WithEvents btnM3 As System.Windows.Forms.Button
    Friend WithEvents btnM4 As System.Windows.Forms.Button
    Friend WithEvents btnM5 As System.Windows.Forms.Button
    Friend WithEvents btnM6 As System.Windows.Forms.Button
    Friend WithEvents btnM12 As System.Windows.Forms.Button
    Friend WithEvents btnM11 As System.Windows.Forms.Button
    Friend WithEvents btnM10 As System.Windows.Forms.Button
    Friend WithEvents btnM9 As System.Windows.Forms.Button
    Friend WithEvents btnM8 As System.Windows.Forms.Button
    Friend WithEvents btnM7 As System.Windows.Forms.Button
    Friend WithEvents btnM18 As System.Windows.Forms.Button
    Friend WithEvents btnM17 As System.Windows.Forms.Button
    Friend WithEvents btnM16 As System.Windows.Forms.Button
    Friend WithEvents btnM15 As System.Windows.Forms.Button
    Friend WithEvents btnM14 As System.Windows.Forms.Button
    Friend WithEvents btnM13 As System.Windows.Forms.Button
    Friend WithEvents btnM24 As System.Windows.Forms.Button
    Friend WithEvents btnM23 As System.Windows.Forms.Button
    Friend WithEvents btnM22 As System.Windows.Forms.Button
    Friend WithEvents btnM21 As System.Windows.Forms.Button
    Friend WithEvents btnM20 As System.Windows.Forms.Button
    Friend WithEvents btnM19 As System.Windows.Forms.Button
    ''' <summary>
    ''' These two picture boxes are declared next to the first set of 24 buttons. No code in this
    ''' class reads them, so how they are used is decided elsewhere in the form.
    ''' </summary>
    Friend WithEvents picVacia As System.Windows.Forms.PictureBox
    Friend WithEvents picOcupada As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lbl12 As System.Windows.Forms.Label
    Friend WithEvents lbl11 As System.Windows.Forms.Label
    Friend WithEvents lbl10 As System.Windows.Forms.Label
    Friend WithEvents lbl9 As System.Windows.Forms.Label
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents lbl18 As System.Windows.Forms.Label
    Friend WithEvents lbl17 As System.Windows.Forms.Label
    Friend WithEvents lbl16 As System.Windows.Forms.Label
    Friend WithEvents lbl15 As System.Windows.Forms.Label
    Friend WithEvents lbl14 As System.Windows.Forms.Label
    Friend WithEvents lbl13 As System.Windows.Forms.Label
    Friend WithEvents lbl24 As System.Windows.Forms.Label
    Friend WithEvents lbl23 As System.Windows.Forms.Label
    Friend WithEvents lbl22 As System.Windows.Forms.Label
    Friend WithEvents lbl21 As System.Windows.Forms.Label
    Friend WithEvents lbl20 As System.Windows.Forms.Label
    Friend WithEvents lbl19 As System.Windows.Forms.Label
    ''' <summary>
    ''' The tab control and its two pages split the two numbered button sets across separate tabs,
    ''' each set inside its own panel.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents panelMesas As System.Windows.Forms.Panel
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The second set of fields is declared in mixed order, but declaration order has no effect on
    ''' the controls. Only the properties assigned when the form is built decide their layout.
    ''' </summary>
    Friend WithEvents btnBarra1 As System.Windows.Forms.Button
    Friend WithEvents lblBarra24 As System.Windows.Forms.Label
    Friend WithEvents btnBarra14 As System.Windows.Forms.Button
    Friend WithEvents lblBarra12 As System.Windows.Forms.Label
    Friend WithEvents btnBarra2 As System.Windows.Forms.Button
    Friend WithEvents lblBarra11 As System.Windows.Forms.Label
    Friend WithEvents btnBarra13 As System.Windows.Forms.Button
    Friend WithEvents lblBarra23 As System.Windows.Forms.Label
    Friend WithEvents btnBarra15 As System.Windows.Forms.Button
    Friend WithEvents lblBarra13 As System.Windows.Forms.Label
    Friend WithEvents btnBarra3 As System.Windows.Forms.Button
    Friend WithEvents lblBarra10 As System.Windows.Forms.Label
    Friend WithEvents lblBarra1 As System.Windows.Forms.Label
    Friend WithEvents btnBarra12 As System.Windows.Forms.Button
    Friend WithEvents lblBarra22 As System.Windows.Forms.Label
    Friend WithEvents btnBarra16 As System.Windows.Forms.Button
    Friend WithEvents btnBarra24 As System.Windows.Forms.Button
    Friend WithEvents lblBarra14 As System.Windows.Forms.Label
    Friend WithEvents btnBarra4 As System.Windows.Forms.Button
    Friend WithEvents lblBarra9 As System.Windows.Forms.Label
    Friend WithEvents lblBarra2 As System.Windows.Forms.Label
    Friend WithEvents btnBarra11 As System.Windows.Forms.Button
    Friend WithEvents lblBarra21 As System.Windows.Forms.Label
    Friend WithEvents btnBarra17 As System.Windows.Forms.Button
    Friend WithEvents btnBarra23 As System.Windows.Forms.Button
    Friend WithEvents lblBarra15 As System.Windows.Forms.Label
    Friend WithEvents btnBarra5 As System.Windows.Forms.Button
    Friend WithEvents lblBarra8 As System.Windows.Forms.Label
    Friend WithEvents lblBarra3 As System.Windows.Forms.Label
    Friend WithEvents btnBarra10 As System.Windows.Forms.Button
    Friend WithEvents lblBarra20 As System.Windows.Forms.Label
    Friend WithEvents btnBarra18 As System.Windows.Forms.Button
    Friend WithEvents btnBarra22 As System.Windows.Forms.Button
    Friend WithEvents lblBarra16 As System.Windows.Forms.Label
    Friend WithEvents btnBarra6 As System.Windows.Forms.Button
    Friend WithEvents lblBarra7 As System.Windows.Forms.Label
    Friend WithEvents lblBarra4 As System.Windows.Forms.Label
    Friend WithEvents btnBarra9 As System.Windows.Forms.Button
    Friend WithEvents lblBarra19 As System.Windows.Forms.Label
    Friend WithEvents btnBarra19 As System.Windows.Forms.Button
    Friend WithEvents btnBarra21 As System.Windows.Forms.Button
    Friend WithEvents lblBarra17 As System.Windows.Forms.Label
    Friend WithEvents btnBarra7 As System.Windows.Forms.Button
    Friend WithEvents lblBarra6 As System.Windows.Forms.Label
    Friend WithEvents lblBarra5 As System.Windows.Forms.Label
    Friend WithEvents btnBarra8 As System.Windows.Forms.Button
    Friend WithEvents lblBarra18 As System.Windows.Forms.Label
    Friend WithEvents btnBarra20 As System.Windows.Forms.Button
    Friend WithEvents picBarraVacia As System.Windows.Forms.PictureBox
    Friend WithEvents picBarraOcupada As System.Windows.Forms.PictureBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so a handler for it can update these
    ''' controls without marshalling.
    ''' </summary>
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents btnConsulta As System.Windows.Forms.Button
    Friend WithEvents btnCorteY As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnVenta As System.Windows.Forms.Button
    Friend WithEvents btnAbreCajon As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnRetiroSimple As System.Windows.Forms.Button
    Friend WithEvents picTema As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' In Visual Basic the bound 24 is the highest index, not the count, so this array has 25
    ''' elements, indices 0 through 24. That means indices 1 to 24, matching the button suffixes,
    ''' are all in range. A plain Dim at class level is Private to this form.
    ''' </summary>
    Dim Mesas(24) As sMesas
    ''' <summary>
    ''' Same shape as Mesas: 25 elements, indices 0 to 24, kept separately for the second set of
    ''' controls.
    ''' </summary>
    Dim Barra(24) As sMesas

    ''' <summary>
    ''' InitializeComponent creates and configures every control declared above. Any code that runs
    ''' before this call would find those fields still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's Dispose runs even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed objects are
            ' left alone. The Nothing check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form disposes its child controls and window handle, so it has to run on
            ' both the True and the False paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
