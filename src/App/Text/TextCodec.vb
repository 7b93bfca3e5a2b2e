' Rounds a price to a step size that grows with the price and then marks it up, splits text into
' tokens using a fixed set of separator letters with "^" escapes, and converts between text or
' bytes and a form that uses two letters per byte. The encoders take each byte's high and low
' nibble and use it as a position in a 16-letter alphabet. The decoders reverse this, so every
' function must use the same alphabet string. SplitTokens fills a 1-based array supplied by the
' caller and calls IsSeparator on each character.
Imports System.Reflection

Namespace App.Text
Module TextCodec
Private Declare Auto Function AddFontMemResourceEx Lib "Gdi32.dll" Alias "AddFontMemResourceEx" _
   (ByVal fontData As IntPtr, _
   ByVal fontDataLength As Integer, _
   ByVal reserved As Integer, _
   ByRef fontCount As Integer) As IntPtr

    Public Function ComputeAdjustedPrice(ByVal price As Object) As Double
        Dim roundedValue As Object
        Dim stepSize As Integer
        stepSize = 10
        Select Case price
        Case Is < 15
            roundedValue = 10
        Case Is < 35
            roundedValue = 10
        Case Is < 50
            stepSize = 10
        Case Is < 150
            stepSize = 20
        Case Is < 350
            stepSize = 50
        Case Is < 500
            stepSize = 100
        Case Is < 1500
            stepSize = 200
        Case Is < 3500
            stepSize = 500
        Case Is < 5000
            stepSize = 1000
        Case Is < 10000
            stepSize = 2000
        Case Else
            stepSize = 5000
        End Select

        ' The name of the static Math method comes from ResourceStrings.GetString(3956), and it is
        ' called by reflection with price divided by stepSize.
        roundedValue = GetType(Math).InvokeMember(ResourceStrings.GetString(3956), _
            BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, _
            Nothing, Nothing, New Object() {price / stepSize}) * stepSize

        If roundedValue = 0 Then
            ComputeAdjustedPrice = 11
        Else
            ComputeAdjustedPrice = roundedValue * 1.02
        End If

    End Function


    ''' <summary>
    ''' The caller must size tokens; slot 0 is never written. A "%" stops the scan. Example: "^aFb^"
    ''' gives one token, "aFb", because the opening "^" makes the "F" separator part of the token
    ''' and the second "^" closes it.
    ''' </summary>
    Public Function SplitTokens(ByVal text As String, ByRef tokens() As String) As Integer
        Dim isEscape As Boolean
        Dim currentChar As String
        Dim inToken As Boolean
        Dim escaped As Boolean
        Dim count, index As Integer

        Select Case Len(text)
        ' Empty text returns 0 without clearing tokens.
        Case 0
            SplitTokens = 0
        Case Else
            count = 0
            inToken = False
            escaped = False
            For index = 1 To Len(text)
                isEscape = False
                currentChar = Mid(text, index, 1)
                If currentChar = "%" Then Exit For
                If currentChar = "^" Then isEscape = True
                Select Case inToken
                Case False
                    If (Not IsSeparator(currentChar)) And Not _
                        isEscape Then
                        count = count + 1
                        tokens(count) = currentChar
                        inToken = True
                    Else
                        escaped = isEscape
                    End If
                Case True
                    If (IsSeparator(currentChar) And Not _
                        escaped) Or _
                        (isEscape And escaped) Then
                        escaped = False
                        inToken = False
                    Else
                        tokens(count) = tokens(count) + currentChar
                    End If
                End Select
            Next index
            ' Clears slots left over from earlier calls so they hold no stale tokens.
            For index = count + 1 To UBound(tokens)
                tokens(index) = ""
            Next index
            SplitTokens = count
        End Select
    End Function

    Public Function IsSeparator(ByVal character As String) As Boolean
        IsSeparator = False
        If InStr("FSRVREcLdXOc", character) > 0 Then IsSeparator = True
    End Function

    ''' <summary>
    ''' Example: byte 75 is 4*16+11, which maps to the 5th and 12th letters, giving "NY".
    ''' </summary>
    Private Function EncodeBytes(ByVal data As Byte()) As String
        Dim alphabet = "MPLKNEXBGCWYQAUV"
        Dim index, value
        Dim result As String = ""
        For index = 0 To UBound(data)
            value = data(index)
            result = result & Mid(alphabet, Int(value / 16) + 1, 1) & _
                Mid(alphabet, (value Mod 16) + 1, 1)
        Next
        EncodeBytes = result
    End Function


    ''' <summary>
    ''' Each character becomes one byte; an empty string gives an empty array.
    ''' </summary>
    Private Function StringToBytes(ByVal source As String) As Byte()
        Dim bytes(Len(source) - 1) As Byte
        For i = 1 To Len(source)
            bytes(i - 1) = Asc(Mid(source, i, 1))
        Next
        StringToBytes = bytes
    End Function

    ''' <summary>
    ''' Loops over each byte; an empty array gives "".
    ''' </summary>
    Private Function BytesToString(ByVal data As Byte()) As String
        Dim i As Integer
        Dim s As String = ""
        For i = 0 To UBound(data)
            s = s & Chr(data(i))
        Next i
        BytesToString = s
    End Function

    ''' <summary>
    ''' UCase lets lowercase input decode; each pair of letters turns "NY" back into Chr(75).
    ''' </summary>
    Private Function DecodeString(ByVal encoded As String) As String
        Dim alphabet = "MPLKNEXBGCWYQAUV"
        Dim i
        Dim charCode As Integer
        Dim result As String = ""
        Dim upperText As String
        upperText = UCase(encoded)
        For i = 1 To Len(upperText) Step 2

            charCode = CInt((InStr(alphabet, Mid(upperText, i, 1)) - 1) * 16) + _
                            CInt((InStr(alphabet, Mid(upperText, i + 1, 1)) - 1))
            result = result + Chr(charCode)
        Next i
        DecodeString = result
    End Function


    ''' <summary>
    ''' Uses the same mapping as EncodeBytes, but takes its codes from Asc of each character.
    ''' </summary>
    Private Function EncodeString(ByVal source As String) As String
        Dim alphabet = "MPLKNEXBGCWYQAUV"
        Dim i, charCode
        Dim result As String = ""
        For i = 1 To Len(source)

            charCode = Asc(Mid(source, i, 1))
            result = result & Mid(alphabet, Int(charCode / 16) + 1, 1) & _
                Mid(alphabet, (charCode Mod 16) + 1, 1)

        Next
        EncodeString = result
    End Function


    ''' <summary>
    ''' Reads the letters from right to left with weights 16^i, so "NMMM" is 16384. Totals of 32768
    ''' or more wrap as 16-bit two's complement, so "VVVV" (65535) gives -1.
    ''' </summary>
    Private Function DecodeSignedWord(ByVal encoded As String)
        Dim alphabet = "MPLKNEXBGCWYQAUV"
        Dim i, signedValue, length
        Dim total As Object = 0
        length = Len(encoded)
        For i = 0 To Len(encoded) - 1
            total = total + Val(InStr(alphabet, Mid(encoded, length - i, 1)) - 1) * 16 ^ i
        Next i
        If total < 32768 Then
            signedValue = total
        Else
            signedValue = total - 65535 - 1
        End If
        DecodeSignedWord = signedValue
    End Function
End Module
End Namespace
