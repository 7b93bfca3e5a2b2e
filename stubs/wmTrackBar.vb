' Stand-in for the wmControls library's wmTrackBar, which no registry serves: a slider whose
' Value the program reads and sets.
Namespace wmControls
    Public Class wmTrackBar
        Inherits System.Windows.Forms.TrackBar
    End Class
End Namespace
