' Declares the controls of a Windows Forms window built from two sets of 24 numbered buttons, each
' paired with a label of the same number: btnM/lbl and btnBarra/lblBarra. Each set also has two
' picture boxes (picVacia/picOcupada and picBarraVacia/picBarraOcupada), and the form adds panels,
' a TabControl with two pages, several action buttons, the picture box picTema and the timer
' tmrRefresh. The constructor builds the controls through InitializeComponent, and Dispose
' releases the components container before the base form is disposed. The only state that is not a
' control is Mesas and Barra, two 25-slot arrays of sMesas.
Option Explicit On
Option Infer Off

Imports System.Drawing.Color
Imports Newtonsoft.Json
Imports System.IO.Ports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMesas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run before any code touches the WithEvents fields, because until
    ''' then they are Nothing and any access to them would throw a NullReferenceException.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' The check skips the container when Dispose is reached from finalization (disposing
            ' False) or when no components were ever created, so components.Dispose is never
            ' called on Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose runs last so that it handles the form's own window and child
            ' controls after the container has released its components.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets a method with a Handles clause on btnM1 through btnM24 receive their events.
    ''' The number in each button name matches the lbl label with the same number.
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
    ''' <summary>
    ''' The fields are declared in groups of six with each group in descending order; the order of
    ''' field declarations has no effect on layout or tab order.
    ''' </summary>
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
    ''' picVacia and picOcupada are the picture boxes for the btnM set, and picBarraVacia and
    ''' picBarraOcupada further down are their counterparts for the btnBarra set.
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
    ''' TabControl1 holds TabPage1 and TabPage2, and panelMesas and Panel2 are declared next to
    ''' them.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents panelMesas As System.Windows.Forms.Panel
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The btnBarra and lblBarra fields are interleaved in no numeric order, yet each number from 1
    ''' to 24 appears exactly once for buttons and once for labels.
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
    ''' A Windows Forms Timer raises Tick on the UI thread, so a handler on tmrRefresh can update
    ''' these controls directly without marshaling.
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
    ''' VB array bounds are inclusive, so Mesas(24) has 25 elements with indices 0 through 24, and
    ''' the numbers 1 to 24 in the btnM names fit within that range.
    ''' </summary>
    Dim Mesas(24) As sMesas
    ''' <summary>
    ''' Barra has the same bounds as Mesas, also 25 elements with indices 0 to 24, and lines up with
    ''' the btnBarra numbers 1 to 24 in the same way.
    ''' </summary>
    Dim Barra(24) As sMesas

End Class
