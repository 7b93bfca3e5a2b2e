Namespace LPM_Interface
Public Class About

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.VersionLabel.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
    End Sub

    Private Sub WebSiteLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles WebSiteLink.LinkClicked
        ' The shell opens the address with the registered handler; if no handler exists,
        ' Process.Start throws.
        System.Diagnostics.Process.Start("www.laser-station.example")
    End Sub

    Private Sub Email2Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Email2Link.LinkClicked
        ' The mailto scheme makes the shell open the default mail client with the recipient filled
        ' in. With no mail handler registered, this call throws like the web link does.
        System.Diagnostics.Process.Start("mailto:support@laser-station.example")
    End Sub

    Private Sub Email3Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Email3Link.LinkClicked
        System.Diagnostics.Process.Start("mailto:team@laser-station.example")
    End Sub

    Private Sub NplotLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles NplotLink.LinkClicked
        ' Like the web site link, this address has no scheme, so the shell must resolve it.
        System.Diagnostics.Process.Start("www.codeproject.com")
    End Sub
End Class
End Namespace
