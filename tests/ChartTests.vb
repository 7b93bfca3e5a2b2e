Imports Xunit
Imports ZedGraph

''' <summary>
''' Both tests drive the chart only through its menu items and read the result back from the
''' ZedGraph pane; the second test also relies on settings that carry over between Chart instances.
''' </summary>
Public Class ChartTests
    ' A header row, whose time is not a number, then readings 1.2, 0 and 2.5: the average of the
    ' positive ones is 1.85 and the maximum 2.5.
    Private Shared Function DataFile() As String
        Dim file = TempFile("summer.txt")
        IO.File.WriteAllLines(file, {"timeSpowerSaux", "0S1.2S1", "1S0S1", "2S2.5S1"})
        Return file
    End Function

    Private Shared Sub AssertPlotted(ByVal chart As LPM_Interface.Chart)
        Dim curves = chart.GraphControl.GraphPane.CurveList
        ' Curve 0 holds every reading in file order, the zero included, while the header row adds
        ' no point.
        Assert.Equal({1.2, 0.0, 2.5}, Enumerable.Range(0, curves(0).Points.Count).Select(Function(i) curves(0).Points(i).Y))
        ' The average line is flat at (1.2 + 2.5) / 2 = 1.85 because the zero reading is left out.
        Assert.Equal({1.85, 1.85}, {curves(1).Points(0).Y, curves(1).Points(1).Y})
        Assert.Equal({2.5, 2.5}, {curves(2).Points(0).Y, curves(2).Points(1).Y})
        ' The maximum line runs from x = 0 to the last time in the file, 2, rather than to a fixed
        ' window width.
        Assert.Equal({0.0, 2.0}, {curves(2).Points(0).X, curves(2).Points(1).X})
        ' The AVG and MAX labels sit on their lines.
        Dim pane = chart.GraphControl.GraphPane
        ' Drawing an image once makes the pane lay itself out, so that the axis transform and the
        ' label positions below hold screen values.
        pane.GetImage()
        ' Labels use three integer and three decimal digits, so 1.85 reads as 001.850.
        For Each label In {"001.850", "002.500"}
            Dim text = pane.GraphObjList.OfType(Of TextObj)().Single(Function(t) t.Text = label)
            ' The label's screen Y must match the screen Y of its value to one decimal place,
            ' which puts each label on its line.
            Assert.Equal(CDbl(pane.YAxis.Scale.Transform(Val(label))), CDbl(text.Location.Transform(pane).Y), 1)
        Next
        ' The filename label shows the file name without its extension.
        Assert.Equal("summer", chart.FilenameLabel.Text)
    End Sub

    <Fact>
    Public Sub FileLoadAndChartOpenPlotDataWithAverageAndMaximum()
        Dim file = DataFile()
        Using form = OpenMain()
            ' Loading from the main window's File menu opens the default chart and plots the data
            ' there.
            ChoosingFile(file, Sub() form._fileLoadMenu.PerformClick())
            Dim shown = DefaultChart()
            Assert.True(shown.Visible)
            AssertPlotted(shown)
            shown.Close()
        End Using
        Using chart As New LPM_Interface.Chart()
            chart.Show()
            ChoosingFile(file, Sub() chart.FileLoadMenu.PerformClick())
            AssertPlotted(chart)
            ' A file with no data row leaves the chart as it was.
            Dim empty = TempFile("empty.txt")
            IO.File.WriteAllLines(empty, {"timeSpowerSaux"})
            ChoosingFile(empty, Sub() chart.FileLoadMenu.PerformClick())
            ' Three points still means the empty file replaced nothing.
            Assert.Equal(3, chart.GraphControl.GraphPane.CurveList(0).Points.Count)
        End Using
    End Sub

    <Fact>
    Public Sub LegendAndBackgroundTakeEffectAndComeBack()
        Using chart As New LPM_Interface.Chart()
            chart.Show()
            Dim pane = chart.GraphControl.GraphPane
            chart.BackColorWhite.PerformClick()
            chart.LegendTopLeft.PerformClick()
            ' Top-left places the legend at Y 0.01, just inside the top edge of the pane.
            Assert.Equal(0.01, pane.Legend.Location.Y, 6)
            Assert.Equal(AlignH.Left, pane.Legend.Location.AlignH)
            chart.LegendMenu.PerformClick()
            Assert.False(pane.Legend.IsVisible)
            ' The legend menu item toggles, so a second click brings the legend back.
            chart.LegendMenu.PerformClick()
            Assert.True(pane.Legend.IsVisible)
            chart.BackColorBlack.PerformClick()
            Assert.True(chart.BackColorBlack.Checked And Not chart.BackColorWhite.Checked)
            Assert.Equal(Color.Black, chart.GraphControl.BackColor)
        End Using
        ' A new Chart instance shows the last legend position and background, so both choices are
        ' stored and reloaded.
        Using again As New LPM_Interface.Chart()
            again.Show()
            Dim location = again.GraphControl.GraphPane.Legend.Location
            Assert.Equal({0.0, 0.01}, {location.X, location.Y})
            Assert.True(again.BackColorBlack.Checked)
            Assert.Equal(Color.Black, again.GraphControl.BackColor)
        End Using
    End Sub
End Class
