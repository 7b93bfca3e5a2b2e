' Wraps a System.IO.Ports.SerialPort whose settings are kept as strings and are only parsed and
' applied when OpenPort opens the port and attaches the DataReceived handler. The port's event
' thread appends received text to a shared buffer. GetData or GetDataWbp later cut the most recent
' framed message out of that buffer under the same lock and throw away older text. WriteData sends
' raw text. The combo-box helpers list enum and port names in the same form that OpenPort parses.
Imports System.IO.Ports
Imports System.Threading
Imports App.Text

Namespace LPM_Interface
Public Class CommMgr

    Private _baudRate As String = String.Empty
    Private _parity As String = String.Empty
    Private _stopBits As String = String.Empty
    Private _dataBits As String = String.Empty
    Private _portName As String = String.Empty
    ''' <summary>
    ''' Raw received text that has not yet been consumed; comPort_DataReceived appends to it and the
    ''' two Get methods trim it, always while holding MsgLock.
    ''' </summary>
    Private MsgBuff As String = ""
    Private MsgLock As New Object
    ''' <summary>
    ''' Shared slot that holds the last extracted message, but WriteData and a failed OpenPort also
    ''' overwrite it with an echo or error text.
    ''' </summary>
    Dim _NewMsg As String
    Public _line_counter As Long

    Private _comPort As New SerialPort
    Private _handShake As Boolean = True
    ''' <summary>
    ''' GetData treats the text between the last CR and the following LF as one message.
    ''' </summary>
    Private msgStart As Char = CChar(Microsoft.VisualBasic.vbCr)
    Private msgEnd As Char = CChar(Microsoft.VisualBasic.vbLf)

#Region "Construction/Destruction"
    Sub New(ByVal baud As String, ByVal par As String, ByVal sBits As String, ByVal dBits As String, ByVal name As String)
        _baudRate = baud
        _parity = par
        _stopBits = sBits
        _dataBits = dBits
        _portName = name
    End Sub

    ''' <summary>
    ''' Only the port name gets a value here, so OpenPort fails on Integer.Parse of the empty
    ''' strings until the other settings are assigned.
    ''' </summary>
    Sub New()
        _baudRate = String.Empty
        _parity = String.Empty
        _stopBits = String.Empty
        _dataBits = String.Empty
        _portName = ResourceStrings.L10n(4635)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' The settings properties only store strings; a change takes effect at the next OpenPort call,
    ''' which re-parses all of them.
    ''' </summary>
    Public Property [BaudRate]() As String
        Get
            Return _baudRate
        End Get
        Set(ByVal Value As String)
            _baudRate = Value
        End Set
    End Property

    Public Property [Parity]() As String
        Get
            Return _parity
        End Get
        Set(ByVal Value As String)
            _parity = Value
        End Set
    End Property

    Public Property [StopBits]() As String
        Get
            Return _stopBits
        End Get
        Set(ByVal Value As String)
            _stopBits = Value
        End Set
    End Property

    Public Property [DataBits]() As String
        Get
            Return _dataBits
        End Get
        Set(ByVal Value As String)
            _dataBits = Value
        End Set
    End Property

    Public Property [PortName]() As String
        Get
            Return _portName
        End Get
        Set(ByVal Value As String)
            _portName = Value
        End Set
    End Property

    ReadOnly Property [IsOpen]() As Boolean
        Get
            Return _comPort.IsOpen()
        End Get
    End Property
#End Region

#Region "Outgoing Data"

    ''' <summary>
    ''' If the port is closed it is opened with whatever settings the SerialPort already has, and
    ''' without the DataReceived handler that OpenPort attaches.
    ''' </summary>
    Public Sub WriteData(ByVal msg As String)
        If Not (_comPort.IsOpen = True) Then
            _comPort.Open()
        End If
        _comPort.Write(msg)
        _NewMsg = msg & "" & System.Environment.NewLine & ""

    End Sub


#End Region

#Region "Incoming Data"

    Public Function GetDataWbp() As String
        '
        Dim NewMsg As String = ""
        Dim mStart As Integer
        Dim mStop As Integer
        Dim mDiff As String

        '
        ' If the port is not open then don't bother
        ' 
        If (_comPort.IsOpen = False) Then Return NewMsg

        '
        ' Find the last start and stop chars, extract data in between
        '   and remove from the buffer
        ' 
        SyncLock MsgLock
            ' InStrRev is 1-based, so mStop-1 characters lie before the last end marker, and mDiff
            ' is exactly that prefix.
            mStop = InStrRev(MsgBuff, ResourceStrings.L10n(6729))
            If mStop = 0 Then Return NewMsg
            mDiff = MsgBuff.Substring(0, mStop - 1)

            mStart = InStrRev(mDiff, ResourceStrings.L10n(6736))
            If mStart = 0 Then Return NewMsg

            ' Index mStart+2 is three characters past the start of the found marker; with the
            ' marker at position 4, text is taken from zero-based index 6. Cutting MsgBuff at
            ' mStop drops everything before the end marker along with its first character.
            _NewMsg = mDiff.Substring(mStart + 2)
            MsgBuff = MsgBuff.Substring(mStop)
        End SyncLock
        '
        ' Set the new message
        '
        Interlocked.Increment(_line_counter)
        NewMsg = _NewMsg

        Return NewMsg
    End Function


    Public Function [GetData]() As String
        '
        Dim NewMsg As String = ""
        Dim mStart As Integer
        Dim mStop As Integer
        Dim mDiff As String

        '
        ' If the port is not open then don't bother
        ' 
        If (_comPort.IsOpen = False) Then Return NewMsg

        '
        ' Find the last start and stop chars, extract data in between
        '   and remove from the buffer
        ' 
        SyncLock MsgLock
            mStop = InStrRev(MsgBuff, msgEnd)
            ' When the buffer holds an end marker but no start marker, the function returns an
            ' empty string and the buffer stays unchanged. Leaving the SyncLock early still
            ' releases the lock.
            If mStop = 0 Then Return NewMsg
            mDiff = MsgBuff.Substring(0, mStop - 1)

            mStart = InStrRev(mDiff, msgStart)
            If mStart = 0 Then Return NewMsg

            ' For MsgBuff "x" & vbCr & "AB" & vbLf: mStop is 5, mDiff is "x" & vbCr & "AB", mStart
            ' is 2, and Substring(2) gives "AB". MsgBuff then becomes empty.
            _NewMsg = mDiff.Substring(mStart)
            MsgBuff = MsgBuff.Substring(mStop)
        End SyncLock
        ' The counter rises once for each message extracted. Interlocked keeps the increment
        ' atomic, since the counter is incremented outside the lock.
        Interlocked.Increment(_line_counter)
        NewMsg = _NewMsg
        '
        ' Set the new message
        '
        Return NewMsg
    End Function


#End Region

#Region "Open / Close Port"
    '
    ' Summary: PUBLIC
    '   Open communications with the comm port according to
    '   the current settings.
    ' 
    ' Parameters:  None
    Public Function OpenPort() As Boolean

        Try
            '
            ' First close the port if it is open
            '
            If _comPort.IsOpen = True Then
                _comPort.Close()
            End If

            ' Set the port's settings
            _comPort.BaudRate = Integer.Parse(_baudRate)
            _comPort.DataBits = Integer.Parse(_dataBits)
            ' Enum.Parse expects an enum member name such as those listed by SetStopBitValues and
            ' SetParityValues; other text throws and makes the function return False.
            _comPort.StopBits = CType([Enum].Parse(GetType(System.IO.Ports.StopBits), _stopBits), System.IO.Ports.StopBits)
            _comPort.Parity = CType([Enum].Parse(GetType(System.IO.Ports.Parity), _parity), System.IO.Ports.Parity)
            _comPort.PortName = _portName


            '
            ' Open the port
            '
            _comPort.Open()
            _comPort.NewLine = ResourceStrings.L10n(6743)

            '
            ' Set the handler
            '
            RemoveHandler _comPort.DataReceived, AddressOf comPort_DataReceived
            AddHandler _comPort.DataReceived, AddressOf comPort_DataReceived

            Return True

        Catch exc As Exception
            ' The exception text is stored where a caller of GetData would otherwise find the last
            ' message.
            _NewMsg = exc.Message() + System.Environment.NewLine + ""
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Closing leaves the handler attached and MsgBuff untouched, so unread text is still there
    ''' after a later reopen.
    ''' </summary>
    Public Sub ClosePort()
        '
        ' Close the port if it is open
        '
        If _comPort.IsOpen = True Then
            _comPort.Close()
        End If
    End Sub

#End Region

#Region "Usage"

    Public Sub SetParityValues(ByVal obj As Object)
        Dim str As String
        For Each str In [System].Enum.GetNames(GetType(System.IO.Ports.Parity))
            ' The parameter must be a ComboBox or the cast throws. Items are appended without
            ' clearing, so calling this twice lists each name twice.
            CType(obj, ComboBox).Items.Add(str)
        Next
    End Sub

    Public Sub SetStopBitValues(ByVal obj As Object)
        Dim str As String
        For Each str In [System].Enum.GetNames(GetType(System.IO.Ports.StopBits))
            CType(obj, ComboBox).Items.Add(str)
        Next
    End Sub

    Public Sub SetPortNameValues(ByVal obj As Object)
        Dim str As String
        For Each str In SerialPort.GetPortNames()
            CType(obj, ComboBox).Items.Add(str)
        Next
    End Sub
#End Region

#Region "Buffer and Message Data"

    ''' <summary>
    ''' SerialPort raises DataReceived on its own thread, so MsgBuff is appended here while GetData
    ''' and GetDataWbp cut it on the caller's thread, each under MsgLock.
    ''' </summary>
    Private Sub comPort_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

        If _comPort.IsOpen = False Then Exit Sub

        Try
            SyncLock MsgLock
                ' ReadExisting returns whatever bytes the port has available, so one event can add
                ' a partial message or several messages.
                MsgBuff = MsgBuff + _comPort.ReadExisting()
                Dim brl As Integer = MsgBuff.Length()
                ' Only the newest 4096 characters are kept; at a length of 4100, Substring(4)
                ' drops the oldest four.
                If brl > 4096 Then
                    MsgBuff = MsgBuff.Substring(brl - 4096)
                End If
            End SyncLock
        Catch exc As Exception
        End Try

    End Sub


#End Region
    Public Enum MessageType
        Incoming
        Outgoing
        [Normal]
        [Warning]
        [Error]
    End Enum
    Private Function HexIt(ByVal myString As String) As String 'this works for ASCII characters, not unicode
        Dim myByte As Object
        Dim myHexVal As String = ResourceStrings.L10n(3980)
        Dim i As Object
        Dim myHexStr As String = ""
        For i = 1 To Len(myString)
            ' Each character code is split into its high and low four bits, and each part selects
            ' one character of the lookup string. For code 65, Int(65/16)+1 is 5 and (65 Mod 16)+1
            ' is 2.
            myByte = Asc(Mid(myString, i, 1))
            myHexStr = myHexStr & _
            Mid(myHexVal, Int(myByte / 16) + 1, 1) & _
            Mid(myHexVal, (myByte Mod 16) + 1, 1)
        Next i
        Return myHexStr
    End Function

End Class
End Namespace
