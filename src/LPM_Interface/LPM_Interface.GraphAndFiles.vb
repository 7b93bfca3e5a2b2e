' Loads measurement files into a ZedGraph plot, exports the plotted view as an image, and handles
' the form's serial baud-rate menu and a keyboard sequence that shows or hides extra tools.
' LoadData reads a text file into the shared point lists `_dataPoints`, `_auxPoints`,
' `_averagePoints` and `_maxPoints` and sets the axes. UpdateXAxisRange later reads those lists
' together with `nPoints` and `_fullRange`, which the context-menu Auto Scale item flips through
' ToggleFullRange. DoSaveAs gets a path from ShowSaveDialog and composes two panels into one
' bitmap. SetToolsVisible is reached from either the key sequence in OnKeyPress or a double-click
' on `_shopModeLabel`.
#Region "Imports"
Imports System.IO
Imports ZedGraph
Imports App.Text
#End Region

Namespace LPM_Interface


    Partial Public Class LPM_Interface
        Inherits System.Windows.Forms.Form
#Region "Member Variables"

#End Region

#Region " Controls "

#End Region

#Region "Serial Port Communications Functions"

#Region " Implementation of Menu Bar "

        ''' <summary>
        ''' Checks only the menu item whose text equals the rate and unchecks all others, so the
        ''' menu shows a single selection. It stores the rate with SaveSetting so it persists, then
        ''' applies it to `_commManager`.
        ''' </summary>
        Private Sub SetBaudRate(ByVal rate As String)
            For Each item As Object In _baudRateMenu.DropDownItems
                If item.Text = rate Then
                    item.Checked = True
                Else
                    item.Checked = False
                End If
            Next
            _BaudRate = rate
            SaveSetting(Application.ProductName, ResourceStrings.GetString(2944), ResourceStrings.GetString(5916), _BaudRate)
            ' Close the current port, if it is open
            If _commManager.IsOpen Then
                ' An open port is closed and reopened so the new rate takes effect at once; a
                ' closed port just gets the rate for its next open.
                _commManager.ClosePort()
                _commManager.BaudRate = Me._BaudRate
                _commManager.OpenPort()
            Else
                _commManager.BaudRate = Me._BaudRate
            End If
        End Sub

#End Region

#Region " Port Sellection Call Back Functions "

        '*****************************************************************************
        '* Common Call Back functions for validating and formating sellected options *
        '*****************************************************************************
        Private Sub OnBaudRateClicked(ByVal sender As Object, ByVal e As EventArgs) Handles _baud300Menu.Click, _baud1200Menu.Click, _baud2400Menu.Click, _baud4800Menu.Click, _baud9600Menu.Click, _baud19200Menu.Click
            ' The clicked item's caption is the rate string itself, so menu text and setting stay
            ' identical.
            SetBaudRate(sender.Text)

        End Sub

#End Region

#End Region

#Region " Graph Functions "

        '************************************************************************
        '* Common Graph Call Back Functions for formatting graphing options     *
        '************************************************************************      
        Private Sub OnContextMenuOpening(ByVal control As ZedGraphControl, _
                                         ByVal menuStrip As ContextMenuStrip, _
                                         ByVal mousePt As Point, _
                                         ByVal objState As ZedGraphControl.ContextMenuObjectState) _
                                         Handles _zedGraphControl.ContextMenuBuilder
            ' ZedGraph raises this each time the menu is built, so the hiding and the added item
            ' are redone on every open.
            Dim menuAutoScale As ToolStripMenuItem
            Dim item As ToolStripMenuItem
            For Each item In menuStrip.Items
                ' Built-in items are matched by their ZedGraph tag; value display, scale setting,
                ' unzoom and copy are hidden and disabled, and only the Select All caption is
                ' changed.
                Select Case item.Tag
                    Case "show_val"
                        item.Visible = False
                        item.Enabled = False
                    Case "set_scale"
                        item.Visible = False
                        item.Enabled = False
                    Case "set_scalenofull"
                        item.Visible = False
                        item.Enabled = False
                    Case "unzoom"
                        item.Visible = False
                        item.Enabled = False
                    Case "select_all"
                        item.Text = "Select &All"
                    Case "copy"
                        item.Enabled = False
                        item.Visible = False
                End Select
            Next
            menuAutoScale = New ToolStripMenuItem("&Auto Scale", _graphMenu.Image, New EventHandler(AddressOf ToggleFullRange))
            menuAutoScale.Name = "&Auto Scale"
            menuAutoScale.Tag = "autoscale"
            menuAutoScale.Text = "&Auto Scale"
            ' The check mark mirrors `_fullRange` at the moment the menu opens, and clicking calls
            ' ToggleFullRange.
            menuAutoScale.Checked = _fullRange
            menuStrip.Items.Add(menuAutoScale)

        End Sub

        Private Sub UpdateXAxisRange()
            ' With no points there is no range to compute and the axis is left unchanged.
            If _dataPoints.Count > 0 Then
                Dim xMax As Double
                Dim xMin As Double
                ' Full range spans the first to the last X. Otherwise the window is `nPoints / 5`
                ' wide and ends at the last X, or at `nPoints / 5` if that is larger. For example,
                ' with 500 points, a last X of 800 and a current scale max of 800, the range is
                ' 700 to 800.
                If _fullRange Then
                    xMin = _dataPoints(0).X
                    xMax = _dataPoints(_dataPoints.Count - 1).X
                Else
                    ' xMin is taken from the scale max before this call sets it, so it trails the
                    ' previous view.
                    xMin = Math.Max(0, _graphPane.XAxis.Scale.Max - nPoints / 5)
                    xMax = Math.Max(nPoints / 5, _dataPoints(_dataPoints.Count - 1).X)
                End If
                _graphPane.XAxis.Scale.Min = xMin
                _graphPane.XAxis.Scale.Max = xMax
                ' AxisChange recomputes the layout for the new scale, and Invalidate repaints the
                ' control.
                _zedGraphControl.AxisChange()
                _zedGraphControl.Invalidate()
            End If
        End Sub

        Private Sub ToggleFullRange()
            _fullRange = Not _fullRange
            UpdateXAxisRange()
        End Sub

#End Region

#Region " Event Handlers for Control Panel Buttons "

        Private Overloads Sub OnKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _zedGraphControl.KeyPress
            Dim isControl As Boolean = Char.IsControl(e.KeyChar)

            ' Ctrl+letter arrives as a control character with codes 1 to 26, so adding 96 turns
            ' Ctrl+B into the letter 'b'.
            Dim charcode As Integer = Asc(e.KeyChar)

            Dim c As Char = Chr(charcode)
            Dim d As Char = Chr(charcode + 96)
            ' The expected sequence is 'b' followed by the formatted value of month × day + 1233.
            ' On a day where month × day is 45, the digits follow from 1278.
            Dim secretcode As String = "b" + Format((Now.Month * Now.Day) + 1233, "")
            e.Handled = True
            ' Once the sequence has started, a printable key is compared as typed; a control key
            ' is compared in its shifted letter form.
            If _keySequenceIndex > 0 Then
                If Not isControl Then
                    d = c
                End If
                If d = secretcode.Chars(_keySequenceIndex) Then
                    _keySequenceIndex += 1
                    ' After the last character matches, the tools visibility flips and the index
                    ' resets, so repeating the sequence toggles it back.
                    If _keySequenceIndex = secretcode.Length Then
                        SetToolsVisible(Not _areToolsVisible)
                        _keySequenceIndex = 0
                    End If
                Else
                    ' A wrong key drops the sequence and passes the key on to the control.
                    _keySequenceIndex = 0 'restart
                    e.Handled = False
                End If
            ElseIf isControl Then
                ' Only Ctrl+B starts a sequence; any other key is left unhandled.
                Select Case (d)
                    Case "b"c
                        _keySequenceIndex = 1
                    Case Else
                        e.Handled = False
                End Select
            Else
                e.Handled = False
            End If

        End Sub

        Private Sub SetToolsVisible(ByVal value As Boolean)

            ' Shows or hides the baud-rate menu and the shop-mode and version labels together. It
            ' beeps only while `_isInitialized` is false.
            _areToolsVisible = value
            _baudRateMenu.Visible = _areToolsVisible
            _shopModeLabel.Visible = _areToolsVisible
            _versionLabel.Visible = _areToolsVisible
            If Not _isInitialized Then Beep()
        End Sub


        Private Sub OnToolsToggleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _shopModeLabel.DoubleClick
            SetToolsVisible(Not _areToolsVisible)

        End Sub

#End Region

#Region " File Handling "

        ''' <summary>
        ''' Returns True and the chosen path on OK. On cancel it returns False, and sourceFile is
        ''' left at the empty string it was set to first.
        ''' </summary>
        Private Function ShowOpenDialog(ByRef sourceFile As String) As Boolean
            sourceFile = ""
            Dim rc As Boolean = False

            _openFileDialog.Title = "Select File Containing Integration Data"
            _openFileDialog.Filter = "sd-card binary (*.txt)|*.txt"
            _openFileDialog.AddExtension = True
            _openFileDialog.DefaultExt = ".txt"
            _openFileDialog.FileName = "summer.txt"


            If _openFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sourceFile = _openFileDialog.FileName
                rc = True
            End If

            Return rc
        End Function

        Private Sub LoadData(ByVal sourceFile)
            ' Show graph on screen

            Me._logFileNameTextBox.Text = Path.GetFileNameWithoutExtension(sourceFile)

            _runButton.Enabled = False
            ' Reads through the COM FileSystemObject: mode 1 opens for reading, and True creates
            ' the file if it is missing.
            Dim fso As Object = CreateObject("Scripting.FileSystemObject")

            Dim r As Object = fso.OpenTextFile(sourceFile, 1, True)


            Dim parts(10) As String

            ' The first pass only counts rows whose second token is numeric. That count lets an
            ' empty file leave the existing series untouched and fixes `nPoints` before the lists
            ' are rebuilt.
            nPoints = 0
            While Not r.AtEndOfStream
                Dim line As String = r.ReadLine
                If TextCodec.SplitTokens(line, parts) > 1 Then
                    If (IsNumeric(parts(1))) Then
                        nPoints = nPoints + 1
                    End If
                End If
            End While

            r.Close()

            ' A file with no data row leaves the graph as it was.
            If nPoints = 0 Then Exit Sub

            _dataPoints.Clear()
            _averagePoints.Clear()
            _maxPoints.Clear()
            _auxPoints.Clear()

            Dim i As Integer = 0

            ' The second pass reopens the file and applies the same row test, so exactly `nPoints`
            ' points are added. Token 1 is X, token 2 feeds the main series and token 3 the
            ' auxiliary one.
            r = fso.OpenTextFile(sourceFile, 1, True)
            While Not r.AtEndOfStream

                Dim line As String = r.ReadLine
                If TextCodec.SplitTokens(line, parts) > 1 Then
                    If (IsNumeric(parts(1))) Then
                        _dataPoints.Add(Val(parts(1)), Val(parts(2)))
                        _auxPoints.Add(Val(parts(1)), Val(parts(3)))
                        i = i + 1
                    End If
                End If
            End While
            r.Close()
            Dim totalCounts As Double = 0
            Dim numCounts As Integer = 0
            ' The maximum starts at 0, so negative readings never raise it. The mean counts only
            ' positive readings, and Math.Max avoids dividing by zero. For example, readings 0, 4
            ' and 6 give a mean of 5 and a max of 6.
            Dim maxCount As Double = 0
            Dim reading As Double

            For j As Integer = 0 To (Me.nPoints) - 1
                reading = (_dataPoints.Item(j)).Y
                If (reading > maxCount) Then
                    maxCount = reading
                End If
                If (reading > 0) Then
                    totalCounts = totalCounts + reading
                    numCounts = numCounts + 1
                End If
            Next j
            Dim meancount As Double = totalCounts / Math.Max(numCounts, 1)

            ' Average and peak are drawn as two-point lines spanning the first to last X.
            _averagePoints.Add((_dataPoints.Item(0)).X, meancount)
            _averagePoints.Add((_dataPoints.Item(Me.nPoints - 1)).X, meancount)

            _maxPoints.Add((_dataPoints.Item(0)).X, maxCount)
            _maxPoints.Add((_dataPoints.Item((Me.nPoints - 1))).X, maxCount)

            _avgTextBox.Text = Format(meancount, "0.##")

            _maxTextBox.Text = Format(maxCount, "")

            ' The X axis is always set to the full data span here, whatever `_fullRange` holds;
            ' UpdateXAxisRange narrows it only when next called.
            _graphPane.XAxis.Scale.Min = (_dataPoints.Item(0)).X
            _graphPane.XAxis.Scale.Max = (_dataPoints.Item((Me.nPoints - 1))).X

            _graphPane.YAxis.Scale.Min = 0
            _graphPane.YAxis.Scale.MaxAuto = True
            ' The seven-segment display shows the peak reading.
            _sevenSegmentArray.Value = maxCount

            Me._zedGraphControl.AxisChange()

            _zedGraphControl.Invalidate()

        End Sub

        ''' <summary>
        ''' Returns the chosen path, or an empty string if the dialog is not confirmed, which
        ''' DoSaveAs treats as a cancel. The file name is pre-filled from the loaded log's name.
        ''' </summary>
        Private Function ShowSaveDialog() As String
            Dim SaveImage As SaveFileDialog = Me._saveFileDialog
            SaveImage.FileName = Me._logFileNameTextBox.Text
            SaveImage.Title = "Save Graph As..."
            SaveImage.Filter = "PNG image (*.png)|*.png"
            SaveImage.AddExtension = True
            SaveImage.DefaultExt = ".bmp"
            SaveImage.OverwritePrompt = True

            Dim bitmapFileName As String
            If SaveImage.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                bitmapFileName = ""
            Else
                bitmapFileName = SaveImage.FileName
                SaveImage = Nothing
            End If
            Return bitmapFileName
        End Function

        ''' <summary>
        ''' Writes the composed image in the format picked by the path's extension, then disposes
        ''' the bitmap.
        ''' </summary>
        Protected Sub DoSaveAs()
            Dim bitmapFileName As String = ShowSaveDialog()

            If bitmapFileName = "" Then
                Return
            End If

            ' The bitmap takes _printPanel's size; _displayPanel is then drawn into the same image.
            Dim plotImage As New Bitmap(_printPanel.ClientRectangle.Width, _printPanel.ClientRectangle.Height)

            ' The print panel is drawn first to fill the whole image, and the display panel is
            ' drawn over it afterwards.
            Me._printPanel.DrawToBitmap(plotImage, _printPanel.ClientRectangle)

            ' _displayPanel is placed at its offset inside _chartPanel so it lands where it sits on
            ' screen.
            Dim dashRect As New Rectangle(_displayPanel.Left, _chartPanel.Top + _displayPanel.Top, _
                                          _displayPanel.Width, _displayPanel.Height)
            _displayPanel.DrawToBitmap(plotImage, dashRect)

            Dim extension As String = Path.GetExtension(bitmapFileName).ToLower()
            ' An extension not listed here (e.g. ".jpg") writes no file.
            Select Case (extension)
                Case ".bmp"
                    plotImage.Save(bitmapFileName, System.Drawing.Imaging.ImageFormat.Bmp)
                Case ".emf"
                    plotImage.Save(bitmapFileName, System.Drawing.Imaging.ImageFormat.Emf)
                Case ".gif"
                    plotImage.Save(bitmapFileName, System.Drawing.Imaging.ImageFormat.Gif)
                Case ".jpeg"
                    plotImage.Save(bitmapFileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                Case ".png"
                    plotImage.Save(bitmapFileName, System.Drawing.Imaging.ImageFormat.Png)
                Case ".tiff"
                    plotImage.Save(bitmapFileName, System.Drawing.Imaging.ImageFormat.Tiff)
            End Select
            plotImage.Dispose()

        End Sub

#End Region


        Private Sub OnHelpClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _helpHelpMenu.Click

            ' Opens the manual by file name, with the run button as the parent control.
            Help.ShowHelp(Me._runButton, "lanrotro_manual.pdf")
        End Sub
    End Class

End Namespace
