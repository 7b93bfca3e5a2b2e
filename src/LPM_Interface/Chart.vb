Imports ZedGraph
Imports System.IO
Imports App.Text

Namespace LPM_Interface
Public Class Chart

#Region "Class Variables"
    ''' <summary>
    ''' Holds the last point index after InitChart, ResetChart and PlotmW, but the data row count
    ''' after Load_File, where the last index is m_numPts - 1.
    ''' </summary>
    Private m_numPts As Integer
    Private m_graph As GraphPane
    Private firstSeriesPoints As New PointPairList
    Private averagePoints As New PointPairList
    Private maxPoints As New PointPairList
    Private secondSeriesPoints As New PointPairList
    Private powerCurve As LineItem
    Private averageCurve As LineItem
    Private maxCurve As LineItem
    Private mCurve4 As LineItem
    Private mAvg As TextObj
    Private mMax As TextObj

    Private originalLocationTitle As Point
    Private originalLocationDate As Point
    Private originalClientWidth As Integer
    Private originalClientHeight As Integer
#End Region

#Region "Constructors"

    Public Sub New()
        InitializeComponent()
        AddHandler GraphControl.PointValueEvent, AddressOf GraphControl_PointValueEvent
    End Sub

#End Region

#Region "Properties"
    Public Property [DateTime]() As DateTime
        Get
            ' Reading this needs the label to hold text that converts to a date; the designer's
            ' placeholder text does not.
            Return CType(DateTimeLabel.Text, DateTime)
        End Get
        Set(ByVal Value As DateTime)
            ' "hh" with "tt" gives 12-hour time, so 14:05:09 shows as 02:05:09 PM.
            DateTimeLabel.Text = Format(Value, "yyyy-MM-dd hh:mm:ss tt")
        End Set
    End Property

    Public Property [Filename]() As String
        Get
            Return FilenameLabel.Text
        End Get
        Set(ByVal Value As String)
            FilenameLabel.Text = Value
        End Set
    End Property
