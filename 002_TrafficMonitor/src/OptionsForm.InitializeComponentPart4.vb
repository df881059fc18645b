Partial Friend Class OptionsForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Me.CheckBox37.Size = New System.Drawing.Size(540, 18)
        Me.CheckBox37.TabIndex = 11
        '
        'CheckBox34
        '
        Me.CheckBox34.Location = New System.Drawing.Point(4, 104)
        Me.CheckBox34.Name = "CheckBox34"
        Me.CheckBox34.Size = New System.Drawing.Size(540, 18)
        Me.CheckBox34.TabIndex = 10
        '
        'CheckBox31
        '
        Me.CheckBox31.Location = New System.Drawing.Point(4, 84)
        Me.CheckBox31.Name = "CheckBox31"
        Me.CheckBox31.Size = New System.Drawing.Size(540, 18)
        Me.CheckBox31.TabIndex = 9
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.GroupBox24)
        Me.Panel6.Controls.Add(Me.DateTimePicker1)
        Me.Panel6.Controls.Add(Me.Button19)
        Me.Panel6.Controls.Add(Me.GroupBox19)
        Me.Panel6.Location = New System.Drawing.Point(120, 132)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(552, 320)
        Me.Panel6.TabIndex = 10
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.Label20)
        Me.GroupBox24.Controls.Add(Me.Label19)
        Me.GroupBox24.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox24.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox24.Location = New System.Drawing.Point(4, 286)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(258, 32)
        Me.GroupBox24.TabIndex = 7
        Me.GroupBox24.TabStop = False
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(132, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(122, 12)
        Me.Label20.TabIndex = 1
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(6, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(122, 12)
        Me.Label19.TabIndex = 0
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.GroupBox8)
        Me.Panel7.Controls.Add(Me.GroupBox7)
        Me.Panel7.Controls.Add(Me.GroupBox2)
        Me.Panel7.Controls.Add(Me.GroupBox1)
        Me.Panel7.Controls.Add(Me.GroupBoxDoubleBuffer1)
        Me.Panel7.Controls.Add(Me.GroupBox10)
        Me.Panel7.Controls.Add(Me.Label7)
        Me.Panel7.Controls.Add(Me.NumericUpDown3)
        Me.Panel7.Location = New System.Drawing.Point(150, 150)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(552, 320)
        Me.Panel7.TabIndex = 11
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.CheckBox44)
        Me.Panel8.Controls.Add(Me.CheckBox43)
        Me.Panel8.Controls.Add(Me.GroupBox12)
        Me.Panel8.Controls.Add(Me.GroupBox11)
        Me.Panel8.Controls.Add(Me.GroupBox18)
        Me.Panel8.Location = New System.Drawing.Point(180, 180)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(552, 320)
        Me.Panel8.TabIndex = 12
        '
        'CheckBox44
        '
        Me.CheckBox44.Location = New System.Drawing.Point(24, 152)
        Me.CheckBox44.Name = "CheckBox44"
        Me.CheckBox44.Size = New System.Drawing.Size(522, 18)
        Me.CheckBox44.TabIndex = 6
        '
        'CheckBox43
        '
        Me.CheckBox43.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox43.Location = New System.Drawing.Point(4, 132)
        Me.CheckBox43.Name = "CheckBox43"
        Me.CheckBox43.Size = New System.Drawing.Size(542, 18)
        Me.CheckBox43.TabIndex = 5
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.ComboBox14)
        Me.Panel9.Controls.Add(Me.GroupBox14)
        Me.Panel9.Location = New System.Drawing.Point(210, 210)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(552, 320)
        Me.Panel9.TabIndex = 13
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.GroupBoxCheckable4)
        Me.Panel10.Location = New System.Drawing.Point(240, 240)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(552, 320)
        Me.Panel10.TabIndex = 14
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Gray
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(396, 722)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(552, 18)
        Me.Label18.TabIndex = 15
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.CheckBox20)
        Me.Panel11.Controls.Add(Me.NumericUpDown5)
        Me.Panel11.Controls.Add(Me.NumericUpDown4)
        Me.Panel11.Controls.Add(Me.Label4)
        Me.Panel11.Controls.Add(Me.NumericUpDown20)
        Me.Panel11.Controls.Add(Me.Label16)
        Me.Panel11.Location = New System.Drawing.Point(270, 270)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(552, 320)
        Me.Panel11.TabIndex = 16
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.GroupBoxCheckable6)
        Me.Panel12.Location = New System.Drawing.Point(300, 300)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(552, 320)
        Me.Panel12.TabIndex = 17
        '
        'GroupBoxCheckable6
        '
        Me.GroupBoxCheckable6.Controls.Add(Me.ListView2)
        Me.GroupBoxCheckable6.Controls.Add(Me.NumericUpDown19)
        Me.GroupBoxCheckable6.Controls.Add(Me.Label15)
        Me.GroupBoxCheckable6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBoxCheckable6.ForeColor = System.Drawing.Color.Blue
        Me.GroupBoxCheckable6.Location = New System.Drawing.Point(5, 4)
        Me.GroupBoxCheckable6.Name = "GroupBoxCheckable6"
        Me.GroupBoxCheckable6.Size = New System.Drawing.Size(543, 313)
        Me.GroupBoxCheckable6.TabIndex = 6
        Me.GroupBoxCheckable6.TabStop = False
        '
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7})
        Me.ListView2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ListView2.FullRowSelect = True
        Me.ListView2.GridLines = True
        Me.ListView2.HideSelection = False
        Me.ListView2.LabelWrap = False
        Me.ListView2.Location = New System.Drawing.Point(6, 46)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(530, 260)
        Me.ListView2.TabIndex = 3
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = ""
        Me.ColumnHeader6.Width = 120
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = ""
        Me.ColumnHeader7.Width = 1500
        '
        'NumericUpDown19
        '
        Me.NumericUpDown19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.NumericUpDown19.Location = New System.Drawing.Point(472, 16)
        Me.NumericUpDown19.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDown19.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NumericUpDown19.Name = "NumericUpDown19"
        Me.NumericUpDown19.Size = New System.Drawing.Size(64, 20)
        Me.NumericUpDown19.TabIndex = 2
        Me.NumericUpDown19.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(4, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(460, 18)
        Me.Label15.TabIndex = 1
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.NumericUpDown22)
        Me.Panel13.Controls.Add(Me.Label21)
        Me.Panel13.Controls.Add(Me.NumericUpDown21)
        Me.Panel13.Controls.Add(Me.NumericUpDown16)
        Me.Panel13.Controls.Add(Me.Label10)
        Me.Panel13.Controls.Add(Me.CheckBox25)
        Me.Panel13.Controls.Add(Me.CheckBox24)
        Me.Panel13.Location = New System.Drawing.Point(330, 330)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(552, 320)
        Me.Panel13.TabIndex = 18
        '
        'NumericUpDown22
        '
        Me.NumericUpDown22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.NumericUpDown22.Location = New System.Drawing.Point(478, 66)
        Me.NumericUpDown22.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NumericUpDown22.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown22.Name = "NumericUpDown22"
        Me.NumericUpDown22.Size = New System.Drawing.Size(64, 20)
        Me.NumericUpDown22.TabIndex = 6
        Me.NumericUpDown22.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label21.Location = New System.Drawing.Point(4, 68)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(470, 18)
        Me.Label21.TabIndex = 5
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDown21
        '
        Me.NumericUpDown21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.NumericUpDown21.Location = New System.Drawing.Point(456, 2)
        Me.NumericUpDown21.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.NumericUpDown21.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown21.Name = "NumericUpDown21"
        Me.NumericUpDown21.Size = New System.Drawing.Size(86, 20)
        Me.NumericUpDown21.TabIndex = 4
        Me.NumericUpDown21.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.GroupBox16)
        Me.Panel14.Controls.Add(Me.GroupBox9)
        Me.Panel14.Controls.Add(Me.GroupBox3)
        Me.Panel14.Location = New System.Drawing.Point(106, 112)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(552, 320)
        Me.Panel14.TabIndex = 11
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.CheckBox49)
        Me.Panel15.Controls.Add(Me.GroupBox26)
        Me.Panel15.Controls.Add(Me.GroupBox25)
        Me.Panel15.Controls.Add(Me.CheckBox36)
        Me.Panel15.Location = New System.Drawing.Point(370, 352)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(552, 320)
        Me.Panel15.TabIndex = 19
        '
        'CheckBox49
        '
        Me.CheckBox49.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox49.Location = New System.Drawing.Point(18, 254)
        Me.CheckBox49.Name = "CheckBox49"
        Me.CheckBox49.Size = New System.Drawing.Size(526, 18)
        Me.CheckBox49.TabIndex = 3
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.CheckBox47)
        Me.GroupBox26.Controls.Add(Me.CheckBox42)
        Me.GroupBox26.Controls.Add(Me.CheckBox41)
        Me.GroupBox26.Controls.Add(Me.CheckBox40)
        Me.GroupBox26.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox26.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox26.Location = New System.Drawing.Point(18, 150)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(526, 100)
        Me.GroupBox26.TabIndex = 2
        Me.GroupBox26.TabStop = False
        '
        'CheckBox47
        '
        Me.CheckBox47.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox47.Location = New System.Drawing.Point(8, 78)
        Me.CheckBox47.Name = "CheckBox47"
        Me.CheckBox47.Size = New System.Drawing.Size(516, 18)
        Me.CheckBox47.TabIndex = 3
        '
        'CheckBox42
        '
        Me.CheckBox42.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox42.Location = New System.Drawing.Point(8, 58)
        Me.CheckBox42.Name = "CheckBox42"
        Me.CheckBox42.Size = New System.Drawing.Size(516, 18)
        Me.CheckBox42.TabIndex = 2
        '
        'CheckBox41
        '
        Me.CheckBox41.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox41.Location = New System.Drawing.Point(8, 38)
        Me.CheckBox41.Name = "CheckBox41"
        Me.CheckBox41.Size = New System.Drawing.Size(516, 18)
        Me.CheckBox41.TabIndex = 1
        '
        'CheckBox40
        '
        Me.CheckBox40.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox40.Location = New System.Drawing.Point(8, 18)
        Me.CheckBox40.Name = "CheckBox40"
        Me.CheckBox40.Size = New System.Drawing.Size(516, 18)
        Me.CheckBox40.TabIndex = 0
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.CheckBox48)
        Me.GroupBox25.Controls.Add(Me.CheckBox46)
        Me.GroupBox25.Controls.Add(Me.CheckBox45)
        Me.GroupBox25.Controls.Add(Me.CheckBox39)
        Me.GroupBox25.Controls.Add(Me.CheckBox38)
        Me.GroupBox25.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox25.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox25.Location = New System.Drawing.Point(18, 26)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(526, 120)
        Me.GroupBox25.TabIndex = 1
        Me.GroupBox25.TabStop = False
        '
        'CheckBox48
        '
        Me.CheckBox48.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox48.Location = New System.Drawing.Point(8, 98)
        Me.CheckBox48.Name = "CheckBox48"
        Me.CheckBox48.Size = New System.Drawing.Size(514, 18)
        Me.CheckBox48.TabIndex = 4
        '
        'CheckBox46
        '
        Me.CheckBox46.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox46.Location = New System.Drawing.Point(8, 78)
        Me.CheckBox46.Name = "CheckBox46"
        Me.CheckBox46.Size = New System.Drawing.Size(514, 18)
        Me.CheckBox46.TabIndex = 3
        '
        'CheckBox45
        '
        Me.CheckBox45.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox45.Location = New System.Drawing.Point(8, 58)
        Me.CheckBox45.Name = "CheckBox45"
        Me.CheckBox45.Size = New System.Drawing.Size(514, 18)
        Me.CheckBox45.TabIndex = 2
        '
        'CheckBox39
        '
        Me.CheckBox39.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox39.Location = New System.Drawing.Point(8, 38)
        Me.CheckBox39.Name = "CheckBox39"
        Me.CheckBox39.Size = New System.Drawing.Size(514, 18)
        Me.CheckBox39.TabIndex = 1
        '
        'CheckBox38
        '
        Me.CheckBox38.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox38.Location = New System.Drawing.Point(8, 18)
        Me.CheckBox38.Name = "CheckBox38"
        Me.CheckBox38.Size = New System.Drawing.Size(514, 18)
        Me.CheckBox38.TabIndex = 0
        '
        'CheckBox36
        '
        Me.CheckBox36.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CheckBox36.Location = New System.Drawing.Point(4, 4)
        Me.CheckBox36.Name = "CheckBox36"
        Me.CheckBox36.Size = New System.Drawing.Size(544, 18)
        Me.CheckBox36.TabIndex = 0
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.Button34)
        Me.Panel16.Controls.Add(Me.Button32)
        Me.Panel16.Controls.Add(Me.Button29)
        Me.Panel16.Controls.Add(Me.Button31)
        Me.Panel16.Controls.Add(Me.Button13)
        Me.Panel16.Controls.Add(Me.Button12)
        Me.Panel16.Controls.Add(Me.Button11)
        Me.Panel16.Controls.Add(Me.Button10)
        Me.Panel16.Controls.Add(Me.Button30)
        Me.Panel16.Controls.Add(Me.Button28)
        Me.Panel16.Controls.Add(Me.Button20)
        Me.Panel16.Controls.Add(Me.Button17)
        Me.Panel16.Controls.Add(Me.Button15)
        Me.Panel16.Controls.Add(Me.Button14)
        Me.Panel16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Panel16.Location = New System.Drawing.Point(84, 86)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(552, 320)
        Me.Panel16.TabIndex = 20
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(254, 150)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(292, 23)
        Me.Button34.TabIndex = 13
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(4, 126)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(238, 23)
        Me.Button32.TabIndex = 12
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(254, 126)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(292, 23)
        Me.Button31.TabIndex = 11
        '
        'OptionsForm
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.Dialog
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1030, 774)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel14)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel15)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel16)
        Me.Controls.Add(Me.Panel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.NumericUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.NumericUpDown12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxCheckable1.ResumeLayout(False)
        CType(Me.NumericUpDown24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox19.ResumeLayout(False)
        CType(Me.NumericUpDown16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        CType(Me.NumericUpDown14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxCheckable3.ResumeLayout(False)
        Me.GroupBoxCheckable2.ResumeLayout(False)
        Me.GroupBoxCheckable4.ResumeLayout(False)
        Me.GroupBoxCheckable5.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        CType(Me.NumericUpDown18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox21.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.NumericUpDown26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.NumericUpDown15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.NumericUpDown25, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.NumericUpDown23, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.GroupBox24.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.GroupBoxCheckable6.ResumeLayout(False)
        CType(Me.NumericUpDown19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        CType(Me.NumericUpDown22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox25.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
