' Keeps the serial-port menu, the CSV log and several menu toggles of the main form in step with
' saved settings. Update_COM_Ports rebuilds the port menu from the ports the system reports, and
' Com_Setting_Click stores the chosen port as LASTPORT, which the next rebuild reads to re-check
' it and hand it to _commManager. Live CSV logging is driven by the start/stop button:
' CSV_Record_Start must open _logStream before _isRecording is raised, because CSV_Record writes
' to that stream whenever the flag is set. FileSave_Click writes the already plotted points to a
' CSV file, and the channel menus set which channel flags are active before resetting the graph.
Option Strict Off
Option Explicit On

Imports System.IO
Imports ZedGraph

Namespace LPM_Interface
Partial Public Class LPM_Interface
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both the menu and the checked list box are emptied and refilled, so the list box serves as
    ''' the working set of port names for building the menu below.
    ''' </summary>
    Private Sub Update_COM_Ports()
        Dim portName As String
        Dim Found As Boolean
        Dim lastPort As String
        Dim j As Integer
        Dim Selected As String

        Dim refreshItem As ToolStripMenuItem

        ' Update combo box
        Me._commPortMenu.DropDownItems.Clear()
        Me._portCheckedListBox.Items.Clear()

        For Each portName In My.Computer.Ports.SerialPortNames

            Found = False
            ' Linear duplicate check, so a name reported twice by the system is added only once.
            For j = 0 To Me._portCheckedListBox.Items.Count - 1 Step 1
                If portName = Me._portCheckedListBox.Items(j).ToString() Then Found = True
            Next j
            Select Case Found
                Case False
                    Me._portCheckedListBox.Items.Add(portName)
            End Select
        Next

        ' With no saved port the default "---" matches no list entry, so nothing is checked and
        ' _commManager keeps its current port.
        lastPort = GetSetting(Application.ProductName, "PROGRAM_SETTING", "LASTPORT", "---")

        For Each Selected In Me._portCheckedListBox.Items

            Dim portItem As New ToolStripMenuItem("Static Item", Me._com1Menu.Image, AddressOf Com_Setting_Click)
            portItem.Text = Selected
            ' Takes the single character at position 4 of the name, so "COM3" gives a Tag of "3".
            portItem.Tag = Mid(Selected, 4, 1)

            If Selected = lastPort Then
                portItem.Checked = True
                _commManager.PortName = Selected
            End If
            Me._commPortMenu.DropDownItems.Add(portItem)
        Next

        ' The refresh entry is appended last and hidden, so it never shows in the menu.
        refreshItem = New ToolStripMenuItem("Static Item", Me._comDummyMenu.Image, AddressOf Refresh_COM_Click)
        refreshItem.Text = "Refresh..."
        refreshItem.Visible = False
        Me._commPortMenu.DropDownItems.Add(refreshItem)

    End Sub

    ''' <summary>
    ''' Every menu entry, the hidden refresh entry included, is unchecked first so only the clicked
    ''' port stays checked; the late-bound Checked access works because Option Strict is Off.
    ''' </summary>
    Private Sub Com_Setting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _com1Menu.Click

        For Each item As Object In Me._commPortMenu.DropDownItems
            item.Checked = False
        Next

        sender.Checked = True

        ' An open port is closed and reopened so the new name takes effect at once; a closed port
        ' only records the name for the next open.
        If _commManager.IsOpen Then
            _commManager.ClosePort()
            _commManager.PortName = sender.Text
            _commManager.OpenPort()
        Else
            _commManager.PortName = sender.Text
        End If

        ' Saved under LASTPORT so Update_COM_Ports re-checks this port on the next rebuild.
        SaveSetting(Application.ProductName, "PROGRAM_SETTING", "LASTPORT", sender.Text)

    End Sub
    Private Sub ExitMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _fileExitMenu.Click
        ' After closing the form, End stops the whole process straight away.
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' Returns an empty string when the dialog is cancelled; every caller tests for "" and stops
    ''' there.
    ''' </summary>
    Private Function ShowCSVSaveDialog() As String
        Me._saveFileDialog.Title = "Export As..."

        ''Le due istruzioni seguenti estendono i casi
        ''per il nome del file

        Me._saveFileDialog.Filter = "Comma separated|*.csv| All Files|*.*"
        Me._saveFileDialog.AddExtension = True
        Me._saveFileDialog.DefaultExt = ".csv"

        ' The suggested name is the log name box plus ".csv", e.g. "Run1" becomes "Run1.csv".
        Me._saveFileDialog.FileName = Me._logFileNameTextBox.Text & ".csv"

        Me._saveFileDialog.OverwritePrompt = True

        If Me._saveFileDialog.ShowDialog <> DialogResult.OK Then
            ShowCSVSaveDialog = ""
            Exit Function
        End If
        ShowCSVSaveDialog = Me._saveFileDialog.FileName
    End Function


    ''' <summary>
    ''' Any existing file at the path is deleted and the file reopened for writing (mode 2, create
    ''' if missing), so each run starts from just the header line. When a log is already open
    ''' nothing is reopened and only the flag is set again.
    ''' </summary>
    Private Sub CSV_Record_Start(ByVal FilePath As String)
        If _isLogFileOpen = False Then
            _fileSystem = CreateObject("Scripting.FileSystemObject")
            If _fileSystem.FileExists(FilePath) Then
                _fileSystem.DeleteFile(FilePath, True)
            End If

            _logStream = _fileSystem.OpenTextFile(FilePath, 2, True)

            _logStream.WriteLine("Csv file linked with Project " & Me._logFileNameTextBox.Text & vbCrLf & "EXPORTATION STARTED AT TIME " & Format(Now, "General Date"))
        End If
        _isLogFileOpen = True
    End Sub

    ''' <summary>
    ''' Closes the stream only when one is open, so calling it twice is harmless.
    ''' </summary>
    Private Sub CSV_Record_Stop()
        If _isLogFileOpen Then
            Call _logStream.Close()
        End If
        _isLogFileOpen = False
    End Sub


    ''' <summary>
    ''' Writes one semicolon-separated line per sample while recording; the elapsed time keeps two
    ''' decimals, so 3.14159 is written as 3.14.
    ''' </summary>
    Private Sub CSV_Record(ByVal elapsedTime As Object, ByVal reading As Object, ByVal secondReading As Object)
        If _isRecording = True Then
            _logStream.WriteLine(Format(elapsedTime, "0.00") & ";" & Format(reading, "") & ";" & Format(secondReading, ""))
        End If
    End Sub

    Private Sub CSV_Rec_Toggle(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _logStartButton.Click

        ' The button caption doubles as the state: "StartCSV" means idle and any other text means
        ' a log is running.
        If Me._logStartButton.Text = "StartCSV" Then
            _logFilePath = ShowCSVSaveDialog()
            If _logFilePath = "" Then Exit Sub
            ' Setting this text raises LogFileName_Changed, which stores the name for the next start.
            Me._logFileNameTextBox.Text = System.IO.Path.GetFileNameWithoutExtension(_logFilePath)
            ' The stream is opened before _isRecording is set, so CSV_Record never writes before
            ' the file exists.
            Call CSV_Record_Start(_logFilePath)
            Me._logStartButton.Text = "StopCsv"
            _isRecording = True
            Me._statusLabel1.Text = "LastFile:" & Me._logFileNameTextBox.Text
        Else
            Call CSV_Record_Stop()
            _isRecording = False
            Me._logStartButton.Text = "StartCSV"
            Me._statusLabel1.Text = ""
        End If
    End Sub

    Private Sub LogFileName_Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _logFileNameTextBox.TextChanged
        ' Does nothing while _isInitialized is True, so text changes made in that state are
        ' neither passed to the chart nor saved.
        If Me._isInitialized Then Exit Sub

        If Chart.Visible Then
            Chart.Filename = eventSender.Text
        End If
        SaveSetting(Application.ProductName, App.Text.ResourceStrings.GetString(2944), App.Text.ResourceStrings.GetString(5843), eventSender.Text)
    End Sub

    Private Sub LogAutostart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _logAutostartMenu.Click
        _logAutostartMenu.Checked = Not _logAutostartMenu.Checked
        _isLogAutostart = _logAutostartMenu.Checked
        ' The flag is saved as its string form, "True" or "False".
        SaveSetting(Application.ProductName, App.Text.ResourceStrings.GetString(2944), App.Text.ResourceStrings.GetString(5901), CStr(_isLogAutostart))
    End Sub

    Private Sub TestMode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _testModeMenu.Click
        _testModeMenu.Checked = Not _testModeMenu.Checked
        If _testModeMenu.Checked Then
            Me._trackBar1.Visible = True
            ' The width is set to end 20 pixels past the track bar; with Left 400 and Width 60 the
            ' form becomes 480 wide, and unchecking sets the width to 400 so the bar falls outside
            ' the form.
            Me.Width = Me._trackBar1.Left + Me._trackBar1.Width + 20
        Else
            Me._trackBar1.Visible = False
            Me.Width = Me._trackBar1.Left
        End If
    End Sub

    Private Sub ShowChart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _graphMenu.Click
        Chart.Show()
    End Sub

    Private Sub FileLoad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _fileLoadMenu.Click
        Dim fileName As String = ""
        ' Nothing is shown or loaded unless ShowOpenDialog returns True.
        If Not ShowOpenDialog(fileName) Then Exit Sub

        Chart.Show()
        Chart.Load_File(fileName)
    End Sub

    ''' <summary>
    ''' The three channel menus act as one exclusive choice: channel 1 uses only the primary
    ''' channel, channel 2 only the secondary and channel 3 both, each followed by a graph reset.
    ''' </summary>
    Private Sub Set_Out2m(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _channel1Menu.Click
        _channel1Menu.Checked = True
        _channel2Menu.Checked = False
        _channel3Menu.Checked = False
        _usesPrimaryChannel = True
        _usesSecondaryChannel = False
        Call ResetGraph()
    End Sub

    Private Sub Set_In2m(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _channel2Menu.Click
        _channel1Menu.Checked = False
        _channel2Menu.Checked = True
        _channel3Menu.Checked = False
        _usesPrimaryChannel = False
        _usesSecondaryChannel = True
        Call ResetGraph()
    End Sub

    Private Sub Set_LoopMode(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _channel3Menu.Click
        _channel1Menu.Checked = False
        _channel2Menu.Checked = False
        _channel3Menu.Checked = True
        _usesPrimaryChannel = True
        _usesSecondaryChannel = True
        Call ResetGraph()
    End Sub

    Private Sub FileSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _fileSaveMenu.Click

        Dim i As Integer
        Dim stream As Object
        Dim filePath As String = ShowCSVSaveDialog()
        If (filePath = "") Then Exit Sub

        Dim fso As Object
        ' Same delete-and-recreate steps and header as CSV_Record_Start, but on a local stream, so
        ' a running live log is left untouched.
        fso = CreateObject("Scripting.FileSystemObject")

        If fso.FileExists(filePath) Then
            fso.DeleteFile(filePath, True)
        End If

        stream = fso.OpenTextFile(filePath, 2, True)
        stream.WriteLine("Csv file linked with Project " & Me._logFileNameTextBox.Text & vbCrLf & "EXPORTATION STARTED AT TIME " & Format(Now, "General Date"))

        ' Every plotted point is written; the two point lists are paired by index.
        For i = 0 To _dataPoints.Count - 1
            ' _auxPoints must hold at least as many points as _dataPoints, since it is read at the
            ' same index.
            stream.WriteLine(Format(_dataPoints.Item(i).X, "0.00") & ";" & Format(_dataPoints.Item(i).Y, "") & ";" & Format(_auxPoints.Item(i).Y, ""))
        Next i

        stream.Close()

    End Sub

    ''' <summary>
    ''' The port list is rebuilt on each click of the menu, so it reflects the ports present at that
    ''' moment.
    ''' </summary>
    Private Sub CommPortMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _commPortMenu.Click
        Call Update_COM_Ports()
    End Sub

    Private Sub Refresh_COM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comDummyMenu.Click
    End Sub

End Class
End Namespace