#End Region

    Private Sub InitChart()
        ' ZedGraph's own print items then use this same document and its PrintPage handler.
        GraphControl.PrintDocument = PrintDoc

        m_numPts = 225

        ' get a reference to the GraphPane
        m_graph = GraphControl.GraphPane

        m_graph.Chart.Fill = New Fill(Color.Black)
        m_graph.Fill = New Fill(Color.Black)

        ' Ctrl with the left button pans, and the left button alone draws a zoom box.
        GraphControl.PanButtons = MouseButtons.Left
        GraphControl.PanModifierKeys = Keys.Control
        GraphControl.ZoomButtons = MouseButtons.Left
        GraphControl.ZoomModifierKeys = Keys.None

        m_graph.Title.IsVisible = False

        ' X title
        m_graph.XAxis.Title.Text = "                                                     Time (minutes)"
        m_graph.XAxis.Title.Gap = 0.5F
        ' Setting Scale.Max switches MaxAuto off, so the X range stays fixed at 0 to 45 minutes
        ' until PlotmW, PlotRefresh or Load_File sets it again.
        m_graph.XAxis.Scale.Max = 45
        m_graph.XAxis.Scale.MajorStep = 5

        ' Turn on the grids
        m_graph.XAxis.MajorGrid.IsVisible = True
        m_graph.XAxis.MinorGrid.IsVisible = True
        m_graph.XAxis.MajorGrid.DashOn = 5
        m_graph.XAxis.MajorGrid.DashOff = 0.0F
        m_graph.XAxis.MinorGrid.DashOn = 2
        m_graph.XAxis.MinorGrid.DashOff = 2

        ' Y title
        m_graph.YAxis.Title.Text = "Power (uW)"
        m_graph.YAxis.Scale.MaxAuto = True
        m_graph.YAxis.Scale.MinAuto = False
        ' Setting Max after MaxAuto = True switches MaxAuto back off, so the Y axis opens fixed at
        ' 0 to 10 until Load_File or PlotRefresh turns autoscaling on.
        m_graph.YAxis.Scale.Max = 10

        m_graph.YAxis.Scale.Format = "#,##0.0"   'display as float
        ' Without this ZedGraph may divide the labels by a power of ten and show the exponent in
        ' the axis title; 1234.5 is shown as "1,234.5".
        m_graph.YAxis.Scale.MagAuto = False     'no exponent

        ' Turn on the grids
        m_graph.YAxis.MajorGrid.IsVisible = True
        m_graph.YAxis.MinorGrid.IsVisible = True
        m_graph.YAxis.MajorGrid.DashOn = 5
        m_graph.YAxis.MajorGrid.DashOff = 0.0F
        m_graph.YAxis.MinorGrid.DashOn = 2
        m_graph.YAxis.MinorGrid.DashOff = 2

        ' Turn on the LEGEND for the graph
        m_graph.Legend.IsVisible = True
        m_graph.Legend.Fill = New Fill(Color.Transparent)

        ' Fill the series with initial points
        Dim xx As Integer

        ' 0 To 225 is inclusive, giving 226 points at 0.2-minute steps from 0.0 to 45.0, which
        ' matches the X axis maximum of 45.
        For xx = 0 To m_numPts
            firstSeriesPoints.Add(xx / 5, xx)
            secondSeriesPoints.Add(xx / 5, xx)
        Next xx

        ' The AVG and MAX lists must hold exactly two points, because ResetChart and
        ' GraphControl_ZoomEvent index points 0 and 1 directly.
        averagePoints.Add(0, 0)
        averagePoints.Add(m_numPts / 5, 0)

        maxPoints.Add(0, 0)
        maxPoints.Add(m_numPts / 5, 0)

        powerCurve = m_graph.AddCurve("Power (uW)", firstSeriesPoints, Color.Lime, SymbolType.None)

        ' Set the line characteristics of this curve
        powerCurve.Line.Width = 2
        powerCurve.Line.SmoothTension = 0.5F
        powerCurve.Line.IsSmooth = False

        averageCurve = m_graph.AddCurve("AVG", averagePoints, Color.Yellow, SymbolType.None)

        ' Set the line characteristics of this curve
        averageCurve.Line.Width = 2
        averageCurve.Line.Style = Drawing2D.DashStyle.DashDot

        maxCurve = m_graph.AddCurve("MAX", maxPoints, Color.Red, SymbolType.None)

        ' Set the line characteristics of this curve
        maxCurve.Line.Width = 2
        maxCurve.Line.Style = Drawing2D.DashStyle.DashDotDot
        mAvg = New TextObj("000.000", 0, 0)
        mMax = New TextObj("000.000", 0, 0)

        mAvg.Location.CoordinateFrame = CoordType.XChartFractionYScale
        mAvg.Location.AlignH = AlignH.Left
        mAvg.Location.AlignV = AlignV.Bottom

        mAvg.IsClippedToChartRect = True

        mMax.Location.CoordinateFrame = CoordType.XChartFractionYScale
        mMax.Location.AlignH = AlignH.Left
        mMax.Location.AlignV = AlignV.Bottom

        mMax.IsClippedToChartRect = True

        m_graph.GraphObjList.Add(mAvg)
        m_graph.GraphObjList.Add(mMax)

        m_graph.Margin.Top = 20.0
        m_graph.Margin.Bottom = 6.0
        m_graph.Margin.Left = 5.0
        m_graph.Margin.Right = 12.0
        m_graph.Legend.FontSpec.Size = 9

        ' SetLegendLocation and SetColorScheme use mAvg, mMax and averageCurve, so they must run
        ' after those are created above.
        SetLegendLocation(GetSetting(Application.ProductName, "Startup Modes", Me.Name & " Legend Location", "BR"))
        SetColorScheme(GetSetting(Application.ProductName, "Startup Modes", Me.Name & " Color Scheme", "White"))
    End Sub

    Private Sub SetColorScheme(ByVal scheme As String)
        Dim mAvgFontSpec, mMaxFontSpec As FontSpec

        ' ZedGraph font specs are copied before they are changed, and the copies are assigned back
        ' below, so the old spec objects stay unchanged.
        Dim axisFontSpec As FontSpec = New FontSpec(m_graph.XAxis.Scale.FontSpec)
        axisFontSpec.Size = 10
        Dim titleXFontSpec As FontSpec = New FontSpec(m_graph.XAxis.Title.FontSpec)
        titleXFontSpec.Size = 10

        Dim scaleYFontSpec As FontSpec = New FontSpec(m_graph.YAxis.Scale.FontSpec)
        scaleYFontSpec.Size = 10
        Dim titleYFontSpec As FontSpec = New FontSpec(m_graph.YAxis.Title.FontSpec)
        titleYFontSpec.Size = 10

        Dim axisAndTitleColor As Color = New Color()
        Dim majorGridColor As Color = New Color()
        Dim minorGridColor As Color = New Color()

        mAvgFontSpec = New FontSpec(mAvg.FontSpec)
        mAvgFontSpec.Fill.Color = Color.Transparent
        mAvgFontSpec.Border.Color = Color.Transparent
        mAvgFontSpec.Size = 10
        mAvgFontSpec.IsBold = True
        ' Copied after the AVG settings, so the MAX label gets the same transparent fill and
        ' border, size 10 and bold, and only its color is set per scheme.
        mMaxFontSpec = New FontSpec(mAvgFontSpec)

        ' The cases must match the Black and White menu Tags and the saved "Color Scheme" value.
        ' Any other string leaves the axis, tic and grid colors at Color.Empty and leaves both
        ' check marks as they were.
        Select Case scheme
            Case "Black"
                BackColorWhite.Checked = False
                BackColorBlack.Checked = True

                m_graph.Chart.Fill = New Fill(Color.Black)
                m_graph.Fill = New Fill(Color.Black)

                axisAndTitleColor = Color.FromArgb(128, 128, 128)
                majorGridColor = Color.FromArgb(64, 64, 64)
                minorGridColor = Color.FromArgb(32, 32, 32)

                averageCurve.Color = Color.Yellow
                mAvgFontSpec.FontColor = Color.Yellow
                mMaxFontSpec.FontColor = Color.Red
                m_graph.Legend.Border.Color = Color.FromArgb(80, 80, 80)
                m_graph.Legend.FontSpec.FontColor = Color.LightGray

                GraphControl.BackColor = Color.Black

            Case "White"
                BackColorWhite.Checked = True
                BackColorBlack.Checked = False

                m_graph.Chart.Fill = New Fill(Color.White)
                m_graph.Fill = New Fill(Color.White)

                axisAndTitleColor = Color.FromArgb(32, 32, 32)
                majorGridColor = Color.FromArgb(200, 200, 200)
                minorGridColor = Color.FromArgb(208, 208, 208)

                averageCurve.Color = Color.Blue
                mAvgFontSpec.FontColor = Color.Blue
                mMaxFontSpec.FontColor = Color.Red
                m_graph.Legend.Border.Color = Color.DarkGray
                m_graph.Legend.FontSpec.FontColor = Color.Black

                GraphControl.BackColor = Color.White
        End Select

        ' Chart LineBorder
        m_graph.Chart.Border.Color = axisAndTitleColor

        axisFontSpec.FontColor = axisAndTitleColor
        m_graph.XAxis.Scale.FontSpec = axisFontSpec

        titleXFontSpec.FontColor = axisAndTitleColor
        m_graph.XAxis.Title.FontSpec = titleXFontSpec

        titleYFontSpec.FontColor = axisAndTitleColor
        m_graph.YAxis.Title.FontSpec = titleYFontSpec

        scaleYFontSpec.FontColor = axisAndTitleColor
        m_graph.YAxis.Scale.FontSpec = scaleYFontSpec

        m_graph.XAxis.MajorTic.Color = axisAndTitleColor
        m_graph.XAxis.MinorTic.Color = axisAndTitleColor

        m_graph.XAxis.MajorGrid.Color = majorGridColor
        m_graph.XAxis.MinorGrid.Color = minorGridColor

        m_graph.YAxis.MajorTic.Color = axisAndTitleColor
        m_graph.YAxis.MinorTic.Color = axisAndTitleColor

        m_graph.YAxis.MajorGrid.Color = majorGridColor
        m_graph.YAxis.MinorGrid.Color = minorGridColor

        mAvg.FontSpec = mAvgFontSpec
        mMax.FontSpec = mMaxFontSpec

        GraphControl.Invalidate()

    End Sub

    Private Sub ResetChart()

        ' Reset the series to their initial points
        m_numPts = 225

        Dim xx As Integer

        ' Needs at least 226 points in both series, as InitChart leaves them; lists rebuilt by
        ' Load_File or PlotmW may hold fewer.
        For xx = 0 To m_numPts
            firstSeriesPoints(xx).X = (xx / 5)
            firstSeriesPoints(xx).Y = 0
            secondSeriesPoints(xx).X = (xx / 5)
            secondSeriesPoints(xx).Y = 0
        Next xx

        averagePoints(0).X = 0
        averagePoints(0).Y = 0
        averagePoints(1).X = (m_numPts / 5)
        averagePoints(1).Y = 0

        maxPoints(0).X = 0
        maxPoints(0).Y = 0
        maxPoints(1).X = (m_numPts / 5)
        maxPoints(1).Y = 0

        mAvg.IsVisible = False
        mMax.IsVisible = False

        GraphControl.AxisChange()
        GraphControl.Invalidate()

    End Sub

    Private Sub SetAvgText(ByVal val As Double)
        ' Below 100 the value gets three zero-padded decimals, so 7.5 shows as "007.500". From 100
        ' up it gets one decimal and a thousands separator, so 1234.56 shows as "1,234.6".
        If (val < 100) Then
            mAvg.Text = Format(val, "000.000")
        Else
            mAvg.Text = Format(val, "#,##0.0")
        End If
        ' X is a chart fraction, so 0.01 puts the label 1% in from the left edge of the chart
        ' area.
        mAvg.Location.X = 0.01
        mAvg.Location.Y = val
    End Sub

    Private Sub SetMaxText(ByVal val As Double)
        If (val < 100) Then
            mMax.Text = Format(val, "000.000")
        Else
            mMax.Text = Format(val, "#,##0.0")
        End If
        mMax.Location.X = 0.01
        mMax.Location.Y = val
    End Sub

