Namespace LPM_Interface
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Chart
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Chart))
        Me.MenuBar = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.FileLoadMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.PageSetupMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ChannelMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.Channel1Option = New System.Windows.Forms.ToolStripMenuItem
        Me.Channel2Option = New System.Windows.Forms.ToolStripMenuItem
        Me.Channel3Option = New System.Windows.Forms.ToolStripMenuItem
        Me.LegendMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.LegendTopLeft = New System.Windows.Forms.ToolStripMenuItem
        Me.LegendTopRight = New System.Windows.Forms.ToolStripMenuItem
        Me.LegendBottomLeft = New System.Windows.Forms.ToolStripMenuItem
        Me.LegendBottomRight = New System.Windows.Forms.ToolStripMenuItem
        Me.BackColorMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.BackColorBlack = New System.Windows.Forms.ToolStripMenuItem
        Me.BackColorWhite = New System.Windows.Forms.ToolStripMenuItem
        Me.WbpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.WbpSwapOption = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog
        Me.PrintChooser = New System.Windows.Forms.PrintDialog
        Me.PrintDoc = New System.Drawing.Printing.PrintDocument
        Me.PageSetupBox = New System.Windows.Forms.PageSetupDialog
        Me.PreviewDialog = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintPanel = New System.Windows.Forms.Panel
        Me.GraphControl = New ZedGraph.ZedGraphControl
        Me.LogoPicture = New System.Windows.Forms.PictureBox
        Me.WatermarkPicture = New System.Windows.Forms.PictureBox
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.DateTimeLabel = New System.Windows.Forms.Label
        Me.FilenameLabel = New System.Windows.Forms.Label
        Me.MenuBar.SuspendLayout()
        Me.PrintPanel.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WatermarkPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuBar
        '
        Me.MenuBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.OptionsMenu})
        Me.MenuBar.Location = New System.Drawing.Point(0, 0)
        Me.MenuBar.Name = "MenuStrip"
        Me.MenuBar.Size = New System.Drawing.Size(825, 24)
        Me.MenuBar.TabIndex = 24
        Me.MenuBar.Text = "MenuStrip1"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileLoadMenu, Me.PageSetupMenu, Me.PrintPreviewMenu, Me.PrintMenu})
        Me.FileMenu.Name = "MenuFile"
        Me.FileMenu.Size = New System.Drawing.Size(35, 20)
        Me.FileMenu.Text = "File"
        '
        'FileLoadMenu
        '
        Me.FileLoadMenu.Name = "MenuFileLoad"
        Me.FileLoadMenu.Size = New System.Drawing.Size(137, 22)
        Me.FileLoadMenu.Text = "Open"
        '
        'PageSetupMenu
        '
        Me.PageSetupMenu.Name = "MenuPageSetup"
        Me.PageSetupMenu.Size = New System.Drawing.Size(137, 22)
        Me.PageSetupMenu.Text = "Page Setup"
        '
        'PrintPreviewMenu
        '
        Me.PrintPreviewMenu.Name = "MenuPrintPreview"
        Me.PrintPreviewMenu.Size = New System.Drawing.Size(137, 22)
        Me.PrintPreviewMenu.Text = "Print Preview"
        '
        'PrintMenu
        '
        Me.PrintMenu.Name = "MenuPrint"
        Me.PrintMenu.Size = New System.Drawing.Size(137, 22)
        Me.PrintMenu.Text = "Print"
        '
        'OptionsMenu
        '
        Me.OptionsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChannelMenu, Me.LegendMenu, Me.BackColorMenu, Me.WbpMenu})
        Me.OptionsMenu.Name = "MenuOptions"
        Me.OptionsMenu.Size = New System.Drawing.Size(56, 20)
        Me.OptionsMenu.Text = "Options"
        '
        'ChannelMenu
        '
        Me.ChannelMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Channel1Option, Me.Channel2Option, Me.Channel3Option})
        Me.ChannelMenu.Name = "OptionChannel"
        Me.ChannelMenu.Size = New System.Drawing.Size(152, 22)
        Me.ChannelMenu.Text = "Channel 1  (Left)"
        '
        'Channel1Option
        '
        Me.Channel1Option.Checked = True
        Me.Channel1Option.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Channel1Option.Name = "OptionChannel1"
        Me.Channel1Option.Size = New System.Drawing.Size(109, 22)
        Me.Channel1Option.Text = "Channel 2  (Right)"
        '
        'Channel2Option
        '
        Me.Channel2Option.Name = "OptionChannel2"
        Me.Channel2Option.Size = New System.Drawing.Size(109, 22)
        Me.Channel2Option.Text = "Channel 4  (AP)"
        '
        'Channel3Option
        '
        Me.Channel3Option.Name = "OptionChannel3"
        Me.Channel3Option.Size = New System.Drawing.Size(109, 22)
        Me.Channel3Option.Text = "Channel 5  (Alt)"
        '
        'LegendMenu
        '
        Me.LegendMenu.Checked = True
        Me.LegendMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LegendMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LegendTopLeft, Me.LegendTopRight, Me.LegendBottomLeft, Me.LegendBottomRight})
        Me.LegendMenu.Name = "OptionLegend"
        Me.LegendMenu.Size = New System.Drawing.Size(152, 22)
        Me.LegendMenu.Text = "Legend"
        '
        'LegendTopLeft
        '
        Me.LegendTopLeft.Name = "OptionLegendTL"
        Me.LegendTopLeft.Size = New System.Drawing.Size(136, 22)
        Me.LegendTopLeft.Tag = "TL"
        Me.LegendTopLeft.Text = "Top-Left"
        '
        'LegendTopRight
        '
        Me.LegendTopRight.Name = "OptionLegendTR"
        Me.LegendTopRight.Size = New System.Drawing.Size(136, 22)
        Me.LegendTopRight.Tag = "TR"
        Me.LegendTopRight.Text = "Top-Right"
        '
        'LegendBottomLeft
        '
        Me.LegendBottomLeft.Name = "OptionLegendBL"
        Me.LegendBottomLeft.Size = New System.Drawing.Size(136, 22)
        Me.LegendBottomLeft.Tag = "BL"
        Me.LegendBottomLeft.Text = "Bottom-Left"
        '
        'LegendBottomRight
        '
        Me.LegendBottomRight.Name = "OptionLegendBR"
        Me.LegendBottomRight.Size = New System.Drawing.Size(136, 22)
        Me.LegendBottomRight.Tag = "BR"
        Me.LegendBottomRight.Text = "Bottom-Right"
        '
        'BackColorMenu
        '
        Me.BackColorMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackColorBlack, Me.BackColorWhite})
        Me.BackColorMenu.Name = "OptionBackColor"
        Me.BackColorMenu.Size = New System.Drawing.Size(152, 22)
        Me.BackColorMenu.Text = "Background Color"
        '
        'BackColorBlack
        '
        Me.BackColorBlack.Name = "OptionBCBlack"
        Me.BackColorBlack.Size = New System.Drawing.Size(102, 22)
        Me.BackColorBlack.Tag = "Black"
        Me.BackColorBlack.Text = "Black"
        '
        'BackColorWhite
        '
        Me.BackColorWhite.Name = "OptionBCWhite"
        Me.BackColorWhite.Size = New System.Drawing.Size(102, 22)
        Me.BackColorWhite.Tag = "White"
        Me.BackColorWhite.Text = "White"
        '
        'WbpMenu
        '
        Me.WbpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WbpSwapOption})
        Me.WbpMenu.Enabled = False
        Me.WbpMenu.Name = "MenuWBP"
        Me.WbpMenu.Size = New System.Drawing.Size(152, 22)
        Me.WbpMenu.Text = "WBP"
        Me.WbpMenu.Visible = False
        '
        'WbpSwapOption
        '
        Me.WbpSwapOption.Enabled = False
        Me.WbpSwapOption.Name = "OptionWBPSwap"
        Me.WbpSwapOption.Size = New System.Drawing.Size(165, 22)
        Me.WbpSwapOption.Text = "Channel 3  (Swap)"
        Me.WbpSwapOption.Visible = False
        '
        'OpenDialog
        '
        Me.OpenDialog.FileName = "OpenFileDialog1"
        '
        'PrintChooser
        '
        Me.PrintChooser.UseEXDialog = True
        '
        'PreviewDialog
        '
        Me.PreviewDialog.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PreviewDialog.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PreviewDialog.ClientSize = New System.Drawing.Size(400, 300)
        Me.PreviewDialog.Enabled = True
        Me.PreviewDialog.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PreviewDialog.Name = "PrintPreviewDialog1"
        Me.PreviewDialog.Visible = False
        '
        'PrintPanel
        '
        Me.PrintPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PrintPanel.Controls.Add(Me.GraphControl)
        Me.PrintPanel.Controls.Add(Me.LogoPicture)
        Me.PrintPanel.Controls.Add(Me.WatermarkPicture)
        Me.PrintPanel.Controls.Add(Me.TitleLabel)
        Me.PrintPanel.Controls.Add(Me.DateTimeLabel)
        Me.PrintPanel.Controls.Add(Me.FilenameLabel)
        Me.PrintPanel.Location = New System.Drawing.Point(1, 26)
        Me.PrintPanel.Name = "pnlPrint"
        Me.PrintPanel.Size = New System.Drawing.Size(823, 631)
        Me.PrintPanel.TabIndex = 83
        '
        'GraphControl
        '
        Me.GraphControl.Location = New System.Drawing.Point(11, 40)
        Me.GraphControl.Name = "zg1"
        Me.GraphControl.ScrollGrace = 0
        Me.GraphControl.ScrollMaxX = 0
        Me.GraphControl.ScrollMaxY = 0
        Me.GraphControl.ScrollMaxY2 = 0
        Me.GraphControl.ScrollMinX = 0
        Me.GraphControl.ScrollMinY = 0
        Me.GraphControl.ScrollMinY2 = 0
        Me.GraphControl.Size = New System.Drawing.Size(801, 559)
        Me.GraphControl.TabIndex = 117
        '
        'LogoPicture
        '
        Me.LogoPicture.Image = CType(resources.GetObject("pbQUATEVIA1.Image"), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(16, 4)
        Me.LogoPicture.Name = "pbQUATEVIA1"
        Me.LogoPicture.Size = New System.Drawing.Size(112, 32)
        Me.LogoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoPicture.TabIndex = 105
        Me.LogoPicture.TabStop = False
        '
        'WatermarkPicture
        '
        Me.WatermarkPicture.Image = CType(resources.GetObject("pbOptbyWm1.Image"), System.Drawing.Image)
        Me.WatermarkPicture.Location = New System.Drawing.Point(608, 602)
        Me.WatermarkPicture.Name = "pbOptbyWm1"
        Me.WatermarkPicture.Size = New System.Drawing.Size(188, 26)
        Me.WatermarkPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.WatermarkPicture.TabIndex = 116
        Me.WatermarkPicture.TabStop = False
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(257, 11)
        Me.TitleLabel.Name = "lblTitle"
        Me.TitleLabel.Size = New System.Drawing.Size(309, 20)
        Me.TitleLabel.TabIndex = 80
        Me.TitleLabel.Text = "Date"
        '
        'DateTimeLabel
        '
        Me.DateTimeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimeLabel.Location = New System.Drawing.Point(13, 605)
        Me.DateTimeLabel.Name = "lblDateTime"
        Me.DateTimeLabel.Size = New System.Drawing.Size(249, 18)
        Me.DateTimeLabel.TabIndex = 13
        Me.DateTimeLabel.Text = "Time     "
        '
        'FilenameLabel
        '
        Me.FilenameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilenameLabel.Location = New System.Drawing.Point(563, 13)
        Me.FilenameLabel.Name = "lblFilename"
        Me.FilenameLabel.Size = New System.Drawing.Size(249, 18)
        Me.FilenameLabel.TabIndex = 11
        Me.FilenameLabel.Text = "Filename"
        Me.FilenameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Chart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(825, 658)
        Me.Controls.Add(Me.MenuBar)
        Me.Controls.Add(Me.PrintPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuBar
        Me.Name = "Chart"
        Me.Text = "Chart"
        Me.MenuBar.ResumeLayout(False)
        Me.MenuBar.PerformLayout()
        Me.PrintPanel.ResumeLayout(False)
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WatermarkPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuBar As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileLoadMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OptionsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChannelMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Channel1Option As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Channel2Option As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Channel3Option As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintChooser As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents LegendMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupBox As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PageSetupMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPanel As System.Windows.Forms.Panel
    Friend WithEvents DateTimeLabel As System.Windows.Forms.Label
    Friend WithEvents FilenameLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents LegendTopLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LegendTopRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LegendBottomLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LegendBottomRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents WatermarkPicture As System.Windows.Forms.PictureBox
    Friend WithEvents BackColorMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackColorBlack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackColorWhite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GraphControl As ZedGraph.ZedGraphControl
    Friend WithEvents WbpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WbpSwapOption As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
