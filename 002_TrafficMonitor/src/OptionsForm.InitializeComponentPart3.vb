Option Strict Off
Option Explicit On
Partial Friend Class OptionsForm
	Inherits System.Windows.Forms.Form
	
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()

        '
        'Button38
        '
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(156, 23)
        Me.Button38.TabIndex = 5
        '
        'Button37
        '
        Me.Button37.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button37.Location = New System.Drawing.Point(441, 20)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(75, 22)
        Me.Button37.TabIndex = 4
        '
        'Button36
        '
        Me.Button36.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button36.Location = New System.Drawing.Point(360, 20)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(75, 22)
        Me.Button36.TabIndex = 3
        '
        'Button35
        '
        Me.Button35.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button35.Location = New System.Drawing.Point(226, 48)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(124, 23)
        Me.Button35.TabIndex = 2
        '
        'Button9
        '
        Me.Button9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button9.Location = New System.Drawing.Point(6, 48)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(212, 23)
        Me.Button9.TabIndex = 1
        '
        'ComboBox15
        '
        Me.ComboBox15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ComboBox15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox15.Location = New System.Drawing.Point(6, 20)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(344, 22)
        Me.ComboBox15.TabIndex = 0
        '
        'GroupBoxCheckable2
        '
        Me.GroupBoxCheckable2.Controls.Add(Me.Button8)
        Me.GroupBoxCheckable2.Controls.Add(Me.Button7)
        Me.GroupBoxCheckable2.Controls.Add(Me.TextBox1)
        Me.GroupBoxCheckable2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBoxCheckable2.ForeColor = System.Drawing.Color.Blue
        Me.GroupBoxCheckable2.Location = New System.Drawing.Point(9, 22)
        Me.GroupBoxCheckable2.Name = "GroupBoxCheckable2"
        Me.GroupBoxCheckable2.Size = New System.Drawing.Size(524, 50)
        Me.GroupBoxCheckable2.TabIndex = 0
        Me.GroupBoxCheckable2.TabStop = False
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button8.Location = New System.Drawing.Point(418, 18)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(98, 23)
        Me.Button8.TabIndex = 1
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button7.Location = New System.Drawing.Point(378, 18)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(32, 23)
        Me.Button7.TabIndex = 0
        Me.Button7.Text = "..."
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(6, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(366, 20)
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.Text = ""
        Me.TextBox1.WordWrap = False
        '
        'GroupBoxCheckable4
        '
        Me.GroupBoxCheckable4.Controls.Add(Me.CheckBox35)
        Me.GroupBoxCheckable4.Controls.Add(Me.GroupBoxCheckable5)
        Me.GroupBoxCheckable4.Controls.Add(Me.GroupBox22)
        Me.GroupBoxCheckable4.Controls.Add(Me.GroupBox20)
        Me.GroupBoxCheckable4.Controls.Add(Me.GroupBox21)
        Me.GroupBoxCheckable4.Controls.Add(Me.CheckBox27)
        Me.GroupBoxCheckable4.Controls.Add(Me.CheckBox26)
        Me.GroupBoxCheckable4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBoxCheckable4.ForeColor = System.Drawing.Color.Blue
        Me.GroupBoxCheckable4.Location = New System.Drawing.Point(4, 4)
        Me.GroupBoxCheckable4.Name = "GroupBoxCheckable4"
        Me.GroupBoxCheckable4.Size = New System.Drawing.Size(543, 314)
        Me.GroupBoxCheckable4.TabIndex = 6
        Me.GroupBoxCheckable4.TabStop = False
        '
        'CheckBox35
        '
        Me.CheckBox35.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox35.Location = New System.Drawing.Point(276, 58)
        Me.CheckBox35.Name = "CheckBox35"
        Me.CheckBox35.Size = New System.Drawing.Size(262, 18)
        Me.CheckBox35.TabIndex = 17
        '
        'GroupBoxCheckable5
        '
        Me.GroupBoxCheckable5.Controls.Add(Me.RadioButton28)
        Me.GroupBoxCheckable5.Controls.Add(Me.RadioButton27)
        Me.GroupBoxCheckable5.ForeColor = System.Drawing.Color.Blue
        Me.GroupBoxCheckable5.Location = New System.Drawing.Point(276, 122)
        Me.GroupBoxCheckable5.Name = "GroupBoxCheckable5"
        Me.GroupBoxCheckable5.Size = New System.Drawing.Size(262, 64)
        Me.GroupBoxCheckable5.TabIndex = 16
        Me.GroupBoxCheckable5.TabStop = False
        '
        'RadioButton28
        '
        Me.RadioButton28.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton28.Location = New System.Drawing.Point(12, 42)
        Me.RadioButton28.Name = "RadioButton28"
        Me.RadioButton28.Size = New System.Drawing.Size(240, 18)
        Me.RadioButton28.TabIndex = 2
        '
        'RadioButton27
        '
        Me.RadioButton27.Checked = True
        Me.RadioButton27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton27.Location = New System.Drawing.Point(12, 22)
        Me.RadioButton27.Name = "RadioButton27"
        Me.RadioButton27.Size = New System.Drawing.Size(240, 18)
        Me.RadioButton27.TabIndex = 1
        Me.RadioButton27.TabStop = True
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.Button27)
        Me.GroupBox22.Controls.Add(Me.Label17)
        Me.GroupBox22.Controls.Add(Me.Label14)
        Me.GroupBox22.Controls.Add(Me.NumericUpDown18)
        Me.GroupBox22.Controls.Add(Me.NumericUpDown17)
        Me.GroupBox22.Controls.Add(Me.TextBox2)
        Me.GroupBox22.Controls.Add(Me.GroupBox23)
        Me.GroupBox22.Controls.Add(Me.Button26)
        Me.GroupBox22.Controls.Add(Me.RadioButton26)
        Me.GroupBox22.Controls.Add(Me.RadioButton25)
        Me.GroupBox22.Location = New System.Drawing.Point(5, 186)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(533, 122)
        Me.GroupBox22.TabIndex = 15
        Me.GroupBox22.TabStop = False
        '
        'Button27
        '
        Me.Button27.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button27.Location = New System.Drawing.Point(428, 54)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(100, 23)
        Me.Button27.TabIndex = 9
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(310, 90)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(172, 18)
        Me.Label17.TabIndex = 8
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(86, 90)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(172, 18)
        Me.Label14.TabIndex = 7
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NumericUpDown18
        '
        Me.NumericUpDown18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.NumericUpDown18.Location = New System.Drawing.Point(484, 88)
        Me.NumericUpDown18.Maximum = New Decimal(New Integer() {64, 0, 0, 0})
        Me.NumericUpDown18.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown18.Name = "NumericUpDown18"
        Me.NumericUpDown18.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDown18.TabIndex = 6
        Me.NumericUpDown18.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'NumericUpDown17
        '
        Me.NumericUpDown17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.NumericUpDown17.Location = New System.Drawing.Point(260, 88)
        Me.NumericUpDown17.Maximum = New Decimal(New Integer() {64, 0, 0, 0})
        Me.NumericUpDown17.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown17.Name = "NumericUpDown17"
        Me.NumericUpDown17.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDown17.TabIndex = 5
        Me.NumericUpDown17.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(6, 56)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(370, 20)
        Me.TextBox2.TabIndex = 4
        Me.TextBox2.Text = ""
        '
        'GroupBox23
        '
        Me.GroupBox23.Location = New System.Drawing.Point(106, 44)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(425, 4)
        Me.GroupBox23.TabIndex = 3
        Me.GroupBox23.TabStop = False
        '
        'Button26
        '
        Me.Button26.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button26.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button26.Location = New System.Drawing.Point(382, 54)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(32, 23)
        Me.Button26.TabIndex = 2
        Me.Button26.Text = "..."
        '
        'RadioButton26
        '
        Me.RadioButton26.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton26.Location = New System.Drawing.Point(6, 36)
        Me.RadioButton26.Name = "RadioButton26"
        Me.RadioButton26.Size = New System.Drawing.Size(98, 18)
        Me.RadioButton26.TabIndex = 1
        '
        'RadioButton25
        '
        Me.RadioButton25.Checked = True
        Me.RadioButton25.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton25.Location = New System.Drawing.Point(6, 16)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.Size = New System.Drawing.Size(138, 18)
        Me.RadioButton25.TabIndex = 0
        Me.RadioButton25.TabStop = True
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.Label11)
        Me.GroupBox20.Controls.Add(Me.Button21)
        Me.GroupBox20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox20.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox20.Location = New System.Drawing.Point(276, 78)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(262, 42)
        Me.GroupBox20.TabIndex = 14
        Me.GroupBox20.TabStop = False
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(6, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(216, 18)
        Me.Label11.TabIndex = 0
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button21
        '
        Me.Button21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button21.Location = New System.Drawing.Point(226, 14)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(32, 23)
        Me.Button21.TabIndex = 1
        Me.Button21.Text = "..."
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.Button25)
        Me.GroupBox21.Controls.Add(Me.Button24)
        Me.GroupBox21.Controls.Add(Me.ListBox2)
        Me.GroupBox21.Controls.Add(Me.Label13)
        Me.GroupBox21.Controls.Add(Me.Button23)
        Me.GroupBox21.Controls.Add(Me.Button22)
        Me.GroupBox21.Controls.Add(Me.ListBox1)
        Me.GroupBox21.Controls.Add(Me.Label12)
        Me.GroupBox21.Location = New System.Drawing.Point(5, 16)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(264, 169)
        Me.GroupBox21.TabIndex = 13
        Me.GroupBox21.TabStop = False
        '
        'Button25
        '
        Me.Button25.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button25.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button25.Location = New System.Drawing.Point(234, 102)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(22, 32)
        Me.Button25.TabIndex = 9
        Me.Button25.Text = "6"
        '
        'Button24
        '
        Me.Button24.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button24.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button24.Location = New System.Drawing.Point(234, 60)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(22, 32)
        Me.Button24.TabIndex = 8
        Me.Button24.Text = "5"
        '
        'ListBox2
        '
        Me.ListBox2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBox2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ListBox2.ItemHeight = 14
        Me.ListBox2.Location = New System.Drawing.Point(136, 38)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(94, 116)
        Me.ListBox2.TabIndex = 7
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(136, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 30)
        Me.Label13.TabIndex = 6
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button23
        '
        Me.Button23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button23.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button23.Location = New System.Drawing.Point(106, 108)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(26, 23)
        Me.Button23.TabIndex = 5
        Me.Button23.Text = "3"
        '
        'Button22
        '
        Me.Button22.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button22.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button22.Location = New System.Drawing.Point(106, 64)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(26, 23)
        Me.Button22.TabIndex = 4
        Me.Button22.Text = "4"
        '
        'ListBox1
        '
        Me.ListBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ListBox1.ItemHeight = 14
        Me.ListBox1.Location = New System.Drawing.Point(8, 38)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(94, 116)
        Me.ListBox1.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(94, 30)
        Me.Label12.TabIndex = 2
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBox27
        '
        Me.CheckBox27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox27.Location = New System.Drawing.Point(276, 38)
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Size = New System.Drawing.Size(262, 18)
        Me.CheckBox27.TabIndex = 11
        '
        'CheckBox26
        '
        Me.CheckBox26.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox26.Location = New System.Drawing.Point(276, 18)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Size = New System.Drawing.Size(262, 18)
        Me.CheckBox26.TabIndex = 10
        '
        'Button18
        '
        Me.Button18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button18.Location = New System.Drawing.Point(134, 746)
        Me.Button18.Name = "Button18"
        Me.Button18.TabIndex = 4
        '
        'TreeView1
        '
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.HotTracking = True
        Me.TreeView1.ImageIndex = -1
        Me.TreeView1.Location = New System.Drawing.Point(966, 716)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.PathSeparator = " - "
        Me.TreeView1.SelectedImageIndex = -1
        Me.TreeView1.Size = New System.Drawing.Size(54, 52)
        Me.TreeView1.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.NumericUpDown26)
        Me.Panel2.Controls.Add(Me.CheckBox30)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.CheckBox6)
        Me.Panel2.Controls.Add(Me.NumericUpDown7)
        Me.Panel2.Controls.Add(Me.GroupBox4)
        Me.Panel2.Controls.Add(Me.CheckBox7)
        Me.Panel2.Controls.Add(Me.CheckBox19)
        Me.Panel2.Controls.Add(Me.CheckBox11)
        Me.Panel2.Controls.Add(Me.CheckBox16)
        Me.Panel2.Controls.Add(Me.GroupBox5)
        Me.Panel2.Controls.Add(Me.CheckBox18)
        Me.Panel2.Controls.Add(Me.NumericUpDown15)
        Me.Panel2.Controls.Add(Me.CheckBox17)
        Me.Panel2.Controls.Add(Me.CheckBox3)
        Me.Panel2.Location = New System.Drawing.Point(2, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(552, 320)
        Me.Panel2.TabIndex = 6
        '
        'NumericUpDown26
        '
        Me.NumericUpDown26.Location = New System.Drawing.Point(478, 2)
        Me.NumericUpDown26.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NumericUpDown26.Name = "NumericUpDown26"
        Me.NumericUpDown26.Size = New System.Drawing.Size(64, 20)
        Me.NumericUpDown26.TabIndex = 14
        '
        'CheckBox30
        '
        Me.CheckBox30.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox30.Location = New System.Drawing.Point(4, 164)
        Me.CheckBox30.Name = "CheckBox30"
        Me.CheckBox30.Size = New System.Drawing.Size(544, 18)
        Me.CheckBox30.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(4, 290)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(474, 18)
        Me.Label8.TabIndex = 11
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox6
        '
        Me.CheckBox6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox6.Location = New System.Drawing.Point(4, 24)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(544, 18)
        Me.CheckBox6.TabIndex = 1
        '
        'NumericUpDown7
        '
        Me.NumericUpDown7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.NumericUpDown7.Location = New System.Drawing.Point(478, 42)
        Me.NumericUpDown7.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown7.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown7.Name = "NumericUpDown7"
        Me.NumericUpDown7.Size = New System.Drawing.Size(64, 20)
        Me.NumericUpDown7.TabIndex = 3
        Me.NumericUpDown7.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ComboBoxEx2)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox4.Location = New System.Drawing.Point(4, 186)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(542, 49)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        '
        'ComboBoxEx2
        '
        Me.ComboBoxEx2.CursorColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ComboBoxEx2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboBoxEx2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEx2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ComboBoxEx2.ItemHeight = 19
        Me.ComboBoxEx2.Location = New System.Drawing.Point(8, 16)
        Me.ComboBoxEx2.Name = "ComboBoxEx2"
        Me.ComboBoxEx2.Size = New System.Drawing.Size(527, 25)
        Me.ComboBoxEx2.TabIndex = 0
        '
        'CheckBox7
        '
        Me.CheckBox7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox7.Location = New System.Drawing.Point(4, 44)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(470, 18)
        Me.CheckBox7.TabIndex = 2
        '
        'CheckBox19
        '
        Me.CheckBox19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox19.Location = New System.Drawing.Point(4, 64)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(544, 18)
        Me.CheckBox19.TabIndex = 4
        '
        'CheckBox11
        '
        Me.CheckBox11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox11.Location = New System.Drawing.Point(4, 84)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(544, 18)
        Me.CheckBox11.TabIndex = 5
        '
        'CheckBox16
        '
        Me.CheckBox16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox16.Location = New System.Drawing.Point(4, 104)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(544, 18)
        Me.CheckBox16.TabIndex = 6
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ComboBox10)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox5.Location = New System.Drawing.Point(4, 238)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(542, 46)
        Me.GroupBox5.TabIndex = 10
        Me.GroupBox5.TabStop = False
        '
        'ComboBox10
        '
        Me.ComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ComboBox10.ItemHeight = 14
        Me.ComboBox10.Location = New System.Drawing.Point(8, 16)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(527, 22)
        Me.ComboBox10.TabIndex = 0
        '
        'CheckBox18
        '
        Me.CheckBox18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox18.Location = New System.Drawing.Point(4, 144)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(544, 18)
        Me.CheckBox18.TabIndex = 8
        '
        'NumericUpDown15
        '
        Me.NumericUpDown15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.NumericUpDown15.Location = New System.Drawing.Point(482, 288)
        Me.NumericUpDown15.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown15.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown15.Name = "NumericUpDown15"
        Me.NumericUpDown15.Size = New System.Drawing.Size(64, 20)
        Me.NumericUpDown15.TabIndex = 12
        Me.NumericUpDown15.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox17
        '
        Me.CheckBox17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox17.Location = New System.Drawing.Point(4, 124)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(544, 18)
        Me.CheckBox17.TabIndex = 7
        '
        'CheckBox3
        '
        Me.CheckBox3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox3.Location = New System.Drawing.Point(4, 4)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(470, 18)
        Me.CheckBox3.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.NumericUpDown25)
        Me.Panel3.Controls.Add(Me.CheckBox33)
        Me.Panel3.Controls.Add(Me.CheckBox23)
        Me.Panel3.Controls.Add(Me.CheckBox10)
        Me.Panel3.Controls.Add(Me.CheckBox4)
        Me.Panel3.Controls.Add(Me.CheckBox2)
        Me.Panel3.Controls.Add(Me.CheckBox9)
        Me.Panel3.Controls.Add(Me.CheckBox5)
        Me.Panel3.Controls.Add(Me.CheckBox8)
        Me.Panel3.Controls.Add(Me.CheckBox1)
        Me.Panel3.Controls.Add(Me.GroupBoxCheckable1)
        Me.Panel3.Controls.Add(Me.NumericUpDown12)
        Me.Panel3.Controls.Add(Me.NumericUpDown11)
        Me.Panel3.Controls.Add(Me.NumericUpDown10)
        Me.Panel3.Location = New System.Drawing.Point(30, 30)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(552, 320)
        Me.Panel3.TabIndex = 7
        '
        'NumericUpDown25
        '
        Me.NumericUpDown25.Location = New System.Drawing.Point(478, 162)
        Me.NumericUpDown25.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.NumericUpDown25.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDown25.Name = "NumericUpDown25"
        Me.NumericUpDown25.Size = New System.Drawing.Size(64, 20)
        Me.NumericUpDown25.TabIndex = 13
        Me.NumericUpDown25.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'CheckBox33
        '
        Me.CheckBox33.Location = New System.Drawing.Point(4, 164)
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.Size = New System.Drawing.Size(470, 18)
        Me.CheckBox33.TabIndex = 12
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.CheckBox52)
        Me.Panel4.Controls.Add(Me.CheckBox51)
        Me.Panel4.Controls.Add(Me.CheckBox50)
        Me.Panel4.Controls.Add(Me.NumericUpDown23)
        Me.Panel4.Controls.Add(Me.CheckBox32)
        Me.Panel4.Controls.Add(Me.GroupBox6)
        Me.Panel4.Controls.Add(Me.CheckBox29)
        Me.Panel4.Controls.Add(Me.CheckBox28)
        Me.Panel4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Panel4.Location = New System.Drawing.Point(60, 60)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(552, 320)
        Me.Panel4.TabIndex = 8
        '
        'CheckBox52
        '
        Me.CheckBox52.Location = New System.Drawing.Point(4, 186)
        Me.CheckBox52.Name = "CheckBox52"
        Me.CheckBox52.Size = New System.Drawing.Size(543, 18)
        Me.CheckBox52.TabIndex = 11
        '
        'CheckBox51
        '
        Me.CheckBox51.Location = New System.Drawing.Point(4, 166)
        Me.CheckBox51.Name = "CheckBox51"
        Me.CheckBox51.Size = New System.Drawing.Size(543, 18)
        Me.CheckBox51.TabIndex = 10
        '
        'CheckBox50
        '
        Me.CheckBox50.Location = New System.Drawing.Point(4, 126)
        Me.CheckBox50.Name = "CheckBox50"
        Me.CheckBox50.Size = New System.Drawing.Size(543, 18)
        Me.CheckBox50.TabIndex = 9
        '
        'NumericUpDown23
        '
        Me.NumericUpDown23.Location = New System.Drawing.Point(478, 144)
        Me.NumericUpDown23.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown23.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown23.Name = "NumericUpDown23"
        Me.NumericUpDown23.Size = New System.Drawing.Size(64, 20)
        Me.NumericUpDown23.TabIndex = 8
        Me.NumericUpDown23.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox32
        '
        Me.CheckBox32.Location = New System.Drawing.Point(4, 146)
        Me.CheckBox32.Name = "CheckBox32"
        Me.CheckBox32.Size = New System.Drawing.Size(470, 18)
        Me.CheckBox32.TabIndex = 7
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.CheckBox37)
        Me.Panel5.Controls.Add(Me.CheckBox34)
        Me.Panel5.Controls.Add(Me.CheckBox31)
        Me.Panel5.Controls.Add(Me.NumericUpDown8)
        Me.Panel5.Controls.Add(Me.CheckBox15)
        Me.Panel5.Controls.Add(Me.CheckBox22)
        Me.Panel5.Controls.Add(Me.NumericUpDown9)
        Me.Panel5.Controls.Add(Me.CheckBox13)
        Me.Panel5.Controls.Add(Me.CheckBox12)
        Me.Panel5.Location = New System.Drawing.Point(90, 98)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(552, 320)
        Me.Panel5.TabIndex = 9
        '
        'CheckBox37
        '
        Me.CheckBox37.Location = New System.Drawing.Point(4, 124)
        Me.CheckBox37.Name = "CheckBox37"
    End Sub
End Class