#Region "Plotting"
    Public Sub PlotmW(ByVal points As PointPairList)

        Dim i As Integer

        ' The list must hold at least one point; m_numPts becomes the last index here, not the count.
        m_numPts = points.Count - 1

        firstSeriesPoints.Clear()
        For i = 0 To m_numPts
            firstSeriesPoints.Add(points(i))
        Next i

        ' Adjust the X axis scale
        m_graph.XAxis.Scale.Min = points(0).X
        m_graph.XAxis.Scale.Max = points(m_numPts).X

    End Sub

    Public Sub PlotAvg(ByVal points As PointPairList)
        Dim i As Integer

        averagePoints.Clear()
        For i = 0 To points.Count - 1
            averagePoints.Add(points(i))
        Next i

        ' The label shows the Y of the first point only.
        SetAvgText(points(0).Y)
        mAvg.IsVisible = True
    End Sub

    Public Sub PlotMax(points As PointPairList)
        Dim i As Integer

        maxPoints.Clear()
        For i = 0 To points.Count - 1
            maxPoints.Add(points(i))
        Next i

        SetMaxText(points(0).Y)
        mMax.IsVisible = True
    End Sub

    Public Sub PlotmA(ByVal xVals() As Double, ByVal yVals() As Double, ByVal pAvg As Double, ByVal pMax As Double)

    End Sub

    Public Sub PlotRefresh()

        ' Adjust the X axis scale
        m_graph.XAxis.Scale.Min = firstSeriesPoints(0).X
        m_graph.XAxis.Scale.Max = firstSeriesPoints(m_numPts).X

        ' Keeps at least 0 to 10 on the Y axis for small readings and lets ZedGraph autoscale once
        ' the MAX line reaches 10. maxPoints must not be empty.
        If (maxPoints(0).Y < 10) Then
            m_graph.YAxis.Scale.Max = 10
        Else
            m_graph.YAxis.Scale.MaxAuto = True
        End If

        GraphControl.AxisChange()
        GraphControl.Invalidate()

    End Sub

