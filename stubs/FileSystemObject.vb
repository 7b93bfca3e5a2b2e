' Stand-in for the COM class Scripting.FileSystemObject, which does not exist here. Mono's
' CreateObject makes the class whose ProgId fits, so CreateObject("Scripting.FileSystemObject")
' gets this one. Mode 1 of OpenTextFile reads and mode 2 writes from the start; any other mode is
' refused. A missing file is an error unless create is True.
Imports System.IO

Namespace Scripting
    <System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        Public Function FileExists(ByVal path As String) As Boolean
            Return File.Exists(path)
        End Function

        Public Sub DeleteFile(ByVal path As String, Optional ByVal force As Boolean = False)
            If force Then File.SetAttributes(path, FileAttributes.Normal)
            File.Delete(path)
        End Sub

        Public Function OpenTextFile(ByVal path As String, Optional ByVal iomode As Integer = 1, Optional ByVal create As Boolean = False) As TextStream
            If iomode <> 1 AndAlso iomode <> 2 Then Throw New ArgumentException("Invalid procedure call or argument")
            If Not File.Exists(path) Then
                If Not create Then Throw New FileNotFoundException("File not found", path)
                File.WriteAllText(path, "")
            End If
            If iomode = 2 Then Return New TextStream(New StreamWriter(path, False))
            Return New TextStream(New StreamReader(path))
        End Function
    End Class

    Public Class TextStream
        Private ReadOnly _reader As StreamReader
        Private ReadOnly _writer As StreamWriter

        Friend Sub New(ByVal reader As StreamReader)
            _reader = reader
        End Sub

        Friend Sub New(ByVal writer As StreamWriter)
            _writer = writer
            _writer.NewLine = vbCrLf
        End Sub

        Public ReadOnly Property AtEndOfStream() As Boolean
            Get
                Return _reader.EndOfStream
            End Get
        End Property

        Public Function ReadLine() As String
            Return _reader.ReadLine()
        End Function

        Public Sub WriteLine(ByVal text As String)
            _writer.WriteLine(text)
        End Sub

        Public Sub Close()
            If _reader IsNot Nothing Then _reader.Close() Else _writer.Close()
        End Sub
    End Class
End Namespace
