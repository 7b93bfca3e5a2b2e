' Holds the main window's control references and the state it keeps for meter readings, logging,
' charting and serial settings, as one part of a partial Windows Forms class. Construction first
' runs the field initializers, which create the CommMgr instance and the empty chart point lists,
' and then calls InitializeComponent to build the controls. Dispose releases the designer's
' component container before the base form tears down its own resources. Apart from their
' initializers, nothing here reads or writes the reading, logging or graph fields.
Imports System.ComponentModel

Imports LPM_Interface.CommMgr


Imports ZedGraph
Imports System.IO.Ports

Namespace LPM_Interface
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class LPM_Interface
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared Friend WithEvents, so handlers bound with a Handles clause are
    ''' moved to whatever control is later assigned to the field. Until InitializeComponent runs,
    ''' all of these fields are Nothing.
    ''' </summary>
    Friend WithEvents _statusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents _statusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _progressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents _refreshTimer As System.Windows.Forms.Timer
    Friend WithEvents _runButton As System.Windows.Forms.Button
    Friend WithEvents _resetButton As System.Windows.Forms.Button
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _menuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents _fileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _fileExitMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _optionsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _commPortMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _com1Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _channelMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _channel1Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _channel2Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _channel3Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _loggingMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _logAutostartMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _viewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _viewChartMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _helpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _helpAboutMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _label1 As System.Windows.Forms.Label
    Friend WithEvents _loggingGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _label2 As System.Windows.Forms.Label
    Friend WithEvents _loggingIntervalUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _logStartButton As System.Windows.Forms.Button
    Friend WithEvents _logFileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _portCheckedListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents _chartPanel As System.Windows.Forms.Panel
    Friend WithEvents _displayPanel As System.Windows.Forms.Panel
    Friend WithEvents _maxTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _label6 As System.Windows.Forms.Label
    Friend WithEvents _avgTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _milliwattTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _label3 As System.Windows.Forms.Label
    Friend WithEvents _fileLoadMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _fileSaveMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _label4 As System.Windows.Forms.Label
    Friend WithEvents _quateviaPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _label7 As System.Windows.Forms.Label
    Friend WithEvents _sevenSegmentArray As SevenSegments.SevenSegmentArray
    Friend WithEvents _comDummyMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _versionLabel As System.Windows.Forms.Label
    Friend WithEvents _optWmPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _zedGraphControl As ZedGraph.ZedGraphControl
    Friend WithEvents _printDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents _printDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents _pageSetupDialog As System.Windows.Forms.PageSetupDialog
    Friend WithEvents _printPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents _printPreviewDialog2 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents _printDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents _graphMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _printPreviewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _printPanel As System.Windows.Forms.Panel
    Friend WithEvents _shopModeLabel As System.Windows.Forms.Label
    Friend WithEvents _baudRateMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _baud300Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _baud1200Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _baud2400Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _baud4800Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _baud9600Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _baud19200Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _meterMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _trackBar1 As wmControls.wmTrackBar
    Friend WithEvents _helpHelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _debugMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _testModeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _label9 As System.Windows.Forms.Label

    ''' <summary>
    ''' This initializer runs before the constructor body, so the communication manager already
    ''' exists when InitializeComponent builds the controls.
    ''' </summary>
    Dim _commManager As CommMgr = New CommMgr()
    Dim _isInitialized As Boolean = True
    Dim _elapsedSeconds As Double
    ''' <summary>
    ''' Both fields are typed Object, so any member call on them is resolved at run time rather than
    ''' checked by the compiler.
    ''' </summary>
    Dim _logStream As Object
    Dim _fileSystem As Object
    Dim _logFilePath As String
    Dim _isRecording As Boolean = False
    Dim _isLogFileOpen As Boolean = False
    Dim _recordStartTime As Double
    Dim _lastLogTime As Double

    ''' <summary>
    ''' Strings.Right takes a string, so the integer 4515 is first converted to the text "4515".
    ''' Taking its rightmost four characters leaves the value unchanged as "4515".
    ''' </summary>
    Public _BaudRate As String = Strings.Right(4515, 4)

    ''' <summary>
    ''' None of these Double accumulators has an initializer, so every count, sum, average, minimum
    ''' and maximum starts at 0. A first reading compared against a minimum of 0 would not replace
    ''' it unless it was below zero.
    ''' </summary>
    Dim _primaryCount As Double
    Dim _primaryReading As Double
    Dim _primaryMaximum As Double
    Dim _secondaryReading As Double
    Dim _secondaryMaximum As Double
    Dim _secondaryStartValue As Double
    Dim _primaryMinimum As Double
    Dim _secondaryMinimum As Double
    Dim _primaryAverage As Double
    Dim _primarySum As Double
    Dim _secondaryCount As Double
    Dim _secondaryAverage As Double
    Dim _secondarySum As Double

    Public nPoints As Integer = 226

    ''' <summary>
    ''' A VB array declared with upper bound 1 holds two elements, at indices 0 and 1. That gives
    ''' one name slot and one unit slot for each of two channels.
    ''' </summary>
    Dim _channelNames(1) As String
    Dim _channelUnits(1) As String
    Dim _pointIndex As Integer

    Dim _isLogAutostart As Boolean = False
    Dim _hasLogStarted As Boolean = False

#Region "Graph Variables"
    Private _graphPane As GraphPane

    ''' <summary>
    ''' The four point lists are created with the form, so they are never Nothing and start empty.
    ''' </summary>
    Private _dataPoints As New PointPairList()
    Private _averagePoints As New PointPairList()
    Private _maxPoints As New PointPairList()
    Private _auxPoints As New PointPairList()

    'Line objects to plot the point pair lists
    Private _dataCurve As LineItem
    ''' <summary>
    ''' The LineItem fields have no initializer and stay Nothing until a curve is assigned to them.
    ''' Any code that touches a curve before that point would fail.
    ''' </summary>
    Private _averageCurve As LineItem
    Private _maxCurve As LineItem
    Private _curve4 As LineItem
#End Region

    ''' <summary>
    ''' Only the primary channel is enabled by default, because a Boolean without an initializer,
    ''' such as the secondary flag, defaults to False.
    ''' </summary>
    Dim _usesPrimaryChannel As Boolean = True
    Dim _usesSecondaryChannel As Boolean
    Dim _badMessageCount As Integer = 0
    Dim _fullRange As Boolean
    Dim _keySequenceIndex As Integer
    Dim _areToolsVisible As Boolean


    ''' <summary>
    ''' InitializeComponent must run before any code touches the control fields.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' The container is disposed only on an explicit Dispose, where disposing is True, and
            ' only when the designer actually created one.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

End Namespace