#End Region

#Region "Load File"

    ''' <summary>
    ''' Returns True only when the user confirms the dialog; on cancel, filename is left as "".
    ''' </summary>
    Private Function GetFilename(ByRef filename As String) As Boolean
        ' initialize the filename to an empty string
        filename = ""

        GetFilename = False

        OpenDialog.Title = "Choose File to Display"
        OpenDialog.Filter = "PRT Files (*.prt)|*.prt|All files (*.*)|*.*"
        OpenDialog.AddExtension = True
        OpenDialog.DefaultExt = "prt"
        OpenDialog.FileName = ""

        ' Show the dialog and get the result
        If (OpenDialog.ShowDialog() = DialogResult.OK) Then

            ' Get the desired filename
            filename = OpenDialog.FileName

            GetFilename = True
        End If

    End Function

    Public Sub Load_File(ByVal fname As String)

        ' This subroutine reads in a data file and plots it

        Dim fi As FileInfo
        Dim line As String
        Dim parts(0 To 10) As String
        Dim FSO As Object
        Dim rowCount As Integer
        Dim srcFile As Object

        Dim power As Double

        ' In OpenTextFile, mode 1 means read-only and True means a missing file is created empty.
        FSO = CreateObject("Scripting.FileSystemObject")

        FilenameLabel.Text = Path.GetFileNameWithoutExtension(fname)

        ' Open the file for reading.
        srcFile = FSO.OpenTextFile(fname, 1, True)

        ' Count the data rows in the file to size the data series

        m_numPts = 0

        ' The first pass only counts rows whose second token is numeric. Header and text lines are
        ' skipped the same way in both passes, so the two counts agree.
        Do Until srcFile.atendofstream

            line = srcFile.readline

            ' parse csv & strip out comma incase thousands separator
            If TextCodec.SplitTokens(line, parts) > 1 Then
                ' parts(1) is the time, parts(2) the power for the plotted series and parts(3) the
                ' second series. Val reads only the leading number and always uses a period as the
                ' decimal point.
                If IsNumeric(parts(1)) Then   'test if entry is numerical or String
                    m_numPts = m_numPts + 1
                End If
            End If

        Loop

        ' close the file...
        srcFile.Close()

        ' A file with no data row leaves the chart as it was.
        If m_numPts = 0 Then Exit Sub

        ' clear the series...
        firstSeriesPoints.Clear()
        ' Clearing all four lists first means a new file never keeps points from the one before.
        ' The AVG and MAX lists are rebuilt with exactly two points below.
        averagePoints.Clear()
        maxPoints.Clear()
        secondSeriesPoints.Clear()

        rowCount = 0

        ' reopen the file...
        srcFile = FSO.OpenTextFile(fname, 1, True)

        ' Read in the data...
        Do Until srcFile.atendofstream

            line = srcFile.readline

            ' parse csv & strip out comma incase thousands separator
            If TextCodec.SplitTokens(line, parts) > 1 Then
                If IsNumeric(parts(1)) Then   'test if entry is numerical or String
                    firstSeriesPoints.Add(Val(parts(1)), Val(parts(2)))
                    secondSeriesPoints.Add(Val(parts(1)), Val(parts(3)))
                    rowCount = rowCount + 1
                End If
            End If

        Loop

        ' close the file...
        srcFile.Close()

        ' Compute the average power and the max power from the data
        Dim powerSum, maxPower As Double
        Dim powerCount, i As Integer
        Dim avgPower As Double

        ' make sure the power array is populated for this record...
        powerSum = 0
        ' Only positive readings are summed and counted. For readings 3.2, 0 and 5.6, maxPower =
        ' 5.6, powerSum = 8.8, powerCount = 2 and avgPower = 4.4.
        maxPower = 0
        powerCount = 0

        For i = 0 To m_numPts - 1

            ' get the power measurement
            power = firstSeriesPoints(i).Y

            ' update the max power
            If (power > maxPower) Then maxPower = power

            ' and sum for the average
            If (power > 0) Then
                powerSum = powerSum + power
                powerCount = powerCount + 1
            End If

        Next i

        ' calculate the average power
        avgPower = powerSum / Math.Max(powerCount, 1)

        ' add the values to a series
        averagePoints.Add(firstSeriesPoints(0).X, avgPower)
        ' After the counting pass m_numPts is the row count, so m_numPts - 1 is the last point.
        averagePoints.Add(firstSeriesPoints(m_numPts - 1).X, avgPower)

        ' show the average power in the TextObj
        SetAvgText(averagePoints(0).Y)
        mAvg.IsVisible = True

        ' add the maximum power to a series
        maxPoints.Add(firstSeriesPoints(0).X, maxPower)
        maxPoints.Add(firstSeriesPoints(m_numPts - 1).X, maxPower)

        ' show the maximum power in the TextObj
        SetMaxText(maxPoints(0).Y)
        mMax.IsVisible = True

        ' show the average power in the textbox
        SetAvgText(avgPower)
        SetMaxText(maxPower)

        ' Adjust the X axis scale
        m_graph.XAxis.Scale.Min = firstSeriesPoints(0).X
        m_graph.XAxis.Scale.Max = firstSeriesPoints(m_numPts - 1).X

        ' Setting Min switches MinAuto off, so power is always drawn from zero.
        m_graph.YAxis.Scale.Min = 0.0F
        m_graph.YAxis.Scale.MaxAuto = True

        ' refresh the graph
        GraphControl.AxisChange()
        GraphControl.Invalidate()

        ' Get the last-write time of the file
        fi = New FileInfo(fname)

        ' The timestamp comes from the file system, not from the data in the file.
        DateTimeLabel.Text = Format(fi.LastWriteTime, "yyyy-MM-dd hh:mm:ss tt")

    End Sub

#End Region

    Private Sub OptionLoad_File_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileLoadMenu.Click

        ' This option plots data into the chart control from a LPM file.

        ' holds the name of the input file as user-specified
        Dim Filename As String = ""

        ' Get the name of a file to use for input/load
        If GetFilename(Filename) Then
            Load_File(Filename)
        End If

    End Sub

    Private Sub Chart_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A minimized form reports a position far off screen, so saving it then would reopen the
        ' window where it cannot be seen.
        If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
            SaveSetting(Application.ProductName, "Startup Modes", Me.Name & " Left", Me.Left)
            SaveSetting(Application.ProductName, "Startup Modes", Me.Name & " Top", Me.Top)
        End If

    End Sub

#Region "Chart"
    Private Sub Chart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Save the original location of the labels so that they can be printed within the border
        ' and title...
        originalLocationTitle = FilenameLabel.Location
        originalLocationDate = DateTimeLabel.Location

        Dim ScreenRectangle As Rectangle

        ' Initialize the form based upon screen and settings information
        ScreenRectangle = Screen.PrimaryScreen.Bounds
        ' GetSetting and SaveSetting keep these in the current user's registry under the product
        ' name. The default centers the form on the primary screen: a 1920-pixel screen and an
        ' 840-pixel form give "540".
        Me.Left = GetSetting(Application.ProductName, "Startup Modes", Me.Name & " Left", CStr((ScreenRectangle.Width - Me.Width) / 2))
        Me.Top = GetSetting(Application.ProductName, "Startup Modes", Me.Name & " Top", CStr((ScreenRectangle.Height - Me.Height) / 2))

        ' Save the current size as the original size for the resize event handler
        originalClientWidth = Me.ClientRectangle.Width
        originalClientHeight = Me.ClientRectangle.Height

        ' Initialize the chart display...
        InitChart()
        ResetChart()

        ' Set up the print document with the correct margins...
        Dim myMargins As New Printing.Margins(20, 20, 20, 20)

        'set the custom margins
        PrintDoc.DefaultPageSettings.Margins = myMargins
        PrintDoc.DefaultPageSettings.Landscape = True

    End Sub

    Private Sub OptionPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintMenu.Click
        ' This subroutine will open the printer setup window.

        PrintChooser.Document = PrintDoc

        If PrintChooser.ShowDialog() = DialogResult.OK Then

            Try
                PrintDoc.Print()

            Catch ex As Exception

                MessageBox.Show(ex.Message)

            End Try

        End If

    End Sub

    Private Sub PrintDoc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PrintDoc.QueryPageSettings
        ' This runs for every page and overrides a portrait choice made in Page Setup.
        e.PageSettings.Landscape = True
    End Sub

    Private Sub PrintDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDoc.PrintPage
        Dim bm As Bitmap
        Dim rect As Rectangle
        Dim rect2 As Rectangle
        Dim rect3 As Rectangle
        Dim pPage As Printing.PageSettings
        bm = New _
         Bitmap(PrintPanel.ClientRectangle.Width, PrintPanel.ClientRectangle.Height)
        PrintPanel.DrawToBitmap(bm, PrintPanel.ClientRectangle)
        ' Left and Top are relative to PrintPanel, so they line up with the panel bitmap only
        ' while these controls stay direct children of PrintPanel.
        rect = New Rectangle(LogoPicture.Left, LogoPicture.Top, LogoPicture.Width, LogoPicture.Height)
        LogoPicture.DrawToBitmap(bm, rect)
        rect2 = New Rectangle(WatermarkPicture.Left, WatermarkPicture.Top, WatermarkPicture.Width, WatermarkPicture.Height)
        WatermarkPicture.DrawToBitmap(bm, rect2)
        rect3 = New Rectangle(TitleLabel.Left, TitleLabel.Top, TitleLabel.Width, TitleLabel.Height)
        TitleLabel.DrawToBitmap(bm, rect3)
        ' Mono's DrawToBitmap leaves out a panel's children, so the graph and labels are drawn too.
        For Each child As Control In New Control() {GraphControl, DateTimeLabel, FilenameLabel}
            child.DrawToBitmap(bm, child.Bounds)
        Next

        pPage = e.PageSettings

        ' This is the printable area in hundredths of an inch: Letter paper (850 x 1100) with 20
        ' margins gives 810 wide and 1060 high.
        Dim NewHeight As Integer = pPage.PaperSize.Height - pPage.Margins.Top - pPage.Margins.Bottom
        Dim NewWidth As Integer = pPage.PaperSize.Width - pPage.Margins.Left - pPage.Margins.Right
        e.Graphics.DrawImage(bm, pPage.Margins.Left, pPage.Margins.Top, NewHeight, NewWidth)
        bm.Dispose()

        e.HasMorePages = False
    End Sub

    Private Sub OptionPageSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageSetupMenu.Click

        ' This subroutine will open the page setup window.
        PageSetupBox.PageSettings = PrintDoc.DefaultPageSettings

        Try

            If PageSetupBox.ShowDialog = DialogResult.OK Then
                PrintDoc.DefaultPageSettings = PageSetupBox.PageSettings
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub OptionPrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewMenu.Click

        ' This subroutine will open the printer preview window.

        PreviewDialog.Document = PrintDoc

        If PreviewDialog.ShowDialog() = DialogResult.OK Then

            Try
                PrintDoc.Print()

            Catch ex As Exception

                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub

    Private Sub OptionLegend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LegendMenu.Click
        ' The item has child entries and toggles its check mark here, so clicking it shows or
        ' hides the legend.
        LegendMenu.Checked = Not LegendMenu.Checked

        If (LegendMenu.Checked) Then
            m_graph.Legend.IsVisible = True
        Else
            m_graph.Legend.IsVisible = False
        End If

        GraphControl.Invalidate()
    End Sub

    Private Sub SetLegendLocation(ByVal position As String)

        m_graph.Legend.Position = LegendPos.Float

        ' The cases must match the menu Tags and the saved "Legend Location" value. Any other
        ' string leaves the legend floating at its previous location. Y is a fraction of the chart
        ' height, so 0.01 is near the top and 0.98 near the bottom.
        Select Case position
            Case "TL"
                m_graph.Legend.Location = New Location(0, 0.01, CoordType.XScaleYChartFraction, AlignH.Left, AlignV.Top)
            Case "TR"
                m_graph.Legend.Location = New Location(1, 0.01, CoordType.XScaleYChartFraction, AlignH.Right, AlignV.Top)
            Case "BL"
                m_graph.Legend.Location = New Location(0, 0.98, CoordType.XScaleYChartFraction, AlignH.Left, AlignV.Bottom)
            Case "BR"
                m_graph.Legend.Location = New Location(1, 0.98, CoordType.XScaleYChartFraction, AlignH.Right, AlignV.Bottom)
        End Select

        GraphControl.Invalidate()
    End Sub

    Private Sub OptionsLegend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LegendTopLeft.Click, LegendTopRight.Click, LegendBottomLeft.Click, LegendBottomRight.Click
        ' sender.Tag is read late-bound; the same tag is applied and then saved for the next
        ' start.
        SetLegendLocation(sender.Tag)

        SaveSetting(Application.ProductName, "Startup Modes", Me.Name & " Legend Location", sender.Tag)

    End Sub

    Private Sub OptionBCBlack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackColorBlack.Click
        SetColorScheme(sender.Tag)

        SaveSetting(Application.ProductName, "Startup Modes", Me.Name & " Color Scheme", sender.Tag)
    End Sub

    Private Sub OptionBCWhite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackColorWhite.Click
        SetColorScheme(sender.Tag)

        SaveSetting(Application.ProductName, "Startup Modes", Me.Name & " Color Scheme", sender.Tag)
    End Sub


#Region "Context Menu"

    Private Sub GraphControl_ContextMenuBuilder(ByVal control As ZedGraph.ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip, ByVal mousePt As System.Drawing.Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState) Handles GraphControl.ContextMenuBuilder

        ' Hide Menu Options which are already dealt with.
        Dim menuItem As ToolStripMenuItem
        For Each menuItem In menuStrip.Items
            ' These are the Tag strings ZedGraph gives its built-in context menu items. The menu
            ' is built again each time it opens, so this runs on every open.
            Select Case menuItem.Tag

                Case "rescale"
                    menuItem.Visible = False
                    menuItem.Enabled = False
                    Exit Select
                Case "unzoom"
                    menuItem.Tag = "unzoom_hidden"
                    menuItem.Visible = False
                    menuItem.Enabled = False
                    Exit Select

                Case "unzoomall"
                    menuItem.Tag = "unzoomall_hidden"
                    menuItem.Visible = False
                    menuItem.Enabled = False
                    Exit Select

                ' Only the caption changes; the item keeps ZedGraph's own click action.
                Case "printPictureDialog"
                    menuItem.Text = "Page Setup..."
                    Exit Select

                Case "set_aspect"
                    menuItem.Enabled = False
                    menuItem.Visible = False
                    Exit Select
            End Select
        Next menuItem

        ' - Print Preview Option
        Dim miPrintPreview As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Print Preview", PrintPreviewMenu.Image, New System.EventHandler(AddressOf ContextMenuPrintPreview))
        miPrintPreview.Name = "Print Preview"
        miPrintPreview.Tag = "print_preview"
        miPrintPreview.Text = "Print Preview..."
        ' The inserts at 4 to 7 assume the default menu already has at least four items; Insert
        ' past the item count throws.
        menuStrip.Items.Insert(4, miPrintPreview)

        ' Print Option
        Dim miPrint As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Print", PrintPreviewMenu.Image, New System.EventHandler(AddressOf ContextMenuPrint))
        miPrint.Name = "Print"
        miPrint.Tag = "unzoomall"
        miPrint.Text = "Print"
        menuStrip.Items.Insert(5, miPrint)

        Dim miSaveAs As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Save As", PrintPreviewMenu.Image, New System.EventHandler(AddressOf ContextMenuSaveAs))
        miSaveAs.Name = "Save As"
        miSaveAs.Tag = "unzoom"
        miSaveAs.Text = "Save As"
        menuStrip.Items.Insert(6, miSaveAs)

        ' sep
        Dim miSeparator As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        menuStrip.Items.Insert(7, miSeparator)

    End Sub

    Private Function CreateOutputFileName() As String
        With SaveDialog
            .FileName = FilenameLabel.Text
            .Title = "Save Chart As"
            .Filter = "Bitmap Files (*.bmp)|*.bmp|EMF Files (*.emf)|*.emf|GIF Files (*.gif)|*.gif|JPEG Files (*.jpg)|*.jpg|PNG Files (*.png)|*.png|TIFF Files (*.tiff)|*.tiff"
            .AddExtension = True
            .DefaultExt = ".bmp"
            .OverwritePrompt = True

            ' "" tells DoSaveAs that the user cancelled.
            If .ShowDialog() <> DialogResult.OK Then
                Return ""
            End If

            CreateOutputFileName = .FileName
        End With
    End Function

    Protected Sub DoSaveAs()
        Dim bmap As Bitmap
        Dim rect As Rectangle
        Dim rect2 As Rectangle
        Dim rect3 As Rectangle
        Dim filename As String = CreateOutputFileName() ' get the desired output file name
        Dim StrExt As String

        If filename = "" Then
            Return
        End If

        bmap = New _
            Bitmap(PrintPanel.ClientRectangle.Width, PrintPanel.ClientRectangle.Height)
        PrintPanel.DrawToBitmap(bmap, PrintPanel.ClientRectangle)
        rect = New Rectangle(LogoPicture.Left, LogoPicture.Top, LogoPicture.Width, LogoPicture.Height)
        LogoPicture.DrawToBitmap(bmap, rect)
        rect2 = New Rectangle(WatermarkPicture.Left, WatermarkPicture.Top, WatermarkPicture.Width, WatermarkPicture.Height)
        WatermarkPicture.DrawToBitmap(bmap, rect2)
        rect3 = New Rectangle(TitleLabel.Left, TitleLabel.Top, TitleLabel.Width, TitleLabel.Height)
        TitleLabel.DrawToBitmap(bmap, rect3)
        ' As in PrintPage, the panel's children are drawn too.
        For Each child As Control In New Control() {GraphControl, DateTimeLabel, FilenameLabel}
            child.DrawToBitmap(bmap, child.Bounds)
        Next

        StrExt = Path.GetExtension(filename).ToLower()

        ' Extensions are compared in lower case, so ".JPG" matches and ".jpeg" matches no case and
        ' no file is written.
        Select Case StrExt
            Case ".bmp"
                bmap.Save(filename, System.Drawing.Imaging.ImageFormat.Bmp)
            Case ".emf"
                bmap.Save(filename, System.Drawing.Imaging.ImageFormat.Emf)
            Case ".gif"
                bmap.Save(filename, System.Drawing.Imaging.ImageFormat.Gif)
            Case ".jpg"
                bmap.Save(filename, System.Drawing.Imaging.ImageFormat.Jpeg)
            Case ".png"
                bmap.Save(filename, System.Drawing.Imaging.ImageFormat.Png)
            Case ".tiff"
                bmap.Save(filename, System.Drawing.Imaging.ImageFormat.Tiff)
        End Select
        bmap.Dispose()

    End Sub

    Protected Sub DoPrintPreview()

        ' This subroutine will open the printer preview window.

        PreviewDialog.Document = PrintDoc

        If PreviewDialog.ShowDialog() = DialogResult.OK Then

            Try
                PrintDoc.Print()

            Catch ex As Exception

                MessageBox.Show(ex.Message)

            End Try
        End If

    End Sub

    Protected Sub DoPrint()

        ' This subroutine will open the printer setup window.

        PrintChooser.Document = PrintDoc

        If PrintChooser.ShowDialog() = DialogResult.OK Then

            Try
                PrintDoc.Print()

            Catch ex As Exception

                MessageBox.Show(ex.Message)

            End Try

        End If

    End Sub

    Private Sub Chart_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub GraphControl_ZoomEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal oldState As ZedGraph.ZoomState, ByVal newState As ZedGraph.ZoomState) Handles GraphControl.ZoomEvent
        Dim xMin As Double
        Dim xMax As Double

        ' GET X RANGE FROM NEW ZOOM STATE
        xMin = m_graph.XAxis.Scale.Min
        xMax = m_graph.XAxis.Scale.Max

        ' SET DIFFERENCE CURVE TO MATCH NEW ZOOM STATE
        ' BY SETTING X VALUES IN SERIES TO NEW X RANGE
        ' ALLOWS ZED GRAPH TO REPLOT AND KEEP TWO CURVES
        ' X IS INDEPENDENT VAR IN ZED GRAPH

        averageCurve(0).X = xMin
        averageCurve(1).X = xMax
        maxCurve(0).X = xMin
        maxCurve(1).X = xMax

        ' REFRESH GRAPH
        GraphControl.Invalidate()

    End Sub

    ''' <summary>
    ''' The text shown for point iPt of a curve: its time and its power, in the axes' units.
    ''' </summary>
    Private Function GraphControl_PointValueEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal pane As ZedGraph.GraphPane, ByVal curve As ZedGraph.CurveItem, ByVal iPt As Integer) As String
        Dim pt As PointPair = curve(iPt)
        Return Format(pt.X, "0.00") & " min, " & Format(pt.Y, "#,##0.000") & " uW"
    End Function

    Private Sub ContextMenuPrintPreview(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DoPrintPreview()
    End Sub

    Private Sub ContextMenuPrint(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DoPrint()
    End Sub

    Private Sub ContextMenuSaveAs(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DoSaveAs()
    End Sub

#End Region


#End Region

End Class
End Namespace
