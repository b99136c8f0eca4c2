Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents _showMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exitMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents _splitter As System.Windows.Forms.Splitter
    Friend WithEvents Ptop As System.Windows.Forms.Panel
    Friend WithEvents _keysComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _numberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _checkTimer As System.Windows.Forms.Timer
End Class
