Imports System.Windows.Forms
Imports Xunit
Imports ZedGraph

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' xUnit builds a new instance for each test, so the constructor clears the saved settings before
''' every test; parallel runs are turned off for the whole assembly because the tests share that
''' settings store and the default forms.
''' </summary>
Public Class MainWindowTests
    ''' <summary>
    ''' The assembly version is expected both in the status text and in the About dialog.
    ''' </summary>
    Private Shared ReadOnly Version As String = GetType(LPM_Interface.LPM_Interface).Assembly.GetName().Version.ToString()

    Public Sub New()
        ForgetSettings()
    End Sub

    ''' <summary>
    ''' Reads a named field of the form as a point list, so a test can check the plotted data
    ''' without opening a chart.
    ''' </summary>
    Private Shared Function Points(ByVal form As LPM_Interface.LPM_Interface, ByVal name As String) As PointPairList
        Return CType(Field(form, name), PointPairList)
    End Function

    ''' <summary>
    ''' The order matters: test mode shows the slider, the slider sets the reading, and only then
    ''' does the run button start the timer.
    ''' </summary>
    Private Shared Sub StartTestMode(ByVal form As LPM_Interface.LPM_Interface, ByVal slider As Integer)
        form._testModeMenu.PerformClick()
        form._trackBar1.Value = slider
        form._runButton.PerformClick()
    End Sub

    ' Logging > StartCSV, with the log file chosen in its dialog.
    Private Shared Function StartLog(ByVal form As LPM_Interface.LPM_Interface, ByVal name As String) As String
        Dim log = TempFile(name)
        ChoosingFile(log, Sub() form._logStartButton.PerformClick())
        Return log
    End Function

    <Fact>
    Public Sub StartRestoresSavedSettingsAndShowsVersion()
        ' The keys are the ones LoadSettings reads; "True" has to be Boolean text because
        ' LoadSettings passes it through CBool.
        SaveSetting(Product(), Section(), Key(5843), "run7")
        SaveSetting(Product(), Section(), Key(5901), "True")
        ' A stored rate of 4800 must come back as the checked 4800 baud item.
        SaveSetting(Product(), Section(), Key(5916), "4800")
        Using form = OpenMain()
            Assert.Equal("run7", form._logFileNameTextBox.Text)
            Assert.True(form._logAutostartMenu.Checked)
            Assert.True(form._baud4800Menu.Checked)
            ' The status text is a resource string followed directly by the version.
            Assert.Equal(App.Text.rcm.Get("c3e8334552b9245458316ccd0ab8a9961") & Version, form._statusLabel1.Text)
            Assert.Equal(Version, form._versionLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TestModeTurnsSliderIntoReadingsOnChosenChannel()
        Using form = OpenMain()
            ' Test mode widens the form to make room for the slider.
            Dim closedWidth = form.Width
            StartTestMode(form, 5)
            Assert.True(form._trackBar1.Visible)
            Assert.True(form.Width > closedWidth)
            Tick(form, 2)
            Assert.Equal("5.000", form._sevenSegmentArray.Value)
            Assert.Equal("5.000", form._milliwattTextBox.Text)
            ' The average is shown with one decimal, while the other readings use three.
            Assert.Equal("5.0", form._avgTextBox.Text)
            Assert.Equal("5.000", form._maxTextBox.Text)

            ' On channel 2 the slider value goes to the auxiliary points, and the main display
            ' reads zero.
            form._channel2Menu.PerformClick()
            form._trackBar1.Value = 5
            Tick(form)
            Assert.Equal("0.000", form._sevenSegmentArray.Value)
            Assert.Equal(5.0, Points(form, "_auxPoints")(0).Y)

            form._channel3Menu.PerformClick()
            form._trackBar1.Value = 5
            Tick(form)
            Assert.Equal("5.000", form._sevenSegmentArray.Value)
            ' On channel 3 both the main display and the auxiliary points take a value from the
            ' same slider setting.
            Assert.Equal(4.0, Points(form, "_auxPoints")(0).Y, 6)
            ' The channel items behave as a radio group, so choosing channel 3 unchecks the other
            ' two.
            Assert.False(form._channel1Menu.Checked Or form._channel2Menu.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub RunButtonTogglesBetweenRunningAndStopped()
        Using form = OpenMain()
            Dim runCaption = form._runButton.Text
            form._runButton.PerformClick()
            Assert.Equal(App.Text.rcm.Get("c0746980f0a4cd0ad921ce2ee0dc4ac43"), form._runButton.Text)
            Assert.True(form._refreshTimer.Enabled)
            ' While running, reset and logging are disabled; the display turns lime green when
            ' running and red when stopped.
            Assert.False(form._resetButton.Enabled Or form._logStartButton.Enabled)
            Assert.Equal(Color.LimeGreen, form._sevenSegmentArray.ColorLight)
            ' Stopping resets the progress bar to 0 from any value.
            form._progressBar1.Value = 40
            form._runButton.PerformClick()
            Assert.Equal(runCaption, form._runButton.Text)
            Assert.False(form._refreshTimer.Enabled)
            Assert.True(form._resetButton.Enabled And form._logStartButton.Enabled)
            Assert.Equal(0, form._progressBar1.Value)
            Assert.Equal(Color.Red, form._sevenSegmentArray.ColorLight)
        End Using
    End Sub

    <Fact>
    Public Sub AverageLeavesOutZeroReadingsAndMaximumHolds()
        Using form = OpenMain()
            StartTestMode(form, 0)
            Tick(form)
            form._trackBar1.Value = 4
            Tick(form)
            form._trackBar1.Value = 2
            Tick(form)
            Assert.Equal("3.0", form._avgTextBox.Text)
            Assert.Equal("4.000", form._maxTextBox.Text)
            Assert.Equal("2.000", form._milliwattTextBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ProgressBarStepsByFiveAndWrapsPastMaximum()
        Using form = OpenMain()
            StartTestMode(form, 1)
            Tick(form)
            Assert.Equal(5, form._progressBar1.Value)
            form._progressBar1.Value = 100
            Tick(form)
            Assert.Equal(0, form._progressBar1.Value)
        End Using
    End Sub

    <Fact>
    Public Sub ResetClearsReadingsAndPlotAndStopsLog()
        Using form = OpenMain()
            Dim log = StartLog(form, "reset.csv")
            StartTestMode(form, 3)
            Tick(form, 6)
            form._runButton.PerformClick()
            form._resetButton.PerformClick()
            Assert.Equal("0.000", form._sevenSegmentArray.Value)
            Assert.Equal("0.000", form._milliwattTextBox.Text)
            Assert.Equal("0.0", form._avgTextBox.Text)
            Assert.Equal("0.000", form._maxTextBox.Text)
            ' Reset also empties the plotted points and puts the slider back to zero.
            Assert.Empty(Points(form, "_dataPoints"))
            Assert.Equal(0, form._trackBar1.Value)
            Assert.False(CBool(Field(form, "_isRecording")))
            Assert.Equal(App.Text.rcm.Get("c92f2dedd43381a1daf7d85d89871a3a0"), form._logStartButton.Text)
            Assert.Equal("0.80;3;0", IO.File.ReadAllLines(log).Last())
        End Using
    End Sub

    <Fact>
    Public Sub CsvLogWritesHeaderThenALinePerIntervalAndClosesOnStop()
        Using form = OpenMain()
            Dim log = StartLog(form, "run.csv")
            ' Starting a log turns the button into its stop caption and copies the file name,
            ' without extension, into the name box.
            Assert.Equal("StopCsv", form._logStartButton.Text)
            Assert.Equal("run", form._logFileNameTextBox.Text)
            StartTestMode(form, 3)
            Tick(form, 10)
            form._runButton.PerformClick()
            form._logStartButton.PerformClick()
            Assert.Equal("StartCSV", form._logStartButton.Text)
            Dim lines = IO.File.ReadAllLines(log)
            ' Two header lines come before the data: the project line and the start time.
            Assert.Equal("Csv file linked with Project run", lines(0))
            Assert.StartsWith("EXPORTATION STARTED AT TIME ", lines(1))
            ' Ten ticks give two lines, at the 5th and 10th ticks, so log lines are written one
            ' second apart: 0.80 and then 1.80.
            Assert.Equal({"0.80;3;0", "1.80;3;0"}, lines.Skip(2))
        End Using
    End Sub

    <Fact>
    Public Sub AutostartLogWaitsForFirstPositiveReading()
        Using form = OpenMain()
            ' Autostart delays logging until the first reading above zero.
            form._logAutostartMenu.PerformClick()
            Assert.True(form._logAutostartMenu.Checked)
            Dim log = StartLog(form, "auto.csv")
            StartTestMode(form, 0)
            Tick(form, 10)
            form._trackBar1.Value = 2
            Tick(form, 6)
            form._trackBar1.Value = 0
            Tick(form, 5)
            form._runButton.PerformClick()
            form._logStartButton.PerformClick()
            ' The ten zero ticks write nothing, and time starts at 0.00 with the first reading of
            ' 2. Lines then follow every fifth tick, and the last line is taken after the reading
            ' has gone back to 0.
            Assert.Equal({"0.00;2;0", "1.00;2;0", "2.00;0;0"}, IO.File.ReadAllLines(log).Skip(2))
        End Using
        Using again = OpenMain()
            ' The autostart choice is saved and restored on the next start.
            Assert.True(again._logAutostartMenu.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub LogFileNameIsSavedAndFollowedByShownChart()
        Using form = OpenMain()
            ' While the chart is visible, its filename label follows every edit of the name box.
            form._logFileNameTextBox.Text = "batch9"
            form._viewChartMenu.PerformClick()
            Dim chart = DefaultChart()
            Assert.Equal("batch9", chart.FilenameLabel.Text)
            form._logFileNameTextBox.Text = "batch10"
            Assert.Equal("batch10", chart.FilenameLabel.Text)
            chart.Hide()
            ' A hidden chart keeps the old name, but the name box value is still what gets saved.
            form._logFileNameTextBox.Text = "batch11"
            Assert.Equal("batch10", chart.FilenameLabel.Text)
            chart.Close()
        End Using
        Using again = OpenMain()
            Assert.Equal("batch11", again._logFileNameTextBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CommPortMenuListsPortsAndChosenPortComesBack()
        ' The expected list comes straight from the serial ports the machine reports.
        Dim ports = My.Computer.Ports.SerialPortNames.ToList()
        Dim port As String
        Using form = OpenMain()
            Dim items = form._commPortMenu.DropDownItems.Cast(Of ToolStripMenuItem)().ToList()
            ' The menu starts with the port names in order; the assertion allows other items after
            ' them.
            Assert.Equal(ports, items.Take(ports.Count).Select(Function(i) i.Text))
            Assert.DoesNotContain(items, Function(i) i.Checked)
            ' On a fresh start no port is checked, and the port manager holds the default port
            ' name from the resources.
            Assert.Equal(App.Text.ResourceStrings.L10n(4635), CType(Field(form, "_commManager"), LPM_Interface.CommMgr).PortName)
            Dim chosen = items(ports.Count - 1)
            port = chosen.Text
            chosen.PerformClick()
            Assert.True(chosen.Checked)
            ' Clicking a port item both checks it and hands that port to the port manager, and the
            ' next start restores both.
            Assert.Equal(port, CType(Field(form, "_commManager"), LPM_Interface.CommMgr).PortName)
        End Using
        Using again = OpenMain()
            Assert.True(again._commPortMenu.DropDownItems.Cast(Of ToolStripMenuItem)().Single(Function(i) i.Checked).Text = port)
            Assert.Equal(port, CType(Field(again, "_commManager"), LPM_Interface.CommMgr).PortName)
        End Using
    End Sub

    <Fact>
    Public Sub BaudItemChecksAloneSetsRateAndIsSaved()
        Using form = OpenMain()
            form._baud2400Menu.PerformClick()
            ' Baud items behave as a group: exactly one is checked, and its text becomes the
            ' manager's rate.
            Assert.Equal({"2400"}, form._baudRateMenu.DropDownItems.Cast(Of ToolStripMenuItem)().Where(Function(i) i.Checked).Select(Function(i) i.Text))
            Assert.Equal("2400", CType(Field(form, "_commManager"), LPM_Interface.CommMgr).BaudRate)
        End Using
        Using again = OpenMain()
            Assert.True(again._baud2400Menu.Checked)
            Assert.Equal("2400", CType(Field(again, "_commManager"), LPM_Interface.CommMgr).BaudRate)
        End Using
    End Sub

    ''' <summary>
    ''' Sends a key straight to the graph control's key handler and reports whether the form marked
    ''' it handled.
    ''' </summary>
    Private Shared Function Press(ByVal form As LPM_Interface.LPM_Interface, ByVal key As Char) As Boolean
        Dim e As New KeyPressEventArgs(key)
        Fire(form._zedGraphControl, "OnKeyPress", e)
        Return e.Handled
    End Function

    <Fact>
    Public Sub ServiceToolsToggleByDayCodeOrShopLabel()
        ' The unlock code is month × day + 1233, so on 4 March it would be 3 × 4 + 1233 = 1245;
        ' Ctrl+B, given as character 2, has to come first.
        Dim code = Format(Now.Month * Now.Day + 1233, "")
        Using form = OpenMain()
            Assert.False(form._shopModeLabel.Visible Or form._versionLabel.Visible Or form._baudRateMenu.Available)
            Press(form, ChrW(2))
            For Each digit In code
                Press(form, digit)
            Next
            ' Service mode shows the shop and version labels and makes the baud menu available.
            Assert.True(form._shopModeLabel.Visible And form._versionLabel.Visible And form._baudRateMenu.Available)

            ' Double-clicking the shop label leaves service mode again.
            Fire(form._shopModeLabel, "OnDoubleClick", EventArgs.Empty)
            Assert.False(form._shopModeLabel.Visible Or form._versionLabel.Visible Or form._baudRateMenu.Available)

            ' Ctrl+B is handled and other keys are not, and an "x" typed after it stops the code
            ' that follows from unlocking.
            Assert.True(Press(form, ChrW(2)))
            Assert.False(Press(form, "x"c))
            For Each digit In code
                Press(form, digit)
            Next
            Assert.False(form._shopModeLabel.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub FileSaveWritesThePlottedPointsUnderTheHeader()
        Using form = OpenMain()
            form._testModeMenu.PerformClick()
            form._channel3Menu.PerformClick()
            form._trackBar1.Value = 5
            ' Three ticks at 0.2 s give times 0.00, 0.20 and 0.40; on channel 3 each saved row
            ' holds the reading and the auxiliary value.
            Tick(form, 3)
            Dim file = TempFile("export.csv")
            ChoosingFile(file, Sub() form._fileSaveMenu.PerformClick())
            Dim lines = IO.File.ReadAllLines(file)
            Assert.Equal("Csv file linked with Project " & form._logFileNameTextBox.Text, lines(0))
            Assert.Equal({"0.00;5;4", "0.20;5;4", "0.40;5;4"}, lines.Skip(2))
            ' Once the plot has been filled past its length, saving writes the points still
            ' plotted, the last of which is at 45.60.
            Tick(form, form.nPoints)
            Dim longer = TempFile("longer.csv")
            ChoosingFile(longer, Sub() form._fileSaveMenu.PerformClick())
            Assert.Equal("45.60;5;4", IO.File.ReadAllLines(longer).Last())
        End Using
    End Sub

    <Fact>
    Public Sub AutoScaleSwitchesBetweenWindowAndFullRange()
        Using form = OpenMain()
            StartTestMode(form, 1)
            Tick(form, 3)
            Dim scale = form._zedGraphControl.GraphPane.XAxis.Scale
            ' With autoscale off the X axis keeps a fixed-width window, here ending at 45.2.
            Assert.Equal(45.2, scale.Max, 6)
            Dim autoScale As ToolStripMenuItem = OpenGraphMenu(form)
            Assert.False(autoScale.Checked)
            ' Autoscale fits the X axis to the data, from 0 to the last time, 0.4.
            autoScale.PerformClick()
            Assert.Equal(0.0, scale.Min, 6)
            Assert.Equal(0.4, scale.Max, 6)
            ' The context menu has to be built again after each click to read the item's new check
            ' state.
            autoScale = OpenGraphMenu(form)
            Assert.True(autoScale.Checked)
            autoScale.PerformClick()
            Assert.Equal(45.2, scale.Max, 6)
        End Using
    End Sub

    ''' <summary>
    ''' Raises the form's context-menu handler with a fresh menu and finds the item the form adds,
    ''' which is tagged "autoscale".
    ''' </summary>
    Private Shared Function OpenGraphMenu(ByVal form As LPM_Interface.LPM_Interface) As ToolStripMenuItem
        Dim menu As New ContextMenuStrip()
        Fire(form, "OnContextMenuOpening", form._zedGraphControl, menu, Point.Empty, ZedGraphControl.ContextMenuObjectState.Background)
        Return menu.Items.OfType(Of ToolStripMenuItem)().Single(Function(i) "autoscale".Equals(i.Tag))
    End Function

    <Fact>
    Public Sub LiveChartPlotsEachSampleWithAverageAndMaximum()
        Using form = OpenMain()
            form._viewChartMenu.PerformClick()
            Dim chart = DefaultChart()
            StartTestMode(form, 2)
            Tick(form, 3)
            form._trackBar1.Value = 6
            Tick(form)
            Dim curves = chart.GraphControl.GraphPane.CurveList
            ' Readings 2, 2, 2 and 6 give a flat average of 3.0 and a maximum of 6 on the live
            ' chart.
            Assert.Equal(4, curves(0).Points.Count)
            Assert.Equal(6.0, curves(0).Points(3).Y)
            Assert.Equal(3.0, curves(1).Points(0).Y)
            Assert.Equal(6.0, curves(2).Points(0).Y)
            chart.Close()
        End Using
    End Sub

    <Fact>
    Public Sub HelpAboutShowsVersionAndClosesWithOk()
        Using form = OpenMain()
            Dim shown As String = Nothing
            ' The callback receives the modal About dialog, reads its version text, and closes it
            ' with OK.
            Answering(Sub(dialog)
                          Dim about = CType(dialog, LPM_Interface.About)
                          shown = about.VersionLabel.Text
                          about.OkButton.PerformClick()
                      End Sub, Sub() form._helpAboutMenu.PerformClick())
            Assert.Equal("Version " & Version, shown)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingSavesPositionStopsLogAndClosesChart()
        ' The form is not in a Using block because closing it is what the test checks.
        Dim form = OpenMain()
        form.Left = 123
        form.Top = 45
        Dim log = StartLog(form, "close.csv")
        StartTestMode(form, 1)
        Tick(form, 6)
        form._viewChartMenu.PerformClick()
        Dim chart = DefaultChart()
        ' Closing saves the window position, stops the log, and hides the chart.
        form.Close()
        Assert.False(chart.Visible)
        ' The log has two header lines plus the single line written at the fifth of the six ticks.
        Assert.Equal(3, IO.File.ReadAllLines(log).Length)
        Using again = OpenMain()
            Assert.Equal(123, again.Left)
            Assert.Equal(45, again.Top)
        End Using
    End Sub

    <Fact>
    Public Sub PortCannotOpenWhileLineSettingsAreHiddenStrings()
        Using form = OpenMain()
            Dim port = CType(Field(form, "_commManager"), LPM_Interface.CommMgr)
            ' With the parity, stop-bit and data-bit values set in LoadSettings the port cannot
            ' open, and reading from a closed port gives an empty string.
            Assert.False(port.OpenPort())
            Assert.False(port.IsOpen)
            Assert.Equal("", port.GetData())
        End Using
    End Sub
End Class
