Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GeneralVentas
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GeneralVentas))
        Me.cmbTransparency = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbMarkerType = New System.Windows.Forms.ComboBox()
        Me.ChartControl = New AxXtremeChartControl.AxChartControl()
        Me.chkShowLabels = New System.Windows.Forms.CheckBox()
        Me.cmbLabelAngle = New System.Windows.Forms.ComboBox()
        Me.chkShowMarkers = New System.Windows.Forms.CheckBox()
        Me.gbOptions = New System.Windows.Forms.GroupBox()
        Me.lblTransparency = New System.Windows.Forms.Label()
        Me.lblMarkerType = New System.Windows.Forms.Label()
        Me.lblLabelAngle = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        CType(Me.ChartControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbTransparency
        '
        Me.cmbTransparency.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTransparency.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTransparency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTransparency.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTransparency.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTransparency.Location = New System.Drawing.Point(96, 44)
        Me.cmbTransparency.Name = "cmbTransparency"
        Me.cmbTransparency.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTransparency.Size = New System.Drawing.Size(161, 22)
        Me.cmbTransparency.TabIndex = 5
        '
        'ToolTip1
        '
        '
        'cmbMarkerType
        '
        Me.cmbMarkerType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMarkerType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMarkerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMarkerType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMarkerType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMarkerType.Location = New System.Drawing.Point(96, 20)
        Me.cmbMarkerType.Name = "cmbMarkerType"
        Me.cmbMarkerType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMarkerType.Size = New System.Drawing.Size(161, 22)
        Me.cmbMarkerType.TabIndex = 4
        '
        'ChartControl
        '
        Me.ChartControl.Enabled = True
        Me.ChartControl.Location = New System.Drawing.Point(155, 183)
        Me.ChartControl.Name = "ChartControl"
        Me.ChartControl.OcxState = CType(resources.GetObject("ChartControl.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ChartControl.Size = New System.Drawing.Size(521, 409)
        Me.ChartControl.TabIndex = 12
        '
        'chkShowLabels
        '
        Me.chkShowLabels.BackColor = System.Drawing.SystemColors.Window
        Me.chkShowLabels.Checked = True
        Me.chkShowLabels.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowLabels.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowLabels.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowLabels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowLabels.Location = New System.Drawing.Point(280, 24)
        Me.chkShowLabels.Name = "chkShowLabels"
        Me.chkShowLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowLabels.Size = New System.Drawing.Size(97, 17)
        Me.chkShowLabels.TabIndex = 3
        Me.chkShowLabels.Text = "Show Labels"
        Me.chkShowLabels.UseVisualStyleBackColor = False
        '
        'cmbLabelAngle
        '
        Me.cmbLabelAngle.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLabelAngle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbLabelAngle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLabelAngle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLabelAngle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLabelAngle.Location = New System.Drawing.Point(352, 44)
        Me.cmbLabelAngle.Name = "cmbLabelAngle"
        Me.cmbLabelAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLabelAngle.Size = New System.Drawing.Size(137, 22)
        Me.cmbLabelAngle.TabIndex = 2
        '
        'chkShowMarkers
        '
        Me.chkShowMarkers.BackColor = System.Drawing.SystemColors.Window
        Me.chkShowMarkers.Checked = True
        Me.chkShowMarkers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowMarkers.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowMarkers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowMarkers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowMarkers.Location = New System.Drawing.Point(376, 24)
        Me.chkShowMarkers.Name = "chkShowMarkers"
        Me.chkShowMarkers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowMarkers.Size = New System.Drawing.Size(97, 17)
        Me.chkShowMarkers.TabIndex = 1
        Me.chkShowMarkers.Text = "Show Markers"
        Me.chkShowMarkers.UseVisualStyleBackColor = False
        '
        'gbOptions
        '
        Me.gbOptions.BackColor = System.Drawing.SystemColors.Window
        Me.gbOptions.Controls.Add(Me.cmbTransparency)
        Me.gbOptions.Controls.Add(Me.cmbMarkerType)
        Me.gbOptions.Controls.Add(Me.chkShowLabels)
        Me.gbOptions.Controls.Add(Me.cmbLabelAngle)
        Me.gbOptions.Controls.Add(Me.chkShowMarkers)
        Me.gbOptions.Controls.Add(Me.lblTransparency)
        Me.gbOptions.Controls.Add(Me.lblMarkerType)
        Me.gbOptions.Controls.Add(Me.lblLabelAngle)
        Me.gbOptions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbOptions.Location = New System.Drawing.Point(155, 95)
        Me.gbOptions.Name = "gbOptions"
        Me.gbOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.gbOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbOptions.Size = New System.Drawing.Size(521, 81)
        Me.gbOptions.TabIndex = 11
        Me.gbOptions.TabStop = False
        Me.gbOptions.Text = "Options"
        '
        'lblTransparency
        '
        Me.lblTransparency.BackColor = System.Drawing.SystemColors.Window
        Me.lblTransparency.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTransparency.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransparency.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTransparency.Location = New System.Drawing.Point(16, 48)
        Me.lblTransparency.Name = "lblTransparency"
        Me.lblTransparency.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTransparency.Size = New System.Drawing.Size(81, 17)
        Me.lblTransparency.TabIndex = 8
        Me.lblTransparency.Text = "Transparency:"
        '
        'lblMarkerType
        '
        Me.lblMarkerType.BackColor = System.Drawing.SystemColors.Window
        Me.lblMarkerType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMarkerType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMarkerType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMarkerType.Location = New System.Drawing.Point(16, 24)
        Me.lblMarkerType.Name = "lblMarkerType"
        Me.lblMarkerType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMarkerType.Size = New System.Drawing.Size(81, 17)
        Me.lblMarkerType.TabIndex = 7
        Me.lblMarkerType.Text = "Marker Type:"
        '
        'lblLabelAngle
        '
        Me.lblLabelAngle.BackColor = System.Drawing.SystemColors.Window
        Me.lblLabelAngle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLabelAngle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabelAngle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLabelAngle.Location = New System.Drawing.Point(280, 48)
        Me.lblLabelAngle.Name = "lblLabelAngle"
        Me.lblLabelAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLabelAngle.Size = New System.Drawing.Size(81, 17)
        Me.lblLabelAngle.TabIndex = 6
        Me.lblLabelAngle.Text = "Label Angle:"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Window
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(155, 47)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(521, 41)
        Me.lblTitle.TabIndex = 13
        Me.lblTitle.Text = "Area Style"
        '
        'GeneralVentas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ChartControl)
        Me.Controls.Add(Me.gbOptions)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "GeneralVentas"
        Me.Size = New System.Drawing.Size(830, 638)
        CType(Me.ChartControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbTransparency As System.Windows.Forms.ComboBox
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    Friend WithEvents cmbMarkerType As System.Windows.Forms.ComboBox
    Friend WithEvents ChartControl As AxXtremeChartControl.AxChartControl
    Friend WithEvents chkShowLabels As System.Windows.Forms.CheckBox
    Friend WithEvents cmbLabelAngle As System.Windows.Forms.ComboBox
    Friend WithEvents chkShowMarkers As System.Windows.Forms.CheckBox
    Friend WithEvents gbOptions As System.Windows.Forms.GroupBox
    Friend WithEvents lblTransparency As System.Windows.Forms.Label
    Friend WithEvents lblMarkerType As System.Windows.Forms.Label
    Friend WithEvents lblLabelAngle As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label

End Class
