Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents _contextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _toolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _checkBox1 As System.Windows.Forms.CheckBox

    Friend WithEvents _splitter As System.Windows.Forms.Splitter
    Friend WithEvents Ptop As System.Windows.Forms.Panel
    Friend WithEvents _button1 As System.Windows.Forms.Button
    Friend WithEvents _keysComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _label1 As System.Windows.Forms.Label
    Friend WithEvents _numberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _checkButton As System.Windows.Forms.Button
    Friend WithEvents _checkTimer As System.Windows.Forms.Timer
    Friend WithEvents _label2 As System.Windows.Forms.Label
End Class
