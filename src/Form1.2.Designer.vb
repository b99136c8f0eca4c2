Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents 复制此行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RemoteDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label

End Class
