''' <summary>
''' Hosts a chart that plots the population of four states as area series, and lets the user restyle
''' those series with option controls. On Load, the setup routine fills the option combos and builds
''' the series. It then switches each series to an area style, titles the axes, and reruns the
''' option handlers so the chosen values reach the new styles. Each option handler walks every
''' series and writes one style property derived from its control's SelectedIndex or CheckState,
''' ignoring errors. Mouse movement hit-tests the chart, and resizing stretches the title, options
''' box and chart to fill the client area.
''' </summary>
Friend Class GeneralVentas

    Private Sub UserControl_Initialize()
        Me.cmbMarkerType.Items.Add("Circle")
        Me.cmbMarkerType.Items.Add("Square")
        Me.cmbMarkerType.Items.Add("Diamond")
        Me.cmbMarkerType.Items.Add("Triangle")
        Me.cmbMarkerType.Items.Add("Pentagon")
        Me.cmbMarkerType.Items.Add("Hexagon")
        Me.cmbMarkerType.Items.Add("Star")
        Me.cmbMarkerType.SelectedIndex = 0

        Me.cmbTransparency.Items.Add("0")
        Me.cmbTransparency.Items.Add("45")
        Me.cmbTransparency.Items.Add("90")
        Me.cmbTransparency.Items.Add("135")
        Me.cmbTransparency.Items.Add("180")
        Me.cmbTransparency.Items.Add("225")
        Me.cmbTransparency.Items.Add("255")
        ' Index 1 selects 45, so series start with transparency 45 rather than opaque.
        Me.cmbTransparency.SelectedIndex = 1

        Me.cmbLabelAngle.Items.Add("0")
        Me.cmbLabelAngle.Items.Add("45")
        Me.cmbLabelAngle.Items.Add("90")
        Me.cmbLabelAngle.Items.Add("135")
        Me.cmbLabelAngle.Items.Add("180")
        Me.cmbLabelAngle.Items.Add("225")
        Me.cmbLabelAngle.Items.Add("270")
        Me.cmbLabelAngle.Items.Add("315")

        ' Index 1 gives a starting label angle of 45 degrees, matching the item text.
        Me.cmbLabelAngle.SelectedIndex = 1

        Me.ChartControl.Content.Legend.Visible = True
        Me.ChartControl.Content.Legend.HorizontalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendFar
        Me.ChartControl.Content.EnableMarkup = True

        ' This rebuild also resets the legend alignment to NearOutside, so the Far alignment set
        ' just above does not survive.
        Me.AddSeriesCombination()
        Me.ChartControl.Content.Titles.Add("Population by U.S. State")
        Me.ChartControl.Content.Legend.Visible = True

        ' Indices 0 to 3 exist only because AddSeriesCombination has just added exactly four
        ' series. Changing that count means changing these four lines.
        Me.ChartControl.Content.Series(3).Style = New XtremeChartControl.ChartAreaSeriesStyle
        Me.ChartControl.Content.Series(2).Style = New XtremeChartControl.ChartAreaSeriesStyle
        Me.ChartControl.Content.Series(1).Style = New XtremeChartControl.ChartAreaSeriesStyle
        Me.ChartControl.Content.Series(0).Style = New XtremeChartControl.ChartAreaSeriesStyle

        Dim areaDiagram As XtremeChartControl.ChartDiagram2D
        ' The axis titles are set on the diagram that series 0 reports, treated as a 2D diagram.
        areaDiagram = Me.ChartControl.Content.Series(0).Diagram
        areaDiagram.AxisY.Title.Text = "Population Growth (Thousands)"
        areaDiagram.AxisY.Title.Visible = True
        areaDiagram.AxisX.Title.Text = "Decade / Year"
        areaDiagram.AxisX.Title.Visible = True
        areaDiagram.AxisX.Range.SideMargins = False

        ' The SelectedIndex settings above fired their handlers before these styles were created,
        ' so the transparency, label angle and marker type are applied again here.
        Me.cmbTransparency_SelectedIndexChanged(Nothing, Nothing)
        Me.cmbLabelAngle_SelectedIndexChanged(Nothing, Nothing)
        Me.cmbMarkerType_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Public Sub AddSeriesCombination()
        Dim lSeries As XtremeChartControl.ChartSeries

        ' Clearing first means a repeated call rebuilds the same four series instead of appending
        ' duplicates.
        If Me.ChartControl.Content.Series.Count > 0 Then
            Me.ChartControl.Content.Series.DeleteAll()
        End If

        ' Make sure the legend is visible so that the user
        ' can select the series by clicking them.
        Me.ChartControl.Content.Legend.Visible = True
        Me.ChartControl.Content.Legend.HorizontalAlignment = XtremeChartControl.ChartLegendAlignment.xtpChartLegendNearOutside

        ' Each series gets five points, with the year as X and population in thousands as Y,
        ' matching the axis titles set during setup.
        lSeries = Me.ChartControl.Content.Series.Add("New York")
        lSeries.Points.Add(1900, 7268)
        lSeries.Points.Add(1950, 14830)
        lSeries.Points.Add(1990, 17990)
        lSeries.Points.Add(2000, 18976)
        lSeries.Points.Add(2008, 20323)

        lSeries = Me.ChartControl.Content.Series.Add("California")
        lSeries.Points.Add(1900, 1485)
        lSeries.Points.Add(1950, 10586)
        lSeries.Points.Add(1990, 29760)
        lSeries.Points.Add(2000, 33871)
        lSeries.Points.Add(2008, 36756)

        lSeries = Me.ChartControl.Content.Series.Add("Florida")
        lSeries.Points.Add(1900, 528)
        lSeries.Points.Add(1950, 2771)
        lSeries.Points.Add(1990, 12937)
        lSeries.Points.Add(2000, 15982)
        lSeries.Points.Add(2008, 18328)

        lSeries = Me.ChartControl.Content.Series.Add("Texas")
        lSeries.Points.Add(1900, 3048)
        lSeries.Points.Add(1950, 7711)
        lSeries.Points.Add(1990, 14986)
        lSeries.Points.Add(2000, 20851)
        lSeries.Points.Add(2008, 24326)

    End Sub
    Private Sub ChartControl_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxXtremeChartControl._DChartControlEvents_MouseMoveEvent) Handles ChartControl.MouseMoveEvent
        Dim hitTestInfo As XtremeChartControl.ChartElement

        hitTestInfo = Me.ChartControl.HitTest(eventArgs.x, eventArgs.y)
        ' Error trapping starts after HitTest, so only a failing cast is swallowed. When the
        ' element under the cursor is not a series point, seriesPoint stays Nothing and nothing is
        ' printed.
        On Error Resume Next
        Dim seriesPoint As XtremeChartControl.ChartSeriesPoint = CType(hitTestInfo, XtremeChartControl.ChartSeriesPoint)
        If Not seriesPoint Is Nothing Then
            Debug.Print("Point " & seriesPoint(0))
        End If

    End Sub

    Private Sub cmbTransparency_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTransparency.SelectedIndexChanged
        Dim pSeries As XtremeChartControl.ChartSeries

        On Error Resume Next
        For Each pSeries In Me.ChartControl.Content.Series
            ' The index, not the item text, drives the value. For example, index 2 gives 90, and
            ' index 6 gives 270, which the next line caps to 255 to match the last item's label.
            pSeries.Style.Transparency = cmbTransparency.SelectedIndex * 45
            If cmbTransparency.SelectedIndex * 45 > 255 Then pSeries.Style.Transparency = 255
        Next pSeries
    End Sub

    Private Sub chkShowMarkers_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowMarkers.CheckStateChanged
        Dim pSeries As XtremeChartControl.ChartSeries

        On Error Resume Next
        For Each pSeries In Me.ChartControl.Content.Series
            ' The CheckState value is written straight into Visible. Errors are ignored, so a
            ' series whose style has no marker is skipped silently.
            pSeries.Style.Marker.Visible = Me.chkShowMarkers.CheckState
        Next pSeries
    End Sub

    Private Sub chkShowLabels_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowLabels.CheckStateChanged
        Dim pSeries As XtremeChartControl.ChartSeries

        On Error Resume Next
        For Each pSeries In Me.ChartControl.Content.Series
            pSeries.Style.Label.Visible = Me.chkShowLabels.CheckState
        Next pSeries
    End Sub

    Private Sub cmbLabelAngle_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLabelAngle.SelectedIndexChanged
        Dim pSeries As XtremeChartControl.ChartSeries

        On Error Resume Next
        For Each pSeries In Me.ChartControl.Content.Series
            ' Each step of the index adds 45 degrees, so index 7 gives 315, matching the item
            ' text.
            pSeries.Style.Label.Angle = Me.cmbLabelAngle.SelectedIndex * 45
        Next pSeries
    End Sub

    Private Sub cmbMarkerType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbMarkerType.SelectedIndexChanged
        Dim pSeries As XtremeChartControl.ChartSeries

        On Error Resume Next
        For Each pSeries In Me.ChartControl.Content.Series
            ' The raw index is assigned as the marker type, so the item order added during setup
            ' decides which type each name selects. Reordering those items changes the mapping.
            pSeries.Style.Marker.Type = Me.cmbMarkerType.SelectedIndex
        Next pSeries
    End Sub

    Private Sub Area_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        On Error Resume Next
        ' The left margin of the options box is mirrored on the right. For example, a client width
        ' of 800 with Left at 8 gives a width of 784.
        Me.lblTitle.Width = Me.ClientRectangle.Width - 2 * Me.gbOptions.Left
        Me.gbOptions.Width = Me.ClientRectangle.Width - 2 * Me.gbOptions.Left
        ' The chart keeps its position, mirrors its left margin on the right and leaves 8 pixels
        ' below it.
        Me.ChartControl.SetBounds(Me.ChartControl.Left, Me.ChartControl.Top, Me.ClientRectangle.Width - 2 * Me.ChartControl.Left, Me.ClientRectangle.Height - Me.ChartControl.Top - 8)
    End Sub


#Region "Propiedades"
    Public ReadOnly Property hWnd() As Integer
        Get
            ' The handle is narrowed to 32 bits. On a 64-bit process, a handle value outside
            ' Integer range makes ToInt32 throw.
            hWnd = Me.Handle.ToInt32
        End Get
    End Property
    ''' <summary>
    ''' Returns the hosted chart wrapper so outside code can drive the chart directly.
    ''' </summary>
    Public Function GetChartControl() As AxXtremeChartControl.AxChartControl
        Return Me.ChartControl
    End Function
    Private Sub GeneralVentas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All setup runs on Load, so the chart has no series and the combos are empty until the
        ' control is loaded.
        UserControl_Initialize()
    End Sub
#End Region
End Class
