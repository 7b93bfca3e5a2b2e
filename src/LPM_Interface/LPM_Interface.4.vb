Option Strict Off
Option Explicit On

Imports System.IO
Imports ZedGraph

Namespace LPM_Interface
Partial Public Class LPM_Interface
	Inherits System.Windows.Forms.Form

    Private Sub Update_COM_Ports()
        Dim inDev As String
        Dim Found As Boolean
        Dim lastPort As String
        Dim j As Integer
        Dim Selected As String

        Dim nString As ToolStripMenuItem

        ' Update combo box
        Me.MenuItemThird.DropDownItems.Clear()
        Me.CheckList.Items.Clear()

        For Each inDev In My.Computer.Ports.SerialPortNames

            Found = False
            ' The scan starts at index 1, so the item at index 0 is never compared against the new
            ' name.
            For j = 1 To Me.CheckList.Items.Count - 1 Step 1
                If inDev = Me.CheckList.Items(j).ToString() Then Found = True
            Next j
            Select Case Found
                Case False
                    Me.CheckList.Items.Add(inDev)
            End Select
        Next

        ' "---" is returned when no port was ever saved, so then no item is checked unless a port
        ' carries that exact name.
        lastPort = GetSetting(Application.ProductName, "PROGRAM_SETTING", "LASTPORT", "---")

        For Each Selected In Me.CheckList.Items

            Dim m_mnu As New ToolStripMenuItem("Static Item", Me.MenuItemFourth.Image, AddressOf Com_Setting_Click)
            m_mnu.Text = Selected
            ' Tag keeps only the fourth character of the name, so "COM3" gives "3".
            m_mnu.Tag = Mid(Selected, 4, 1)

            ' Only the saved port is checked and assigned; if it is absent, the manager keeps its
            ' previous PortName.
            If Selected = lastPort Then
                m_mnu.Checked = True
                _commManager.PortName = Selected
            End If
            Me.MenuItemThird.DropDownItems.Add(m_mnu)
        Next

        nString = New ToolStripMenuItem("Static Item", Me.MenuItemSeventeenth.Image, AddressOf Refresh_COM_Click)
        nString.Text = "Refresh..."
        nString.Visible = False
        Me.MenuItemThird.DropDownItems.Add(nString)

    End Sub

    Private Sub Com_Setting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemFourth.Click

        ' Every item, Refresh included, is unchecked first so that only the clicked one ends up
        ' checked.
        For Each miFont As Object In Me.MenuItemThird.DropDownItems
            miFont.Checked = False
        Next

        sender.Checked = True

        ' An open connection is closed and reopened on the new name; a closed one only takes the
        ' name.
        If _commManager.IsOpen Then
            _commManager.ClosePort()
            _commManager.PortName = sender.Text
            _commManager.OpenPort()
        Else
            _commManager.PortName = sender.Text
        End If

        ' Saved so that the next port refresh checks this port again.
        SaveSetting(Application.ProductName, "PROGRAM_SETTING", "LASTPORT", sender.Text)

    End Sub
    Private Sub TopCom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        Me.Close()
        End
    End Sub

    Private Function OpenCSVFile() As String
        Dim inDate As Date
        Dim Ret As String

        inDate = Now

        Ret = ""

        Ret = Me.InputTextBox.Text & ".csv"

        Me.SaveDialog.Title = "Export As..."

        ''Le due istruzioni seguenti estendono i casi
        ''per il nome del file

        Me.SaveDialog.Filter = "Comma separated|*.csv| All Files|*.*"
        Me.SaveDialog.AddExtension = True
        Me.SaveDialog.DefaultExt = ".csv"

        Me.SaveDialog.FileName = Ret

        Me.SaveDialog.OverwritePrompt = True

        ' An empty result means cancel, and callers return at once.
        If Me.SaveDialog.ShowDialog <> DialogResult.OK Then
            OpenCSVFile = ""
            Exit Function
        End If
        OpenCSVFile = Me.SaveDialog.FileName
    End Function


    Private Sub CSV_Record_Start(ByVal FilePath As String)
        ' A second start while logging keeps the current file open and writes no new header.
        If _isLogging = False Then
            _tagB = CreateObject("Scripting.FileSystemObject")
            ' The existing file is deleted so the log starts empty; the dialog has already
            ' confirmed the overwrite.
            If _tagB.FileExists(FilePath) Then
                _tagB.DeleteFile(FilePath, True)
            End If

            _tagA = _tagB.OpenTextFile(FilePath, True)

            _tagA.WriteLine("Csv file linked with Project " & Me.InputTextBox.Text & vbCrLf & "EXPORTATION STARTED AT TIME " & Format(Now, "General Date"))
        End If
        _isLogging = True
    End Sub

    Private Sub CSV_Record_Stop()
        ' The writer is closed only if one was opened.
        If _isLogging Then
            Call _tagA.Close()
        End If
        _isLogging = False
    End Sub


    Private Sub CSV_Record(ByVal TimeOut As Object, ByVal pInOutT As Object, ByVal pOutT As Object)
        If _isRecording = True Then
            ' Fields are separated by semicolons, and the time has two decimals, so 1.5 becomes
            ' "1.50".
            _tagA.WriteLine(Format(TimeOut, "0.00") & ";" & Format(pInOutT, "") & ";" & Format(pOutT, ""))
        End If
    End Sub

    Private Sub CSV_Rec_Toggle(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonThree.Click

        ' The button caption is the recording state, and any caption other than "StartCSV" means
        ' stop.
        If Me.ButtonThree.Text = "StartCSV" Then
            _statusText = OpenCSVFile()
            If _statusText = "" Then Exit Sub
            ' Setting this text raises LP_Params_Changed, which stores the name as the LP setting.
            Me.InputTextBox.Text = System.IO.Path.GetFileNameWithoutExtension(_statusText)
            Call CSV_Record_Start(_statusText)
            Me.ButtonThree.Text = "StopCsv"
            ' Set only after the file is open, so CSV_Record never writes to an unopened file.
            _isRecording = True
            Me.StatusLabelOne.Text = "LastFile:" & Me.InputTextBox.Text
        Else
            Call CSV_Record_Stop()
            _isRecording = False
            Me.ButtonThree.Text = "StartCSV"
            Me.StatusLabelOne.Text = ""
        End If
    End Sub

    Private Sub LP_Params_Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InputTextBox.TextChanged
        ' Text changes are ignored while _isInitialized is True.
        If Me._isInitialized Then Exit Sub

        If DataViewer.Visible Then
            DataViewer.Filename = CStr(eventSender.Text)
        End If
        SaveSetting(Application.ProductName, "PROGRAM_SETTING", "LP", CStr(eventSender.Text))
    End Sub

    Private Sub ExpandConsoleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItemTenth.Click
        MenuItemTenth.Checked = Not MenuItemTenth.Checked
        _isChartReady = MenuItemTenth.Checked
        ' The flag is stored as the text "True" or "False".
        SaveSetting(Application.ProductName, "PROGRAM_SETTING", "SHOW_OUT", CStr(_isChartReady))
    End Sub

    Private Sub ToggleConsole(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SettingsMenuItem.Click
        SettingsMenuItem.Checked = Not SettingsMenuItem.Checked
        If SettingsMenuItem.Checked Then
            Me.BaudRateTrackBar.Visible = True
            ' The form is widened by 20 pixels past the panel's right edge, and hiding the panel
            ' cuts the form back to its left edge.
            Me.Width = Me.BaudRateTrackBar.Left + Me.BaudRateTrackBar.Width + 20
        Else
            Me.BaudRateTrackBar.Visible = False
            Me.Width = Me.BaudRateTrackBar.Left
        End If
    End Sub

    Private Sub OpenImmediate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GraphMenuItem.Click
        GraphViewer.Show()
    End Sub

    Private Sub OpenFGL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OpenFileMenuItem.Click
        Dim code As String = ""
        If Not ShowOpenDialog(code) Then Exit Sub

        DataViewer.Show()
        DataViewer.Load_File(code)
    End Sub

    Private Sub Set_Out2m(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItemSixth.Click
        MenuItemSixth.Checked = True
        MenuItemSeventh.Checked = False
        MenuItemEighth.Checked = False
        _hasSecondChannel = True
        _hasFirstChannel = False
        Call ResetGraph()
    End Sub

    Private Sub Set_In2m(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItemSeventh.Click
        MenuItemSixth.Checked = False
        MenuItemSeventh.Checked = True
        MenuItemEighth.Checked = False
        _hasSecondChannel = False
        _hasFirstChannel = True
        Call ResetGraph()
    End Sub

    Private Sub Set_LoopMode(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItemEighth.Click
        MenuItemSixth.Checked = False
        MenuItemSeventh.Checked = False
        MenuItemEighth.Checked = True
        _hasSecondChannel = True
        _hasFirstChannel = True
        Call ResetGraph()
    End Sub

    Private Sub SerialExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExportMenuItem.Click

        Dim inDateKey As Integer
        Dim inDoc As Object
        Dim inFilepath As String = OpenCSVFile()
        If (inFilepath = "") Then Exit Sub

        Dim inObj As Object
        inObj = CreateObject("Scripting.FileSystemObject")

        If inObj.FileExists(inFilepath) Then
            inObj.DeleteFile(inFilepath, True)
        End If

        inDoc = inObj.OpenTextFile(inFilepath, True)
        inDoc.WriteLine("Csv file linked with Project " & Me.InputTextBox.Text & vbCrLf & "EXPORTATION STARTED AT TIME " & Format(Now, "General Date"))

        ' The loop includes nPoints, so both point lists must hold at least nPoints + 1 entries,
        ' paired by index.
        For inDateKey = 0 To nPoints
            inDoc.WriteLine(Format(_dataPoints.Item(inDateKey).X, "0.00") & ";" & Format(_dataPoints.Item(inDateKey).Y, "") & ";" & Format(_auxPoints.Item(inDateKey).Y, ""))
        Next inDateKey

        inDoc.Close()

    End Sub

    Private Sub MenuItemThird_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItemThird.Click
        Call Update_COM_Ports()
    End Sub

    Private Sub Refresh_COM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItemSeventeenth.Click
    End Sub

End Class
End Namespace
