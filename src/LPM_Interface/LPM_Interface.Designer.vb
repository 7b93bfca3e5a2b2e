Namespace LPM_Interface
Partial Class LPM_Interface
    Inherits System.Windows.Forms.Form

    Friend StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabelOne As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelTwo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents UpdateTimer As System.Windows.Forms.Timer
    Private WithEvents ButtonOne As System.Windows.Forms.Button
    Private WithEvents ButtonTwo As System.Windows.Forms.Button
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuItemFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemPrimary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSecondary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemThird As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFourth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFifth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSixth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSeventh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEighth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemNinth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemTenth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEleventh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemTwelfth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemThirteenth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFourteenth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelOne As System.Windows.Forms.Label
    Friend WithEvents SettingsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LabelTwo As System.Windows.Forms.Label
    Friend WithEvents CountUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonThree As System.Windows.Forms.Button
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CheckList As System.Windows.Forms.CheckedListBox
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents PanelSecondary As System.Windows.Forms.Panel
    Friend WithEvents TextBoxTwo As System.Windows.Forms.TextBox
    Friend WithEvents LabelThree As System.Windows.Forms.Label
    Friend WithEvents TextBoxThree As System.Windows.Forms.TextBox
    Friend WithEvents LabelFour As System.Windows.Forms.Label
    Friend WithEvents TextBoxFour As System.Windows.Forms.TextBox
    Friend WithEvents LabelFive As System.Windows.Forms.Label
    Friend WithEvents MenuItemFifteenth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSixteenth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelSix As System.Windows.Forms.Label
    Friend WithEvents Logo As System.Windows.Forms.PictureBox
    Friend WithEvents LabelSeven As System.Windows.Forms.Label
    Friend WithEvents DigitDisplay As SevenSegments.SevenSegmentArray
    Friend WithEvents MenuItemSeventeenth As System.Windows.Forms.ToolStripMenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Me._statusStrip = New System.Windows.Forms.StatusStrip
        Me._statusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._statusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._progressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me._refreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me._runButton = New System.Windows.Forms.Button
        Me._resetButton = New System.Windows.Forms.Button
        Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me._openFileDialog = New System.Windows.Forms.OpenFileDialog
        Me._menuStrip = New System.Windows.Forms.MenuStrip
        Me._fileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._fileLoadMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._fileSaveMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._fileExitMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._optionsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._commPortMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._com1Menu = New System.Windows.Forms.ToolStripMenuItem
        Me._comDummyMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._channelMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._channel1Menu = New System.Windows.Forms.ToolStripMenuItem
        Me._channel2Menu = New System.Windows.Forms.ToolStripMenuItem
        Me._channel3Menu = New System.Windows.Forms.ToolStripMenuItem
        Me._loggingMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._logAutostartMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._baudRateMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._baud300Menu = New System.Windows.Forms.ToolStripMenuItem
        Me._baud1200Menu = New System.Windows.Forms.ToolStripMenuItem
        Me._baud2400Menu = New System.Windows.Forms.ToolStripMenuItem
        Me._baud4800Menu = New System.Windows.Forms.ToolStripMenuItem
        Me._baud9600Menu = New System.Windows.Forms.ToolStripMenuItem
        Me._baud19200Menu = New System.Windows.Forms.ToolStripMenuItem
        Me._viewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._viewChartMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._graphMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._helpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._helpHelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._helpAboutMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._debugMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._testModeMenu = New System.Windows.Forms.ToolStripMenuItem
        Me._printPanel = New System.Windows.Forms.Panel
        Me._chartPanel = New System.Windows.Forms.Panel
        Me._displayPanel = New System.Windows.Forms.Panel
        Me._sevenSegmentArray = New SevenSegments.SevenSegmentArray
        Me._label9 = New System.Windows.Forms.Label
        Me._label3 = New System.Windows.Forms.Label
        Me._milliwattTextBox = New System.Windows.Forms.TextBox
        Me._label5 = New System.Windows.Forms.Label
        Me._avgTextBox = New System.Windows.Forms.TextBox
        Me._label6 = New System.Windows.Forms.Label
        Me._maxTextBox = New System.Windows.Forms.TextBox
        Me._loggingGroupBox = New System.Windows.Forms.GroupBox
        Me._label4 = New System.Windows.Forms.Label
        Me._logFileNameTextBox = New System.Windows.Forms.TextBox
        Me._label2 = New System.Windows.Forms.Label
        Me._loggingIntervalUpDown = New System.Windows.Forms.NumericUpDown
        Me._logStartButton = New System.Windows.Forms.Button
        Me._label1 = New System.Windows.Forms.Label
        Me._label7 = New System.Windows.Forms.Label
        Me._quateviaPictureBox = New System.Windows.Forms.PictureBox
        Me._optWmPictureBox = New System.Windows.Forms.PictureBox
        Me._versionLabel = New System.Windows.Forms.Label
        Me._shopModeLabel = New System.Windows.Forms.Label
        Me._portCheckedListBox = New System.Windows.Forms.CheckedListBox
        Me._trackBar1 = New wmControls.wmTrackBar
        Me._zedGraphControl = New ZedGraph.ZedGraphControl
        Me._statusStrip.SuspendLayout()
        Me._menuStrip.SuspendLayout()
        Me._printPanel.SuspendLayout()
        Me._chartPanel.SuspendLayout()
        Me._displayPanel.SuspendLayout()
        Me._loggingGroupBox.SuspendLayout()
        CType(Me._loggingIntervalUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._quateviaPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._optWmPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._trackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_statusStrip
        '
        Me._statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._statusLabel1, Me._statusLabel2, Me._progressBar1})
        Me._statusStrip.Name = "_statusStrip"
        Me._statusLabel1.Name = "_statusLabel1"
        Me._statusLabel1.Spring = True
        Me._statusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._statusLabel2.Name = "_statusLabel2"
        Me._progressBar1.Name = "_progressBar1"
        Me._progressBar1.Maximum = 100
        '
        '_refreshTimer: the run button starts it
        '
        Me._refreshTimer.Interval = 200
        '
        '_menuStrip
        '
        Me._menuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._fileMenu, Me._optionsMenu, Me._viewMenu, Me._helpMenu, Me._debugMenu})
        Me._menuStrip.Name = "_menuStrip"
        Me._fileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._fileLoadMenu, Me._fileSaveMenu, Me._fileExitMenu})
        Me._fileMenu.Text = "File"
        Me._fileLoadMenu.Text = "Load"
        Me._fileSaveMenu.Text = "Save"
        Me._fileExitMenu.Text = "Exit"
        Me._optionsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._commPortMenu, Me._channelMenu, Me._loggingMenu, Me._baudRateMenu})
        Me._optionsMenu.Text = "Options"
        Me._commPortMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._com1Menu, Me._comDummyMenu})
        Me._commPortMenu.Text = "Comm Port"
        Me._com1Menu.Text = "COM1"
        Me._comDummyMenu.Text = "Refresh..."
        Me._channelMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._channel1Menu, Me._channel2Menu, Me._channel3Menu})
        Me._channelMenu.Text = "Channel"
        Me._channel1Menu.Checked = True
        Me._channel1Menu.Text = "Channel 1"
        Me._channel2Menu.Text = "Channel 2"
        Me._channel3Menu.Text = "Channel 3"
        Me._loggingMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._logAutostartMenu})
        Me._loggingMenu.Text = "Logging"
        Me._logAutostartMenu.Text = "Autostart"
        Me._baudRateMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._baud300Menu, Me._baud1200Menu, Me._baud2400Menu, Me._baud4800Menu, Me._baud9600Menu, Me._baud19200Menu})
        Me._baudRateMenu.Text = "Baud Rate"
        Me._baudRateMenu.Visible = False
        Me._baud300Menu.Text = "300"
        Me._baud1200Menu.Text = "1200"
        Me._baud2400Menu.Text = "2400"
        Me._baud4800Menu.Text = "4800"
        Me._baud9600Menu.Text = "9600"
        Me._baud19200Menu.Text = "19200"
        Me._viewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._viewChartMenu, Me._graphMenu})
        Me._viewMenu.Text = "View"
        Me._viewChartMenu.Text = "Chart"
        Me._graphMenu.Text = "Graph"
        Me._helpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._helpHelpMenu, Me._helpAboutMenu})
        Me._helpMenu.Text = "Help"
        Me._helpHelpMenu.Text = "Help"
        Me._helpAboutMenu.Text = "About"
        Me._debugMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._testModeMenu})
        Me._debugMenu.Text = "Debug"
        Me._testModeMenu.Text = "Test mode"
        '
        '_printPanel holds _chartPanel, which holds _displayPanel with the readings
        '
        Me._printPanel.Controls.Add(Me._chartPanel)
        Me._printPanel.Location = New System.Drawing.Point(8, 32)
        Me._printPanel.Name = "_printPanel"
        Me._printPanel.Size = New System.Drawing.Size(340, 200)
        Me._chartPanel.Controls.Add(Me._displayPanel)
        Me._chartPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me._chartPanel.Name = "_chartPanel"
        Me._displayPanel.BackColor = System.Drawing.Color.Black
        Me._displayPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me._sevenSegmentArray, Me._label9, Me._label3, Me._milliwattTextBox, Me._label5, Me._avgTextBox, Me._label6, Me._maxTextBox})
        Me._displayPanel.Location = New System.Drawing.Point(4, 4)
        Me._displayPanel.Name = "_displayPanel"
        Me._displayPanel.Size = New System.Drawing.Size(332, 192)
        Me._sevenSegmentArray.ColorLight = System.Drawing.Color.Red
        Me._sevenSegmentArray.Location = New System.Drawing.Point(8, 8)
        Me._sevenSegmentArray.Name = "_sevenSegmentArray"
        Me._sevenSegmentArray.Size = New System.Drawing.Size(260, 70)
        Me._sevenSegmentArray.Value = "0.000"
        Me._label9.ForeColor = System.Drawing.Color.Gray
        Me._label9.Location = New System.Drawing.Point(272, 50)
        Me._label9.Size = New System.Drawing.Size(50, 20)
        Me._label9.Text = "mW"
        Me._label3.ForeColor = System.Drawing.Color.Gray
        Me._label3.Location = New System.Drawing.Point(8, 92)
        Me._label3.Text = "Current"
        Me._milliwattTextBox.Location = New System.Drawing.Point(120, 88)
        Me._milliwattTextBox.ReadOnly = True
        Me._milliwattTextBox.Size = New System.Drawing.Size(120, 20)
        Me._label5.ForeColor = System.Drawing.Color.Gray
        Me._label5.Location = New System.Drawing.Point(8, 122)
        Me._label5.Text = "Average"
        Me._avgTextBox.Location = New System.Drawing.Point(120, 118)
        Me._avgTextBox.ReadOnly = True
        Me._avgTextBox.Size = New System.Drawing.Size(120, 20)
        Me._label6.ForeColor = System.Drawing.Color.Gray
        Me._label6.Location = New System.Drawing.Point(8, 152)
        Me._label6.Text = "Maximum"
        Me._maxTextBox.Location = New System.Drawing.Point(120, 148)
        Me._maxTextBox.ReadOnly = True
        Me._maxTextBox.Size = New System.Drawing.Size(120, 20)
        '
        '_runButton, _resetButton
        '
        Me._runButton.Location = New System.Drawing.Point(8, 240)
        Me._runButton.Name = "_runButton"
        Me._runButton.Size = New System.Drawing.Size(160, 30)
        Me._runButton.Text = Global.App.Text.rcm.Get("c87207b82308cf5e747650ac085870b3e")
        Me._resetButton.Location = New System.Drawing.Point(188, 240)
        Me._resetButton.Name = "_resetButton"
        Me._resetButton.Size = New System.Drawing.Size(160, 30)
        Me._resetButton.Text = "Reset"
        '
        '_loggingGroupBox
        '
        Me._loggingGroupBox.Controls.AddRange(New System.Windows.Forms.Control() {Me._label4, Me._logFileNameTextBox, Me._label2, Me._loggingIntervalUpDown, Me._logStartButton})
        Me._loggingGroupBox.Location = New System.Drawing.Point(356, 32)
        Me._loggingGroupBox.Name = "_loggingGroupBox"
        Me._loggingGroupBox.Size = New System.Drawing.Size(224, 150)
        Me._loggingGroupBox.Text = "Logging"
        Me._label4.Location = New System.Drawing.Point(8, 20)
        Me._label4.Text = "File name"
        Me._logFileNameTextBox.Location = New System.Drawing.Point(8, 40)
        Me._logFileNameTextBox.Name = "_logFileNameTextBox"
        Me._logFileNameTextBox.Size = New System.Drawing.Size(208, 20)
        Me._label2.Location = New System.Drawing.Point(8, 74)
        Me._label2.Text = "Interval (s)"
        Me._loggingIntervalUpDown.Location = New System.Drawing.Point(120, 72)
        Me._loggingIntervalUpDown.Name = "_loggingIntervalUpDown"
        Me._loggingIntervalUpDown.Size = New System.Drawing.Size(60, 20)
        Me._loggingIntervalUpDown.Value = New Decimal(1)
        Me._logStartButton.Location = New System.Drawing.Point(8, 108)
        Me._logStartButton.Name = "_logStartButton"
        Me._logStartButton.Size = New System.Drawing.Size(208, 30)
        Me._logStartButton.Text = "StartCSV"
        '
        'Logos and labels; the version and shop labels start hidden
        '
        Me._quateviaPictureBox.Location = New System.Drawing.Point(356, 190)
        Me._quateviaPictureBox.Size = New System.Drawing.Size(112, 32)
        Me._optWmPictureBox.Location = New System.Drawing.Point(476, 190)
        Me._optWmPictureBox.Size = New System.Drawing.Size(104, 32)
        Me._label1.Location = New System.Drawing.Point(356, 228)
        Me._label1.Text = "Power meter"
        Me._label7.Location = New System.Drawing.Point(476, 228)
        Me._label7.Text = "Reading"
        Me._versionLabel.Location = New System.Drawing.Point(356, 252)
        Me._versionLabel.Name = "_versionLabel"
        Me._versionLabel.Visible = False
        Me._shopModeLabel.Location = New System.Drawing.Point(476, 252)
        Me._shopModeLabel.Name = "_shopModeLabel"
        Me._shopModeLabel.Text = "Shop mode"
        Me._shopModeLabel.Visible = False
        Me._portCheckedListBox.Name = "_portCheckedListBox"
        Me._portCheckedListBox.Visible = False
        '
        '_trackBar1: the test-mode slider, right of everything but the graph
        '
        Me._trackBar1.Location = New System.Drawing.Point(600, 32)
        Me._trackBar1.Maximum = 100
        Me._trackBar1.Name = "_trackBar1"
        Me._trackBar1.Orientation = System.Windows.Forms.Orientation.Vertical
        Me._trackBar1.Size = New System.Drawing.Size(45, 240)
        Me._trackBar1.TickFrequency = 10
        Me._trackBar1.Visible = False
        '
        '_zedGraphControl
        '
        Me._zedGraphControl.Location = New System.Drawing.Point(660, 32)
        Me._zedGraphControl.Name = "_zedGraphControl"
        Me._zedGraphControl.Size = New System.Drawing.Size(560, 240)
        '
        'LPM_Interface
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1230, 300)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me._printPanel, Me._runButton, Me._resetButton, Me._loggingGroupBox, Me._quateviaPictureBox, Me._optWmPictureBox, Me._label1, Me._label7, Me._versionLabel, Me._shopModeLabel, Me._portCheckedListBox, Me._trackBar1, Me._zedGraphControl, Me._statusStrip, Me._menuStrip})
        Me.MainMenuStrip = Me._menuStrip
        Me.Name = "LPM_Interface"
        Me.Text = "LPM_Interface"
        Me._statusStrip.ResumeLayout(False)
        Me._statusStrip.PerformLayout()
        Me._menuStrip.ResumeLayout(False)
        Me._menuStrip.PerformLayout()
        Me._printPanel.ResumeLayout(False)
        Me._chartPanel.ResumeLayout(False)
        Me._displayPanel.ResumeLayout(False)
        Me._displayPanel.PerformLayout()
        Me._loggingGroupBox.ResumeLayout(False)
        Me._loggingGroupBox.PerformLayout()
        CType(Me._loggingIntervalUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._quateviaPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._optWmPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._trackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
