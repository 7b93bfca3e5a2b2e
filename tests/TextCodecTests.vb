Imports Xunit
Imports App.Text

Public Class TextCodecTests
    <Fact>
    Public Sub SeparatorsSplitTokensFromIndexOneAndPercentEndsTheScan()
        Dim tokens(5) As String
        ' "S" and "X" both separate, "SS" yields no empty token, and "%" stops the scan, dropping
        ' "S9"; slot 0 stays untouched.
        Assert.Equal(3, TextCodec.SplitTokens("12SS3.5X-4%S9", tokens))
        Assert.Equal({Nothing, "12", "3.5", "-4", "", ""}, tokens)
        ' Semicolon, comma and space don't separate, so everything lands in slot 1.
        Assert.Equal(1, TextCodec.SplitTokens("1;2,3 4", tokens))
        Assert.Equal("1;2,3 4", tokens(1))
        Assert.Equal(0, TextCodec.SplitTokens("", tokens))
    End Sub

    <Fact>
    Public Sub CaretLetsSeparatorsIntoATokenUntilTheNextCaret()
        Dim tokens(3) As String
        ' Carets keep "aSb" whole; the following "S" then separates "7".
        Assert.Equal(2, TextCodec.SplitTokens("^aSb^S7", tokens))
        Assert.Equal({"aSb", "7"}, {tokens(1), tokens(2)})
    End Sub

    <Fact>
    Public Sub UnusedSlotsFromAnEarlierCallAreCleared()
        Dim tokens(4) As String
        TextCodec.SplitTokens("1S2S3S4", tokens)
        ' Slots 2 to 4 from the previous call become empty strings.
        Assert.Equal(1, TextCodec.SplitTokens("9", tokens))
        Assert.Equal({"9", "", "", ""}, tokens.Skip(1))
    End Sub
End Class
