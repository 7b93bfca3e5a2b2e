Namespace LPM_Interface
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(About))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ProductNameLabel = New System.Windows.Forms.Label
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.Copyright2Label = New System.Windows.Forms.Label
        Me.Email2Label = New System.Windows.Forms.Label
        Me.OkButton = New System.Windows.Forms.Button
        Me.Email2Link = New System.Windows.Forms.LinkLabel
        Me.WebSiteLink = New System.Windows.Forms.LinkLabel
        Me.Copyright1Label = New System.Windows.Forms.Label
        Me.Email3Link = New System.Windows.Forms.LinkLabel
        Me.Email3Label = New System.Windows.Forms.Label
        Me.NplotTextBox = New System.Windows.Forms.TextBox
        Me.NplotLink = New System.Windows.Forms.LinkLabel
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(49, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(299, 83)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ProductNameLabel
        '
        Me.ProductNameLabel.AutoSize = True
        Me.ProductNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductNameLabel.Location = New System.Drawing.Point(39, 117)
        Me.ProductNameLabel.Name = "lblProductName"
        Me.ProductNameLabel.Size = New System.Drawing.Size(319, 20)
        Me.ProductNameLabel.TabIndex = 1
        Me.ProductNameLabel.Text = "LaserBee Optoelectonic Applications Station"
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.Location = New System.Drawing.Point(104, 145)
        Me.VersionLabel.Name = "lblVersion"
        Me.VersionLabel.Size = New System.Drawing.Size(170, 18)
        Me.VersionLabel.TabIndex = 2
        Me.VersionLabel.Text = "Version x.x.x.x"
        '
        'Copyright2Label
        '
        Me.Copyright2Label.AutoSize = True
        Me.Copyright2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copyright2Label.Location = New System.Drawing.Point(49, 252)
        Me.Copyright2Label.Name = "lblCopyright2"
        Me.Copyright2Label.Size = New System.Drawing.Size(300, 16)
        Me.Copyright2Label.TabIndex = 3
        Me.Copyright2Label.Text = "This program comes with ABSOLUTELY NO WARRANTY."
        '
        'Email2Label
        '
        Me.Email2Label.AutoSize = True
        Me.Email2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Email2Label.Location = New System.Drawing.Point(100, 197)
        Me.Email2Label.Name = "lblEmail1"
        Me.Email2Label.Size = New System.Drawing.Size(45, 16)
        Me.Email2Label.TabIndex = 4
        Me.Email2Label.Text = "email:"
        '
        'OkButton
        '
        Me.OkButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OkButton.Location = New System.Drawing.Point(333, 347)
        Me.OkButton.Name = "btnOK"
        Me.OkButton.Size = New System.Drawing.Size(52, 32)
        Me.OkButton.TabIndex = 6
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'Email2Link
        '
        Me.Email2Link.AutoSize = True
        Me.Email2Link.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Email2Link.Location = New System.Drawing.Point(146, 197)
        Me.Email2Link.Name = "lblEmail2"
        Me.Email2Link.Size = New System.Drawing.Size(139, 16)
        Me.Email2Link.TabIndex = 7
        Me.Email2Link.TabStop = True
        Me.Email2Link.Text = "support@laser-station.example"
        '
        'WebSiteLink
        '
        Me.WebSiteLink.AutoSize = True
        Me.WebSiteLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebSiteLink.Location = New System.Drawing.Point(111, 223)
        Me.WebSiteLink.Name = "lblWebSite"
        Me.WebSiteLink.Size = New System.Drawing.Size(154, 16)
        Me.WebSiteLink.TabIndex = 8
        Me.WebSiteLink.TabStop = True
        Me.WebSiteLink.Text = "www.laser-station.example"
        '
        'Copyright1Label
        '
        Me.Copyright1Label.AutoSize = True
        Me.Copyright1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copyright1Label.Location = New System.Drawing.Point(81, 171)
        Me.Copyright1Label.Name = "lblCopyright1"
        Me.Copyright1Label.Size = New System.Drawing.Size(243, 16)
        Me.Copyright1Label.TabIndex = 9
        Me.Copyright1Label.Text = "Copyright © 2004-2010 Alex Morgan"
        '
        'Email3Link
        '
        Me.Email3Link.AutoSize = True
        Me.Email3Link.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Email3Link.Location = New System.Drawing.Point(146, 277)
        Me.Email3Link.Name = "lblEmail3"
        Me.Email3Link.Size = New System.Drawing.Size(151, 16)
        Me.Email3Link.TabIndex = 11
        Me.Email3Link.TabStop = True
        Me.Email3Link.Text = "team@laser-station.example"
        '
        'Email3Label
        '
        Me.Email3Label.AutoSize = True
        Me.Email3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Email3Label.Location = New System.Drawing.Point(100, 277)
        Me.Email3Label.Name = "Label1"
        Me.Email3Label.Size = New System.Drawing.Size(45, 16)
        Me.Email3Label.TabIndex = 10
        Me.Email3Label.Text = "email:"
        '
        'NplotTextBox
        '
        Me.NplotTextBox.BackColor = System.Drawing.SystemColors.Menu
        Me.NplotTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NplotTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NplotTextBox.Location = New System.Drawing.Point(96, 306)
        Me.NplotTextBox.Multiline = True
        Me.NplotTextBox.Name = "txtNplot"
        Me.NplotTextBox.Size = New System.Drawing.Size(204, 38)
        Me.NplotTextBox.TabIndex = 12
        Me.NplotTextBox.Text = "NPlot 2.2 © Chris Taylor"
        Me.NplotTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NplotLink
        '
        Me.NplotLink.AutoSize = True
        Me.NplotLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NplotLink.Location = New System.Drawing.Point(133, 337)
        Me.NplotLink.Name = "lblLinkNplot"
        Me.NplotLink.Size = New System.Drawing.Size(139, 15)
        Me.NplotLink.TabIndex = 13
        Me.NplotLink.TabStop = True
        Me.NplotLink.Text = "www.codeproject.com"
        '
        'About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(397, 391)
        Me.Controls.Add(Me.NplotLink)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.NplotTextBox)
        Me.Controls.Add(Me.Email3Link)
        Me.Controls.Add(Me.Email3Label)
        Me.Controls.Add(Me.Copyright1Label)
        Me.Controls.Add(Me.WebSiteLink)
        Me.Controls.Add(Me.Email2Link)
        Me.Controls.Add(Me.Email2Label)
        Me.Controls.Add(Me.Copyright2Label)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.ProductNameLabel)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "About"
        Me.Text = "About"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ProductNameLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents Copyright2Label As System.Windows.Forms.Label
    Friend WithEvents Email2Label As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents Email2Link As System.Windows.Forms.LinkLabel
    Friend WithEvents WebSiteLink As System.Windows.Forms.LinkLabel
    Friend WithEvents Copyright1Label As System.Windows.Forms.Label
    Friend WithEvents Email3Link As System.Windows.Forms.LinkLabel
    Friend WithEvents Email3Label As System.Windows.Forms.Label
    Friend WithEvents NplotTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NplotLink As System.Windows.Forms.LinkLabel


End Class
End Namespace
