' Restores saved user preferences and builds the live chart. LoadSettings reads the log file name,
' the log-autostart flag and the baud rate from the per-user application settings, using the
' product name as the application key. It then runs ApplySettings and gives the port manager its
' framing values and baud rate. Last, it styles the ZedGraph pane and adds three curves: live
' data, average and maximum. `_graphPane` is taken from the control before any styling, so later
' code that draws on it relies on this method having run first.
Imports System.IO.Ports
Imports System.Timers
Imports System.Security.Permissions
Imports Microsoft.Win32.SafeHandles
Imports System.Windows
Imports ZedGraph
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports App.Text

Namespace LPM_Interface
Partial Public Class LPM_Interface
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls declared WithEvents can have their events bound by Handles clauses; PrintDialog
    ''' lacks it, so it can raise no handled events.
    ''' </summary>
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents LogoBox As System.Windows.Forms.PictureBox
    Friend WithEvents GraphControl As ZedGraph.ZedGraphControl
    Friend PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintJobDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents MarginSetupDialog As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents SecondPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents SecondPrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InputFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ConnectMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlotPanel As System.Windows.Forms.Panel
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaudRateTrackBar As wmControls.wmTrackBar
    Friend WithEvents StartMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnitLabel As System.Windows.Forms.Label

    Private Sub LoadSettings()
        _logFileNameTextBox.Text = GetSetting(Application.ProductName, ResourceStrings.GetString(2944), ResourceStrings.GetString(5843), ResourceStrings.GetString(5866))
        ' The fallback is CStr(False), so a missing key reads as False; a stored value that CBool
        ' cannot parse raises InvalidCastException.
        _isLogAutostart = CBool(GetSetting(Application.ProductName, ResourceStrings.GetString(2944), ResourceStrings.GetString(5901), CStr(False)))
        _BaudRate = GetSetting(Application.ProductName, ResourceStrings.GetString(2944), ResourceStrings.GetString(5916), ResourceStrings.GetString(4515))
        ' Keeps the menu check mark in step with the flag just read.
        _logAutostartMenu.Checked = _isLogAutostart
        ApplySettings()
        ' The framing values are set after ApplySettings, and the baud rate is applied last
        ' through SetBaudRate.
        _commManager.Parity = ResourceStrings.GetString(5933)
        _commManager.StopBits = ResourceStrings.GetString(5942)
        _commManager.DataBits = ResourceStrings.GetString(5949)
        SetBaudRate(_BaudRate)
        _graphPane = _zedGraphControl.GraphPane
        ' Chart.Fill covers the area inside the axes and the pane Fill covers the margins around
        ' it, so both must be set for a fully black background.
        _graphPane.Chart.Fill = New Fill(System.Drawing.Color.Black)
        _graphPane.Fill = New Fill(System.Drawing.Color.Black)
        ' Panning and zooming share the left button and differ only by modifier: Ctrl plus drag
        ' pans, and a plain drag zooms.
        _zedGraphControl.PanButtons = System.Windows.Forms.MouseButtons.Left
        _zedGraphControl.PanModifierKeys = System.Windows.Forms.Keys.Control
        _zedGraphControl.ZoomButtons = System.Windows.Forms.MouseButtons.Left
        _zedGraphControl.ZoomModifierKeys = System.Windows.Forms.Keys.None
        _graphPane.Title.IsVisible = False
        _graphPane.XAxis.Title.Text = ResourceStrings.GetString(2882)
        Dim xTitleFont, yTitleFont, yScaleFont As FontSpec
        Dim axisColor As System.Drawing.Color = System.Drawing.Color.FromArgb(128, 128, 128)
        _graphPane.Chart.Border.Color = axisColor
        ' The FontSpec copy constructor keeps the existing face and style while the colour and
        ' size change.
        xTitleFont = New FontSpec(_graphPane.XAxis.Title.FontSpec)
        xTitleFont.FontColor = axisColor
        xTitleFont.Size = 14.0F
        _graphPane.XAxis.Title.FontSpec = xTitleFont
        ' The X title and X scale labels share one FontSpec object, so a later change to either
        ' shows on both.
        _graphPane.XAxis.Scale.FontSpec = xTitleFont
        ' A zero gap draws the axis title right against the scale labels.
        _graphPane.XAxis.Title.Gap = 0.0F
        _graphPane.YAxis.Title.Text = ResourceStrings.GetString(2915)
        yTitleFont = New FontSpec(_graphPane.YAxis.Title.FontSpec)
        yTitleFont.FontColor = axisColor
        yTitleFont.Size = 14.0F
        _graphPane.YAxis.Title.FontSpec = yTitleFont
        yScaleFont = New FontSpec(_graphPane.YAxis.Scale.FontSpec)
        yScaleFont.FontColor = axisColor
        yScaleFont.Size = 14.0F
        _graphPane.YAxis.Scale.FontSpec = yScaleFont
        ' On black, grey 64 for major lines and grey 32 for minor lines sit below the grey 128
        ' axes, so the grid stays dimmer than the labels.
        Dim majorGridColor As System.Drawing.Color = System.Drawing.Color.FromArgb(64, 64, 64)
        Dim minorGridColor As System.Drawing.Color = System.Drawing.Color.FromArgb(32, 32, 32)
        _graphPane.XAxis.MajorTic.Color = axisColor
        _graphPane.XAxis.MinorTic.Color = axisColor
        _graphPane.XAxis.MajorGrid.IsVisible = True
        _graphPane.XAxis.MinorGrid.IsVisible = True
        _graphPane.XAxis.MajorGrid.Color = majorGridColor
        _graphPane.XAxis.MinorGrid.Color = minorGridColor
        ' The X maximum is fixed at 45 with a label every 5 units, so the X range does not follow
        ' the data.
        _graphPane.XAxis.Scale.Max = 45.0
        _graphPane.XAxis.Scale.MajorStep = 5.0
        ' DashOff of zero draws the major grid solid, while 2-on and 2-off draws the minor grid
        ' dotted.
        _graphPane.XAxis.MajorGrid.DashOn = 5.0F
        _graphPane.XAxis.MajorGrid.DashOff = 0.0F
        _graphPane.XAxis.MinorGrid.DashOn = 2.0F
        _graphPane.XAxis.MinorGrid.DashOff = 2.0F
        _graphPane.YAxis.MajorTic.Color = axisColor
        _graphPane.YAxis.MinorTic.Color = axisColor
        _graphPane.YAxis.MajorGrid.IsVisible = True
        _graphPane.YAxis.MinorGrid.IsVisible = True
        _graphPane.YAxis.MajorGrid.Color = majorGridColor
        _graphPane.YAxis.MinorGrid.Color = minorGridColor
        _graphPane.YAxis.MajorGrid.DashOn = 5.0F
        _graphPane.YAxis.MajorGrid.DashOff = 0.0F
        _graphPane.YAxis.MinorGrid.DashOn = 2.0F
        _graphPane.YAxis.MinorGrid.DashOff = 2.0F
        _graphPane.Legend.IsVisible = False
        ' The top of the Y axis follows the data, while the bottom stays at the set minimum.
        _graphPane.YAxis.Scale.MaxAuto = True
        _graphPane.YAxis.Scale.MinAuto = False
        _graphPane.YAxis.Scale.Format = ResourceStrings.GetString(2920)
        ' With MagAuto off, ZedGraph does not rescale labels by a power of ten, so values appear
        ' in the format given above.
        _graphPane.YAxis.Scale.MagAuto = False
        ' Each of the two guide lines starts as a flat segment at zero, from 0 to nPoints / 5.0.
        ' For example, an nPoints of 225 gives an end at 45, the X maximum.
        _averagePoints.Add(0.0, 0.0)
        _averagePoints.Add(nPoints / 5.0, 0.0)
        _maxPoints.Add(0.0, 0.0)
        _maxPoints.Add(nPoints / 5.0, 0.0)
        ' Curves are added in the order data, average, max, and each curve is bound to its own
        ' point list.
        _dataCurve = _graphPane.AddCurve(ResourceStrings.GetString(2915), _dataPoints, System.Drawing.Color.Lime, SymbolType.None)
        _dataCurve.Line.Width = 2.0F
        _averageCurve = _graphPane.AddCurve(ResourceStrings.GetString(2923), _averagePoints, System.Drawing.Color.Yellow, SymbolType.None)
        _averageCurve.Line.Width = 2.0F
        _averageCurve.Line.Style = DashStyle.DashDot
        _maxCurve = _graphPane.AddCurve(ResourceStrings.GetString(2930), _maxPoints, System.Drawing.Color.Red, SymbolType.None)
        _maxCurve.Line.Width = 2.0F
        _maxCurve.Line.Style = DashStyle.DashDotDot
    End Sub

    ''' <summary>
    ''' Applies the last port (LASTPORT): Update_COM_Ports lists the ports, checks the saved one
    ''' and hands it to the port manager.
    ''' </summary>
    Private Sub ApplySettings()
        Update_COM_Ports()
    End Sub
End Class
End Namespace
