Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "窗体控件声明"
    Friend WithEvents CopyLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Grid rows come only from code, since AllowUserToAddRows is off. Ptop and Splitter1 are added
    ''' to GroupBox1 after the grid, so they dock to the top first and the grid fills what is left.
    ''' Changing that add order breaks the layout.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckButton As System.Windows.Forms.Button
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Ptop As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents 复制此行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RemoteDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
#End Region

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.导出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.打开ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.复制此行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.openAll = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btdel = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.cbKeys = New System.Windows.Forms.ComboBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.tbnum = New System.Windows.Forms.TextBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Ptop = New System.Windows.Forms.Panel()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.OptionCheckBox = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.btimport = New System.Windows.Forms.Button()
        Me.CheckButton = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.显示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TCheck = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Ptop.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.导入ToolStripMenuItem, Me.导出ToolStripMenuItem, Me.删除ToolStripMenuItem, Me.打开ToolStripMenuItem, Me.复制此行ToolStripMenuItem, Me.CopyLineToolStripMenuItem})
        Me.ContextMenuStrip1.Name = LookupString(13618)
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(154, 148)
        '
        '导入ToolStripMenuItem
        '
        Me.导入ToolStripMenuItem.Name = LookupString(13656)
        Me.导入ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.导入ToolStripMenuItem.Text = Global.Resources.StringResources.GetString(13698)
        '
        '导出ToolStripMenuItem
        '
        Me.导出ToolStripMenuItem.Name = LookupString(13706)
        Me.导出ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.导出ToolStripMenuItem.Text = LookupString(13748)
        '
        '删除ToolStripMenuItem
        '
        Me.删除ToolStripMenuItem.Name = LookupString(13756)
        Me.删除ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.删除ToolStripMenuItem.Text = Global.Resources.StringResources.GetString(13798)
        '
        '打开ToolStripMenuItem
        '
        Me.打开ToolStripMenuItem.Name = LookupString(13806)
        Me.打开ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.打开ToolStripMenuItem.Text = LookupString(13848)
        '
        '复制此行ToolStripMenuItem
        '
        Me.复制此行ToolStripMenuItem.Name = LookupString(13856)
        Me.复制此行ToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.复制此行ToolStripMenuItem.Text = Global.Resources.StringResources.GetString(13902)
        '
        'CopyLineToolStripMenuItem
        '
        Me.CopyLineToolStripMenuItem.Name = LookupString(13914)
        Me.CopyLineToolStripMenuItem.Size = New System.Drawing.Size(153, 24)
        Me.CopyLineToolStripMenuItem.Text = LookupString(13960)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SplitContainer1.Name = LookupString(13974)
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label13)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label11)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBox3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button9)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.openAll)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btdel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btimport)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.SplitContainer1.Size = New System.Drawing.Size(1246, 569)
        Me.SplitContainer1.SplitterDistance = 494
        Me.SplitContainer1.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(436, 10)
        Me.Label11.Name = Global.Resources.StringResources.GetString(14008)
        Me.Label11.Size = New System.Drawing.Size(22, 15)
        Me.Label11.TabIndex = 51
        Me.Label11.Text = LookupString(2714)
        Me.Label11.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(401, 5)
        Me.TextBox3.Name = Global.Resources.StringResources.GetString(14026)
        Me.TextBox3.Size = New System.Drawing.Size(33, 25)
        Me.TextBox3.TabIndex = 50
        Me.TextBox3.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(304, 9)
        Me.Label10.Name = LookupString(14046)
        Me.Label10.Size = New System.Drawing.Size(97, 15)
        Me.Label10.TabIndex = 49
        Me.Label10.Text = LookupString(14064)
        Me.Label10.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label7.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label7.Location = New System.Drawing.Point(525, 9)
        Me.Label7.Name = LookupString(14080)
        Me.Label7.Size = New System.Drawing.Size(46, 15)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = LookupString(14096)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label8.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label8.Location = New System.Drawing.Point(569, 9)
        Me.Label8.Name = LookupString(14108)
        Me.Label8.Size = New System.Drawing.Size(46, 15)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = Global.Resources.StringResources.GetString(14124)
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font(Global.Resources.StringResources.GetString(14136), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button7.Location = New System.Drawing.Point(80, 3)
        Me.Button7.Name = LookupString(14144)
        Me.Button7.Size = New System.Drawing.Size(93, 28)
        Me.Button7.TabIndex = 26
        Me.Button7.Text = LookupString(14162)
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label6.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label6.Location = New System.Drawing.Point(481, 9)
        Me.Label6.Name = LookupString(14174)
        Me.Label6.Size = New System.Drawing.Size(46, 15)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = Global.Resources.StringResources.GetString(14190)
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font(Global.Resources.StringResources.GetString(14136), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button6.Location = New System.Drawing.Point(871, 2)
        Me.Button6.Name = Global.Resources.StringResources.GetString(14202)
        Me.Button6.Size = New System.Drawing.Size(69, 28)
        Me.Button6.TabIndex = 44
        Me.Button6.Text = Global.Resources.StringResources.GetString(14220)
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Font = New System.Drawing.Font(Global.Resources.StringResources.GetString(14136), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button9.Location = New System.Drawing.Point(335, 3)
        Me.Button9.Name = LookupString(14228)
        Me.Button9.Size = New System.Drawing.Size(145, 28)
        Me.Button9.TabIndex = 45
        Me.Button9.Text = LookupString(14246)
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font(CStr(LookupString(14136)), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(768, 9)
        Me.Label4.Name = Global.Resources.StringResources.GetString(14266)
        Me.Label4.Size = New System.Drawing.Size(22, 15)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = Global.Resources.StringResources.GetString(14282)
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(791, 4)
        Me.TextBox2.Name = Global.Resources.StringResources.GetString(14288)
        Me.TextBox2.Size = New System.Drawing.Size(76, 25)
        Me.TextBox2.TabIndex = 43
        '
        'openAll
        '
        Me.openAll.Font = New System.Drawing.Font(Global.Resources.StringResources.GetString(14136), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.openAll.Location = New System.Drawing.Point(250, 3)
        Me.openAll.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.openAll.Name = Global.Resources.StringResources.GetString(14308)
        Me.openAll.Size = New System.Drawing.Size(55, 28)
        Me.openAll.TabIndex = 36
        Me.openAll.Text = LookupString(13848)
        Me.openAll.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(689, 3)
        Me.TextBox1.Name = LookupString(14326)
        Me.TextBox1.Size = New System.Drawing.Size(77, 25)
        Me.TextBox1.TabIndex = 41
        '
        'btdel
        '
        Me.btdel.Font = New System.Drawing.Font(Global.Resources.StringResources.GetString(14136), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btdel.Location = New System.Drawing.Point(182, 3)
        Me.btdel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btdel.Name = Global.Resources.StringResources.GetString(14346)
        Me.btdel.Size = New System.Drawing.Size(57, 28)
        Me.btdel.TabIndex = 35
        Me.btdel.Text = LookupString(13798)
        Me.btdel.UseVisualStyleBackColor = True
        '
        'btimport
        '
        Me.btimport.Font = New System.Drawing.Font(CStr(LookupString(14136)), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btimport.Location = New System.Drawing.Point(4, 3)
        Me.btimport.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btimport.Name = Global.Resources.StringResources.GetString(14360)
        Me.btimport.Size = New System.Drawing.Size(69, 28)
        Me.btimport.TabIndex = 34
        Me.btimport.Text = LookupString(13698)
        Me.btimport.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.CheckButton)
        Me.GroupBox1.Controls.Add(Me.cbKeys)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Controls.Add(Me.Splitter1)
        Me.GroupBox1.Controls.Add(Me.tbnum)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.Ptop)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 35)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Name = Global.Resources.StringResources.GetString(14380)
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Size = New System.Drawing.Size(1279, 443)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(204, -2)
        Me.RadioButton4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RadioButton4.Name = LookupString(14402)
        Me.RadioButton4.Size = New System.Drawing.Size(88, 19)
        Me.RadioButton4.TabIndex = 40
        Me.RadioButton4.Text = LookupString(14430)
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'CheckButton
        '
        Me.CheckButton.Font = New System.Drawing.Font(CStr(LookupString(14136)), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CheckButton.Location = New System.Drawing.Point(506, -1)
        Me.CheckButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckButton.Name = LookupString(14442)
        Me.CheckButton.Size = New System.Drawing.Size(66, 25)
        Me.CheckButton.TabIndex = 26
        Me.CheckButton.Text = Global.Resources.StringResources.GetString(12816)
        Me.CheckButton.UseVisualStyleBackColor = True
        '
        'cbKeys
        '
        Me.cbKeys.Font = New System.Drawing.Font(CStr(LookupString(14136)), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cbKeys.FormattingEnabled = True
        Me.cbKeys.Location = New System.Drawing.Point(1101, 2)
        Me.cbKeys.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cbKeys.Name = LookupString(14460)
        Me.cbKeys.Size = New System.Drawing.Size(47, 23)
        Me.cbKeys.TabIndex = 4
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(138, -2)
        Me.RadioButton3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RadioButton3.Name = LookupString(14476)
        Me.RadioButton3.Size = New System.Drawing.Size(58, 19)
        Me.RadioButton3.TabIndex = 39
        Me.RadioButton3.Text = LookupString(14504)
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(306, 0)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBox1.Name = LookupString(14512)
        Me.CheckBox1.Size = New System.Drawing.Size(187, 19)
        Me.CheckBox1.TabIndex = 41
        Me.CheckBox1.Text = LookupString(14534)
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(71, -2)
        Me.RadioButton2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RadioButton2.Name = Global.Resources.StringResources.GetString(14560)
        Me.RadioButton2.Size = New System.Drawing.Size(58, 19)
        Me.RadioButton2.TabIndex = 38
        Me.RadioButton2.Text = LookupString(14588)
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridView1.ColumnHeadersHeight = 29
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 106)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DataGridView1.Name = LookupString(14596)
        Me.DataGridView1.RowHeadersWidth = 20
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(1279, 337)
        Me.DataGridView1.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 104)
        Me.Splitter1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Splitter1.Name = LookupString(14610)
        Me.Splitter1.Size = New System.Drawing.Size(1279, 2)
        Me.Splitter1.TabIndex = 4
        Me.Splitter1.TabStop = False
        '
        'tbnum
        '
        Me.tbnum.Location = New System.Drawing.Point(577, -1)
        Me.tbnum.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.tbnum.Name = LookupString(14632)
        Me.tbnum.Size = New System.Drawing.Size(65, 25)
        Me.tbnum.TabIndex = 27
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(12, -2)
        Me.RadioButton1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RadioButton1.Name = LookupString(14646)
        Me.RadioButton1.Size = New System.Drawing.Size(58, 19)
        Me.RadioButton1.TabIndex = 37
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = LookupString(14674)
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Ptop
        '
        Me.Ptop.Controls.Add(Me.Button10)
        Me.Ptop.Controls.Add(Me.Button4)
        Me.Ptop.Controls.Add(Me.Label12)
        Me.Ptop.Controls.Add(Me.ComboBox2)
        Me.Ptop.Controls.Add(Me.OptionCheckBox)
        Me.Ptop.Controls.Add(Me.CheckBox2)
        Me.Ptop.Controls.Add(Me.LinkLabel1)
        Me.Ptop.Controls.Add(Me.Label9)
        Me.Ptop.Controls.Add(Me.Label5)
        Me.Ptop.Controls.Add(Me.Button8)
        Me.Ptop.Controls.Add(Me.Button5)
        Me.Ptop.Controls.Add(Me.Button3)
        Me.Ptop.Controls.Add(Me.Button2)
        Me.Ptop.Controls.Add(Me.ComboBox1)
        Me.Ptop.Controls.Add(Me.Label2)
        Me.Ptop.Controls.Add(Me.Button1)
        Me.Ptop.Dock = System.Windows.Forms.DockStyle.Top
        Me.Ptop.Location = New System.Drawing.Point(0, 18)
        Me.Ptop.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Ptop.Name = Global.Resources.StringResources.GetString(14682)
        Me.Ptop.Size = New System.Drawing.Size(1279, 86)
        Me.Ptop.TabIndex = 3
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(603, 32)
        Me.Button10.Name = LookupString(14694)
        Me.Button10.Size = New System.Drawing.Size(93, 28)
        Me.Button10.TabIndex = 48
        Me.Button10.Text = LookupString(14714)
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(704, 32)
        Me.Button4.Name = Global.Resources.StringResources.GetString(14726)
        Me.Button4.Size = New System.Drawing.Size(58, 28)
        Me.Button4.TabIndex = 47
        Me.Button4.Text = Global.Resources.StringResources.GetString(14744)
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(241, 8)
        Me.Label12.Name = LookupString(14752)
        Me.Label12.Size = New System.Drawing.Size(67, 15)
        Me.Label12.TabIndex = 46
        Me.Label12.Text = LookupString(14770)
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {LookupString(2878), LookupString(14782), LookupString(14802), LookupString(14822), LookupString(14842), LookupString(14862), LookupString(14880)})
        Me.ComboBox2.Location = New System.Drawing.Point(315, 4)
        Me.ComboBox2.Name = LookupString(14896)
        Me.ComboBox2.Size = New System.Drawing.Size(157, 23)
        Me.ComboBox2.TabIndex = 45
        '
        'OptionCheckBox
        '
        Me.OptionCheckBox.AutoSize = True
        Me.OptionCheckBox.ForeColor = System.Drawing.SystemColors.Highlight
        Me.OptionCheckBox.Location = New System.Drawing.Point(144, 8)
        Me.OptionCheckBox.Name = LookupString(14918)
        Me.OptionCheckBox.Size = New System.Drawing.Size(89, 19)
        Me.OptionCheckBox.TabIndex = 44
        Me.OptionCheckBox.Text = Global.Resources.StringResources.GetString(13330)
        Me.OptionCheckBox.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.ForeColor = System.Drawing.SystemColors.Highlight
        Me.CheckBox2.Location = New System.Drawing.Point(12, 9)
        Me.CheckBox2.Name = LookupString(14932)
        Me.CheckBox2.Size = New System.Drawing.Size(119, 19)
        Me.CheckBox2.TabIndex = 43
        Me.CheckBox2.Text = LookupString(14950)
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(923, 9)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LinkLabel1.Name = Global.Resources.StringResources.GetString(14966)
        Me.LinkLabel1.Size = New System.Drawing.Size(71, 15)
        Me.LinkLabel1.TabIndex = 24
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = LookupString(14990)
        Me.LinkLabel1.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font(CStr(LookupString(14136)), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label9.Location = New System.Drawing.Point(5, 64)
        Me.Label9.Name = LookupString(15010)
        Me.Label9.Size = New System.Drawing.Size(90, 15)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = LookupString(15026)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Location = New System.Drawing.Point(857, 39)
        Me.Label5.Name = Global.Resources.StringResources.GetString(15042)
        Me.Label5.Size = New System.Drawing.Size(52, 15)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = LookupString(12852)
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font(CStr(LookupString(14136)), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button8.Location = New System.Drawing.Point(395, 32)
        Me.Button8.Name = LookupString(15058)
        Me.Button8.Size = New System.Drawing.Size(95, 28)
        Me.Button8.TabIndex = 42
        Me.Button8.Text = LookupString(15076)
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font(CStr(LookupString(14136)), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button5.Location = New System.Drawing.Point(776, 32)
        Me.Button5.Name = LookupString(15090)
        Me.Button5.Size = New System.Drawing.Size(64, 28)
        Me.Button5.TabIndex = 33
        Me.Button5.Text = LookupString(12836)
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font(CStr(LookupString(14136)), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button3.Location = New System.Drawing.Point(246, 32)
        Me.Button3.Name = LookupString(15108)
        Me.Button3.Size = New System.Drawing.Size(148, 28)
        Me.Button3.TabIndex = 31
        Me.Button3.Text = LookupString(15126)
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font(Global.Resources.StringResources.GetString(14136), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button2.Location = New System.Drawing.Point(184, 32)
        Me.Button2.Name = LookupString(15144)
        Me.Button2.Size = New System.Drawing.Size(61, 28)
        Me.Button2.TabIndex = 30
        Me.Button2.Text = LookupString(15162)
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.Gainsboro
        Me.ComboBox1.Font = New System.Drawing.Font(CStr(LookupString(14136)), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.Color.Black
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.IntegralHeight = False
        Me.ComboBox1.Location = New System.Drawing.Point(45, 33)
        Me.ComboBox1.Name = LookupString(15170)
        Me.ComboBox1.Size = New System.Drawing.Size(131, 25)
        Me.ComboBox1.TabIndex = 29
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(-1, 37)
        Me.Label2.Name = Global.Resources.StringResources.GetString(15192)
        Me.Label2.Size = New System.Drawing.Size(52, 15)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = LookupString(15208)
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font(CStr(LookupString(14136)), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button1.Location = New System.Drawing.Point(497, 32)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button1.Name = LookupString(15218)
        Me.Button1.Size = New System.Drawing.Size(63, 28)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = Global.Resources.StringResources.GetString(15236)
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(CStr(LookupString(14136)), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(640, 2)
        Me.Label1.Name = LookupString(15244)
        Me.Label1.Size = New System.Drawing.Size(432, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = Global.Resources.StringResources.GetString(15260)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font(CStr(LookupString(14136)), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(614, 9)
        Me.Label3.Name = LookupString(15330)
        Me.Label3.Size = New System.Drawing.Size(75, 15)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = LookupString(15346)
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.BalloonTipText = LookupString(15360)
        Me.NotifyIcon1.BalloonTipTitle = LookupString(15360)
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.NotifyIcon1.Icon = CType(resources.GetObject(Global.Resources.StringResources.GetString(15376)), System.Drawing.Icon)
        Me.NotifyIcon1.Text = LookupString(15360)
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.显示ToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.ContextMenuStrip2.Name = LookupString(13618)
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(164, 148)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = Global.Resources.StringResources.GetString(15412)
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(163, 24)
        Me.ToolStripMenuItem1.Text = LookupString(13698)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = Global.Resources.StringResources.GetString(15452)
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(163, 24)
        Me.ToolStripMenuItem2.Text = LookupString(13748)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = LookupString(15492)
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(163, 24)
        Me.ToolStripMenuItem3.Text = LookupString(13798)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = LookupString(15532)
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(163, 24)
        Me.ToolStripMenuItem4.Text = Global.Resources.StringResources.GetString(13848)
        '
        '显示ToolStripMenuItem
        '
        Me.显示ToolStripMenuItem.Name = Global.Resources.StringResources.GetString(15572)
        Me.显示ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S
        Me.显示ToolStripMenuItem.Size = New System.Drawing.Size(163, 24)
        Me.显示ToolStripMenuItem.Text = LookupString(15614)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = LookupString(15622)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(163, 24)
        Me.ExitToolStripMenuItem.Text = LookupString(12844)
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(989, 8)
        Me.Label13.Name = LookupString(15664)
        Me.Label13.Size = New System.Drawing.Size(67, 15)
        Me.Label13.TabIndex = 52
        Me.Label13.Text = Global.Resources.StringResources.GetString(15682)
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1246, 569)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject(LookupString(15694)), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = Global.Resources.StringResources.GetString(15718)
        Me.ShowInTaskbar = False
        Me.Text = LookupString(15732)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Ptop.ResumeLayout(False)
        Me.Ptop.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
