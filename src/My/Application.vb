Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The default form instance from My.Forms becomes the startup window.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.My.Forms.LPM_Interface
        End Sub
    End Class
End Namespace
