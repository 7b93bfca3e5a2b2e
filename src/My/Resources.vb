' Stand-in for the program's hidden resources, which are not in the sources. It decodes nothing:
' each property gives back its own key as text.
Namespace My.Resources
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources
        Friend ReadOnly Property c1f295eea76aa347c3d31394d1b02667d() As String
            Get
                Return "c1f295eea76aa347c3d31394d1b02667d"
            End Get
        End Property
    End Module
End Namespace
