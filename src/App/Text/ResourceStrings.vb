' Stand-in for the program's hidden string store, which is not in the sources. It decodes
' nothing: each accessor gives back the key or the number it is handed, as text, so every hidden
' string stays non-empty and distinct.
Namespace App.Text
    Friend Module ResourceStrings
        Public Function GetString(ByVal id As Integer) As String
            Return CStr(id)
        End Function

        Public Function L10n(ByVal id As Integer) As String
            Return CStr(id)
        End Function
    End Module

    Friend Module rcm
        Public Function [Get](ByVal key As String) As String
            Return key
        End Function
    End Module
End Namespace
