Namespace LPM_Interface
Partial Class LPM_Interface
    Inherits System.Windows.Forms.Form

    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabelOne As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelTwo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents UpdateTimer As System.Windows.Forms.Timer
    Private WithEvents ButtonOne As System.Windows.Forms.Button
    Private WithEvents ButtonTwo As System.Windows.Forms.Button
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuItemFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemPrimary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSecondary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemThird As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFourth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFifth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSixth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSeventh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEighth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemNinth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemTenth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEleventh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemTwelfth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemThirteenth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFourteenth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelOne As System.Windows.Forms.Label
    Friend WithEvents SettingsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LabelTwo As System.Windows.Forms.Label
    Friend WithEvents CountUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonThree As System.Windows.Forms.Button
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CheckList As System.Windows.Forms.CheckedListBox
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents PanelSecondary As System.Windows.Forms.Panel
    Friend WithEvents TextBoxTwo As System.Windows.Forms.TextBox
    Friend WithEvents LabelThree As System.Windows.Forms.Label
    Friend WithEvents TextBoxThree As System.Windows.Forms.TextBox
    Friend WithEvents LabelFour As System.Windows.Forms.Label
    Friend WithEvents TextBoxFour As System.Windows.Forms.TextBox
    Friend WithEvents LabelFive As System.Windows.Forms.Label
    Friend WithEvents MenuItemFifteenth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSixteenth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelSix As System.Windows.Forms.Label
    Friend WithEvents Logo As System.Windows.Forms.PictureBox
    Friend WithEvents LabelSeven As System.Windows.Forms.Label
    Friend WithEvents DigitDisplay As SevenSegments.SevenSegmentArray
    Friend WithEvents MenuItemSeventeenth As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
