Imports ZedGraph
Imports App.Text

Namespace LPM_Interface
Partial Public Class LPM_Interface
    Inherits System.Windows.Forms.Form

    'Clear the data points, reset the graph and all values
    Private Sub ResetGraph()
        _dataPoints.Clear()
        _auxPoints.Clear()
        ' _averagePoints and _maxPoints must already hold at least two points, since indexes 0 and
        ' 1 are written directly.
        _averagePoints(0).X = 0
        _averagePoints(0).Y = 0
        _averagePoints(1).X = nPoints / 5
        _averagePoints(1).Y = 0
        _maxPoints(0).X = 0
        _maxPoints(0).Y = 0
        _maxPoints(1).X = nPoints / 5
        _maxPoints(1).Y = 0
        _graphPane.XAxis.Scale.Min = 0
        _graphPane.XAxis.Scale.Max = Int(nPoints / 5)
        _graphPane.YAxis.Scale.Max = 10
        _graphPane.XAxis.Scale.Max = 45
        _zedGraphControl.AxisChange()
        _zedGraphControl.Invalidate()
        _pointIndex = 0
        _primaryReading = 0
        _primaryMinimum = 0
        _primaryAverage = 0
        _primaryMaximum = 0
        _secondaryReading = 0
        _secondaryMinimum = 0
        _secondaryAverage = 0
        _secondaryMaximum = 0
        _secondaryStartValue = 0
        _primaryCount = 0
        _primarySum = 0
        _secondaryCount = 0
        _secondarySum = 0
        _trackBar1.Value = 0
        _sevenSegmentArray.Value = "0.000"
        _elapsedSeconds = 0
        _milliwattTextBox.Text = Format(_primaryReading, "0.000")
        _avgTextBox.Text = Format(_primaryAverage, "0.0")
        _maxTextBox.Text = Format(_primaryMaximum, "0.000")
        ' _elapsedSeconds was just set to 0, so the log interval is measured from the reset.
        _lastLogTime = _elapsedSeconds
        _hasLogStarted = False
    End Sub

    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim screenBounds As Rectangle = Screen.PrimaryScreen.Bounds()
        ' Cuts the form off at the trackbar's left edge, which hides the graph to the right of it.
        Width = _trackBar1.Left     'Width of entire form with graph invisible
        ' Defaults to centring the form; a 1920-pixel screen and a 600-pixel form give 660.
        Left = GetSetting(Application.ProductName, My.Resources.c1f295eea76aa347c3d31394d1b02667d, Name & rcm.Get("c1dc10934edd854b0b7a38a07f8c4a6db"), (screenBounds.Width - Width) / 2)
        Top = GetSetting(Application.ProductName, My.Resources.c1f295eea76aa347c3d31394d1b02667d, Name & rcm.Get("c66c8c24ca96d58fc42818091752eb4ff"), (screenBounds.Height - Height) / 2)
        _statusLabel1.Text = rcm.Get("c3e8334552b9245458316ccd0ab8a9961") & My.Application.Info.Version.ToString
        _versionLabel.Text = My.Application.Info.Version.ToString
        LoadSettings()
        ResetGraph() 'Clear data points
        _isInitialized = False
    End Sub

    Private Sub OnFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A minimized window's Left and Top don't give its normal position, so saving them would
        ' restore it off-screen.
        If WindowState <> FormWindowState.Minimized Then 'Only save the location in normal mode
            SaveSetting(Application.ProductName, My.Resources.c1f295eea76aa347c3d31394d1b02667d, Name & rcm.Get("c1dc10934edd854b0b7a38a07f8c4a6db"), Left)
            SaveSetting(Application.ProductName, My.Resources.c1f295eea76aa347c3d31394d1b02667d, Name & rcm.Get("c66c8c24ca96d58fc42818091752eb4ff"), Top)
        End If
        CSV_Record_Stop()
        _commManager.ClosePort()
        My.Forms.Chart.Close()
    End Sub

    Private Sub OnConnectClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _runButton.Click
        ' Disabled while the port opens or closes, so a second click can't start another toggle.
        _runButton.Enabled() = False
        If _runButton.Text = rcm.Get("c87207b82308cf5e747650ac085870b3e") Then 'Connect to the laser power meter
            If _isRecording Then
                _logStartButton.Text = rcm.Get("c5e608d51b244550f79a31a3e9d9cbcec")
            End If
            _commManager.OpenPort()
            _resetButton.Enabled() = False
            _logStartButton.Enabled() = False
            _runButton.Text = rcm.Get("c0746980f0a4cd0ad921ce2ee0dc4ac43")
            ' The corrupted-message count restarts on each connect.
            _badMessageCount = 0
            ' The start time is only reset when the graph is empty, so reconnecting without a
            ' reset continues the same timeline.
            If _pointIndex = 0 Then
                _recordStartTime = _elapsedSeconds
            End If
            _refreshTimer.Enabled() = True
            _sevenSegmentArray.ColorLight() = Color.LimeGreen
            _statusLabel1.Text = rcm.Get("cca803d7a650b235190d880568e49d0cc")
        Else    'Disconnect from the laser power meter
            _commManager.ClosePort()
            _refreshTimer.Enabled() = False
            _runButton.Text = rcm.Get("c87207b82308cf5e747650ac085870b3e")
            _progressBar1.Value() = 0
            _sevenSegmentArray.ColorLight() = Color.Red
            _statusLabel1.Text = rcm.Get("c7abec77549025230438eead0391cff3d")
            _resetButton.Enabled() = True
            _logStartButton.Enabled() = True
        End If
        _runButton.Enabled() = True
    End Sub

    'Set all variables to 0 and clear the graph.
    Private Sub OnResetClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _resetButton.Click
        ResetGraph() 'Clear the points
        _statusLabel1.Text = rcm.Get("c588247f1ea9e3ab35d347d098d99c926")
        If _isRecording Then
            CSV_Record_Stop()
            _isRecording = False
            _logStartButton.Text = rcm.Get("c92f2dedd43381a1daf7d85d89871a3a0")
            _logStartButton.Enabled() = True
        End If
        _runButton.Enabled = True
    End Sub

    'Add data points to the graph and update the labels
    Private Sub UpdatePlot(ByVal reading, ByVal average, ByVal maximum, ByVal secondReading, ByVal secondAverage, ByVal secondMaximum)
        ' Assumes five points per second, matching a 200 ms timer; point 12 plots at 2.4 s
        ' whatever the real interval is.
        Dim elapsedTime As Double = _pointIndex / 5
        _milliwattTextBox.Text = Format(reading, "0.000")   'Update current power
        'Update average power
        If average < 100 Then
            _avgTextBox.Text = Format(average, "0.0")
        Else
            _avgTextBox.Text = Format(average, "0.000")
        End If
        'Update max power
        _maxTextBox.Text = Format(maximum, "0.000")

        'Update all graphical data 
        _dataPoints.Add(elapsedTime, reading)
        _auxPoints.Add(elapsedTime, secondReading)
        ' The Y axis stays fixed at 10 until a maximum on either channel passes 10.
        If Math.Max(maximum, secondMaximum) > 10 Then
            _graphPane.YAxis.Scale.MaxAuto = True
        End If
        ' The average and max lines are only redrawn while _usesPrimaryChannel is set. Their left
        ' end follows the first data point, and their right end is at least nPoints/5.
        If _usesPrimaryChannel Then
            _averagePoints(0).X = _dataPoints(0).X 'Scroll the graph
            _averagePoints(0).Y = average
            _averagePoints(1).X = Math.Max(nPoints / 5, elapsedTime)
            _averagePoints(1).Y = average
            _maxPoints(0).X = _dataPoints(0).X 'Scroll the graph
            _maxPoints(0).Y = maximum
            _maxPoints(1).X = Math.Max(nPoints / 5, elapsedTime)
            _maxPoints(1).Y = maximum
            UpdateXAxisRange()
        End If

        'Plot the data in the data viewer window
        If My.Forms.Chart.Visible Then
            My.Forms.Chart.PlotmW(_dataPoints)
            My.Forms.Chart.PlotAvg(_averagePoints)
            My.Forms.Chart.PlotMax(_maxPoints)
            My.Forms.Chart.PlotRefresh()
        End If
        _pointIndex += 1
    End Sub

    'Get the power data from the laser power meter, display and store the results.
    Private Sub ProcessSample()
        Dim tokenCount As Integer
        Dim simulatedValue As Single
        Dim reply As String = ""
        Dim currentTime As Double = _elapsedSeconds
        Dim values(10) As String 'Will contain numeric data from reply

        '*********************************************************************
        'Get the data from the laser power meter or a simulation
        '*********************************************************************
        If _testModeMenu.Checked() Then
            simulatedValue = _trackBar1.Value
            If Not _usesSecondaryChannel Then
                _primaryReading = simulatedValue
                _secondaryReading = 0
            ElseIf Not _usesPrimaryChannel Then
                _secondaryReading = simulatedValue
                _primaryReading = 0
            Else
                ' With both channels in use, the secondary is 80% of the slider; a value of 5
                ' gives 4.
                _primaryReading = simulatedValue
                _secondaryReading = simulatedValue * 0.8
            End If
        Else
            reply = _commManager.GetData  'Get message from laser power meter
            ' An empty reply skips the whole sample, but time has already advanced in the tick
            ' handler.
            If String.IsNullOrEmpty(reply) Then    'Make sure we got a valid reply
                _statusLabel1.Text = rcm.Get("c513803bc36a857e6c5557795be6d7e3a")
                Exit Sub
            End If
            '*********************************************************************
            'Parse and check that we received a complete message
            '*********************************************************************
            tokenCount = TextCodec.SplitTokens(reply, values)
            ' A reply with fewer than two tokens counts as corrupted and is dropped, leaving the
            ' statistics and the plot unchanged for this tick.
            If tokenCount < 2 Then 'Make sure we've received a complete message
                _badMessageCount += 1
                _statusLabel1.Text = rcm.Get("c87019742b212a4c9a60fbb2a8b674e73") & Format(reply.Length, "") & rcm.Get("cd6ece8c33531f631f71681065f21103d") & reply & rcm.Get("cf3c3857d4821d25e7788598b159d5641") & Format(_badMessageCount, "")
                Exit Sub
            Else
                _statusLabel1.Text = rcm.Get("ccab31bc5b9fed6f450372de6c818959f") & Format(reply.Length, "") & rcm.Get("cd6ece8c33531f631f71681065f21103d") & reply & rcm.Get("cf3c3857d4821d25e7788598b159d5641") & Format(_badMessageCount, "")
            End If
            '*********************************************************************
            'Examine the data 
            _primaryReading = Val(values(1))
            _secondaryReading = Val(values(2))
            '*********************************************************************
        End If
        _sevenSegmentArray.Value = Format(_primaryReading, "0.000")   'Update the digital display
        'Update the progress bar
        Dim progressValue As Integer = _progressBar1.Value + 5
        ' Steps by 5 and wraps to 0 once the next step would pass Maximum; with Maximum 100 the
        ' bar cycles through 21 positions.
        If progressValue <= _progressBar1.Maximum Then
            _progressBar1.Value = progressValue
        Else
            _progressBar1.Value = 0
        End If
        ' The maximum starts at 0 after a reset, so negative readings never become the maximum.
        If _primaryReading > _primaryMaximum Then
            _primaryMaximum = _primaryReading
        End If
        If _secondaryReading > _secondaryMaximum Then
            _secondaryMaximum = _secondaryReading
        End If
        'Calculate the average power
        If _primaryReading > 0 Then
            _primarySum += _primaryReading
            _primaryCount += 1
            _primaryAverage = _primarySum / _primaryCount
        End If
        If _secondaryReading > 0 Then
            _secondarySum += _secondaryReading
            _secondaryCount += 1
            _secondaryAverage = _secondarySum / _secondaryCount
        End If

        UpdatePlot(_primaryReading, _primaryAverage, _primaryMaximum, _secondaryReading, _secondaryAverage, _secondaryMaximum)
        ' Logging starts with the first positive reading when autostart is on. After that,
        ' _hasLogStarted keeps it going even through zero readings.
        If _isRecording AndAlso (Not _isLogAutostart Or _hasLogStarted Or _primaryReading > 0) Then
            If Not _hasLogStarted Then
                ' Logged times are measured from the first logged sample, not from the start of
                ' recording.
                _recordStartTime = _elapsedSeconds
                _hasLogStarted = True
            End If
            ' Logs at most once per _loggingIntervalUpDown seconds; with 0.2 s ticks and a value of
            ' 1, every fifth sample is logged. The gap is rounded to the millisecond, since summed
            ' ticks drift (ten 0.2 s ticks give 1.9999999999999998).
            If Math.Round(currentTime - _lastLogTime, 3) >= _loggingIntervalUpDown.Value Then
                CSV_Record(currentTime - _recordStartTime, _primaryReading, 0)
                _lastLogTime = currentTime
            End If
        End If
    End Sub

    Private Sub OnSampleTimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _refreshTimer.Tick
        ' Elapsed seconds come from counting ticks, not from a clock: each tick adds
        ' Interval/1000, so a 200 ms interval adds 0.2 s. A late or missed tick makes this drift
        ' from real time.
        _elapsedSeconds += _refreshTimer.Interval / 1000
        ProcessSample()
        ' Blocks the UI thread for 20 ms on every tick.
        Threading.Thread.Sleep(20)  'pause before giving control back to the window manager
    End Sub

    Private Sub OnShowLogClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _viewChartMenu.Click
        My.Forms.Chart.Show()
        ' The viewer is shown before its filename and date are set.
        My.Forms.Chart.Filename = _logFileNameTextBox.Text 'Set the filename initially
        My.Forms.Chart.DateTime = Now()
    End Sub

    Private Sub OnAboutClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _helpAboutMenu.Click
        My.Forms.About.ShowDialog()
    End Sub

    Private Sub OnExitClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _fileExitMenu.Click
        ' Close runs FormClosing first, saving the position and closing the port; End then stops
        ' the process.
        Me.Close()
        End
    End Sub


End Class
End Namespace
