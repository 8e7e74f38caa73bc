Partial Class taskPane_WhereOrder
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(taskPane_WhereOrder))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnlFilter4_2 = New System.Windows.Forms.Panel()
        Me.dtPicker4_2 = New System.Windows.Forms.DateTimePicker()
        Me.btnFind4_2 = New System.Windows.Forms.Button()
        Me.txtFilter4_2 = New System.Windows.Forms.TextBox()
        Me.pnlFilter3_2 = New System.Windows.Forms.Panel()
        Me.dtPicker3_2 = New System.Windows.Forms.DateTimePicker()
        Me.btnFind3_2 = New System.Windows.Forms.Button()
        Me.txtFilter3_2 = New System.Windows.Forms.TextBox()
        Me.pnlFilter2_2 = New System.Windows.Forms.Panel()
        Me.dtPicker2_2 = New System.Windows.Forms.DateTimePicker()
        Me.btnFind2_2 = New System.Windows.Forms.Button()
        Me.txtFilter2_2 = New System.Windows.Forms.TextBox()
        Me.pnlFilter1_2 = New System.Windows.Forms.Panel()
        Me.dtPicker1_2 = New System.Windows.Forms.DateTimePicker()
        Me.btnFind1_2 = New System.Windows.Forms.Button()
        Me.txtFilter1_2 = New System.Windows.Forms.TextBox()
        Me.pnlFilter4 = New System.Windows.Forms.Panel()
        Me.dtPicker4 = New System.Windows.Forms.DateTimePicker()
        Me.btnFind4 = New System.Windows.Forms.Button()
        Me.txtFilter4 = New System.Windows.Forms.TextBox()
        Me.pnlFilter3 = New System.Windows.Forms.Panel()
        Me.dtPicker3 = New System.Windows.Forms.DateTimePicker()
        Me.btnFind3 = New System.Windows.Forms.Button()
        Me.txtFilter3 = New System.Windows.Forms.TextBox()
        Me.pnlFilter2 = New System.Windows.Forms.Panel()
        Me.dtPicker2 = New System.Windows.Forms.DateTimePicker()
        Me.btnFind2 = New System.Windows.Forms.Button()
        Me.txtFilter2 = New System.Windows.Forms.TextBox()
        Me.pnlFilter1 = New System.Windows.Forms.Panel()
        Me.dtPicker1 = New System.Windows.Forms.DateTimePicker()
        Me.btnFind1 = New System.Windows.Forms.Button()
        Me.txtFilter1 = New System.Windows.Forms.TextBox()
        Me.cmbWO_Field4_2 = New System.Windows.Forms.ComboBox()
        Me.cmbWO_Field3_2 = New System.Windows.Forms.ComboBox()
        Me.cmbWO_Field2_2 = New System.Windows.Forms.ComboBox()
        Me.cmbWO_Field1_2 = New System.Windows.Forms.ComboBox()
        Me.chkFieldComp4 = New System.Windows.Forms.CheckBox()
        Me.chkFieldComp3 = New System.Windows.Forms.CheckBox()
        Me.chkFieldComp2 = New System.Windows.Forms.CheckBox()
        Me.chkFieldComp1 = New System.Windows.Forms.CheckBox()
        Me.cmbWO_Field4 = New System.Windows.Forms.ComboBox()
        Me.cmbWO_Field3 = New System.Windows.Forms.ComboBox()
        Me.cmbWO_Field2 = New System.Windows.Forms.ComboBox()
        Me.cmbWO_Field1 = New System.Windows.Forms.ComboBox()
        Me.cmbFilter4 = New System.Windows.Forms.ComboBox()
        Me.cmbFilter3 = New System.Windows.Forms.ComboBox()
        Me.cmbFilter2 = New System.Windows.Forms.ComboBox()
        Me.cmbFilter1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnRemoveAllOrder = New System.Windows.Forms.Button()
        Me.lbOrderBy = New System.Windows.Forms.ListBox()
        Me.btnRemoveOrder = New System.Windows.Forms.Button()
        Me.btnInsertOrder = New System.Windows.Forms.Button()
        Me.lbOrderFields = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnApplyAndRefresh = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.rtbWhere = New System.Windows.Forms.RichTextBox()
        Me.chkAllColumns = New System.Windows.Forms.CheckBox()
        Me.picTGPLogo = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.pnlFilter4_2.SuspendLayout()
        Me.pnlFilter3_2.SuspendLayout()
        Me.pnlFilter2_2.SuspendLayout()
        Me.pnlFilter1_2.SuspendLayout()
        Me.pnlFilter4.SuspendLayout()
        Me.pnlFilter3.SuspendLayout()
        Me.pnlFilter2.SuspendLayout()
        Me.pnlFilter1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.picTGPLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.pnlFilter4_2)
        Me.GroupBox1.Controls.Add(Me.pnlFilter3_2)
        Me.GroupBox1.Controls.Add(Me.pnlFilter2_2)
        Me.GroupBox1.Controls.Add(Me.pnlFilter1_2)
        Me.GroupBox1.Controls.Add(Me.pnlFilter4)
        Me.GroupBox1.Controls.Add(Me.pnlFilter3)
        Me.GroupBox1.Controls.Add(Me.pnlFilter2)
        Me.GroupBox1.Controls.Add(Me.pnlFilter1)
        Me.GroupBox1.Controls.Add(Me.cmbWO_Field4_2)
        Me.GroupBox1.Controls.Add(Me.cmbWO_Field3_2)
        Me.GroupBox1.Controls.Add(Me.cmbWO_Field2_2)
        Me.GroupBox1.Controls.Add(Me.cmbWO_Field1_2)
        Me.GroupBox1.Controls.Add(Me.chkFieldComp4)
        Me.GroupBox1.Controls.Add(Me.chkFieldComp3)
        Me.GroupBox1.Controls.Add(Me.chkFieldComp2)
        Me.GroupBox1.Controls.Add(Me.chkFieldComp1)
        Me.GroupBox1.Controls.Add(Me.cmbWO_Field4)
        Me.GroupBox1.Controls.Add(Me.cmbWO_Field3)
        Me.GroupBox1.Controls.Add(Me.cmbWO_Field2)
        Me.GroupBox1.Controls.Add(Me.cmbWO_Field1)
        Me.GroupBox1.Controls.Add(Me.cmbFilter4)
        Me.GroupBox1.Controls.Add(Me.cmbFilter3)
        Me.GroupBox1.Controls.Add(Me.cmbFilter2)
        Me.GroupBox1.Controls.Add(Me.cmbFilter1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(5, 86)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(315, 246)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Where Clause"
        '
        'pnlFilter4_2
        '
        Me.pnlFilter4_2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlFilter4_2.Controls.Add(Me.dtPicker4_2)
        Me.pnlFilter4_2.Controls.Add(Me.btnFind4_2)
        Me.pnlFilter4_2.Controls.Add(Me.txtFilter4_2)
        Me.pnlFilter4_2.Location = New System.Drawing.Point(205, 218)
        Me.pnlFilter4_2.Name = "pnlFilter4_2"
        Me.pnlFilter4_2.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlFilter4_2.Size = New System.Drawing.Size(99, 23)
        Me.pnlFilter4_2.TabIndex = 42
        Me.pnlFilter4_2.Visible = False
        '
        'dtPicker4_2
        '
        Me.dtPicker4_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtPicker4_2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPicker4_2.Location = New System.Drawing.Point(1, 1)
        Me.dtPicker4_2.Name = "dtPicker4_2"
        Me.dtPicker4_2.Size = New System.Drawing.Size(97, 22)
        Me.dtPicker4_2.TabIndex = 43
        Me.dtPicker4_2.Visible = False
        '
        'btnFind4_2
        '
        Me.btnFind4_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFind4_2.BackColor = System.Drawing.SystemColors.Control
        Me.btnFind4_2.Enabled = False
        Me.btnFind4_2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.btnFind4_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFind4_2.Image = CType(resources.GetObject("btnFind4_2.Image"), System.Drawing.Image)
        Me.btnFind4_2.Location = New System.Drawing.Point(74, 0)
        Me.btnFind4_2.Name = "btnFind4_2"
        Me.btnFind4_2.Size = New System.Drawing.Size(22, 23)
        Me.btnFind4_2.TabIndex = 12
        Me.btnFind4_2.UseVisualStyleBackColor = False
        '
        'txtFilter4_2
        '
        Me.txtFilter4_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFilter4_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter4_2.Location = New System.Drawing.Point(1, 1)
        Me.txtFilter4_2.Name = "txtFilter4_2"
        Me.txtFilter4_2.Size = New System.Drawing.Size(100, 14)
        Me.txtFilter4_2.TabIndex = 14
        '
        'pnlFilter3_2
        '
        Me.pnlFilter3_2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlFilter3_2.Controls.Add(Me.dtPicker3_2)
        Me.pnlFilter3_2.Controls.Add(Me.btnFind3_2)
        Me.pnlFilter3_2.Controls.Add(Me.txtFilter3_2)
        Me.pnlFilter3_2.Location = New System.Drawing.Point(204, 159)
        Me.pnlFilter3_2.Name = "pnlFilter3_2"
        Me.pnlFilter3_2.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlFilter3_2.Size = New System.Drawing.Size(99, 23)
        Me.pnlFilter3_2.TabIndex = 41
        Me.pnlFilter3_2.Visible = False
        '
        'dtPicker3_2
        '
        Me.dtPicker3_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtPicker3_2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPicker3_2.Location = New System.Drawing.Point(1, 1)
        Me.dtPicker3_2.Name = "dtPicker3_2"
        Me.dtPicker3_2.Size = New System.Drawing.Size(97, 22)
        Me.dtPicker3_2.TabIndex = 43
        Me.dtPicker3_2.Visible = False
        '
        'btnFind3_2
        '
        Me.btnFind3_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFind3_2.BackColor = System.Drawing.SystemColors.Control
        Me.btnFind3_2.Enabled = False
        Me.btnFind3_2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.btnFind3_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFind3_2.Image = CType(resources.GetObject("btnFind3_2.Image"), System.Drawing.Image)
        Me.btnFind3_2.Location = New System.Drawing.Point(74, 0)
        Me.btnFind3_2.Name = "btnFind3_2"
        Me.btnFind3_2.Size = New System.Drawing.Size(22, 23)
        Me.btnFind3_2.TabIndex = 12
        Me.btnFind3_2.UseVisualStyleBackColor = False
        '
        'txtFilter3_2
        '
        Me.txtFilter3_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFilter3_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter3_2.Location = New System.Drawing.Point(1, 1)
        Me.txtFilter3_2.Name = "txtFilter3_2"
        Me.txtFilter3_2.Size = New System.Drawing.Size(100, 14)
        Me.txtFilter3_2.TabIndex = 14
        '
        'pnlFilter2_2
        '
        Me.pnlFilter2_2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlFilter2_2.Controls.Add(Me.dtPicker2_2)
        Me.pnlFilter2_2.Controls.Add(Me.btnFind2_2)
        Me.pnlFilter2_2.Controls.Add(Me.txtFilter2_2)
        Me.pnlFilter2_2.Location = New System.Drawing.Point(205, 107)
        Me.pnlFilter2_2.Name = "pnlFilter2_2"
        Me.pnlFilter2_2.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlFilter2_2.Size = New System.Drawing.Size(99, 23)
        Me.pnlFilter2_2.TabIndex = 40
        Me.pnlFilter2_2.Visible = False
        '
        'dtPicker2_2
        '
        Me.dtPicker2_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtPicker2_2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPicker2_2.Location = New System.Drawing.Point(1, 1)
        Me.dtPicker2_2.Name = "dtPicker2_2"
        Me.dtPicker2_2.Size = New System.Drawing.Size(97, 22)
        Me.dtPicker2_2.TabIndex = 43
        Me.dtPicker2_2.Visible = False
        '
        'btnFind2_2
        '
        Me.btnFind2_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFind2_2.BackColor = System.Drawing.SystemColors.Control
        Me.btnFind2_2.Enabled = False
        Me.btnFind2_2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.btnFind2_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFind2_2.Image = CType(resources.GetObject("btnFind2_2.Image"), System.Drawing.Image)
        Me.btnFind2_2.Location = New System.Drawing.Point(74, 0)
        Me.btnFind2_2.Name = "btnFind2_2"
        Me.btnFind2_2.Size = New System.Drawing.Size(22, 23)
        Me.btnFind2_2.TabIndex = 12
        Me.btnFind2_2.UseVisualStyleBackColor = False
        '
        'txtFilter2_2
        '
        Me.txtFilter2_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFilter2_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter2_2.Location = New System.Drawing.Point(1, 1)
        Me.txtFilter2_2.Name = "txtFilter2_2"
        Me.txtFilter2_2.Size = New System.Drawing.Size(100, 14)
        Me.txtFilter2_2.TabIndex = 14
        '
        'pnlFilter1_2
        '
        Me.pnlFilter1_2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlFilter1_2.Controls.Add(Me.dtPicker1_2)
        Me.pnlFilter1_2.Controls.Add(Me.btnFind1_2)
        Me.pnlFilter1_2.Controls.Add(Me.txtFilter1_2)
        Me.pnlFilter1_2.Location = New System.Drawing.Point(204, 49)
        Me.pnlFilter1_2.Name = "pnlFilter1_2"
        Me.pnlFilter1_2.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlFilter1_2.Size = New System.Drawing.Size(99, 23)
        Me.pnlFilter1_2.TabIndex = 39
        Me.pnlFilter1_2.Visible = False
        '
        'dtPicker1_2
        '
        Me.dtPicker1_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtPicker1_2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPicker1_2.Location = New System.Drawing.Point(1, 1)
        Me.dtPicker1_2.Name = "dtPicker1_2"
        Me.dtPicker1_2.Size = New System.Drawing.Size(97, 22)
        Me.dtPicker1_2.TabIndex = 43
        Me.dtPicker1_2.Visible = False
        '
        'btnFind1_2
        '
        Me.btnFind1_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFind1_2.BackColor = System.Drawing.SystemColors.Control
        Me.btnFind1_2.Enabled = False
        Me.btnFind1_2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.btnFind1_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFind1_2.Image = CType(resources.GetObject("btnFind1_2.Image"), System.Drawing.Image)
        Me.btnFind1_2.Location = New System.Drawing.Point(74, 0)
        Me.btnFind1_2.Name = "btnFind1_2"
        Me.btnFind1_2.Size = New System.Drawing.Size(22, 23)
        Me.btnFind1_2.TabIndex = 12
        Me.btnFind1_2.UseVisualStyleBackColor = False
        '
        'txtFilter1_2
        '
        Me.txtFilter1_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFilter1_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter1_2.Location = New System.Drawing.Point(1, 1)
        Me.txtFilter1_2.Name = "txtFilter1_2"
        Me.txtFilter1_2.Size = New System.Drawing.Size(100, 14)
        Me.txtFilter1_2.TabIndex = 14
        '
        'pnlFilter4
        '
        Me.pnlFilter4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlFilter4.Controls.Add(Me.dtPicker4)
        Me.pnlFilter4.Controls.Add(Me.btnFind4)
        Me.pnlFilter4.Controls.Add(Me.txtFilter4)
        Me.pnlFilter4.Location = New System.Drawing.Point(205, 187)
        Me.pnlFilter4.Name = "pnlFilter4"
        Me.pnlFilter4.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlFilter4.Size = New System.Drawing.Size(99, 23)
        Me.pnlFilter4.TabIndex = 39
        '
        'dtPicker4
        '
        Me.dtPicker4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtPicker4.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPicker4.Location = New System.Drawing.Point(1, 1)
        Me.dtPicker4.Name = "dtPicker4"
        Me.dtPicker4.Size = New System.Drawing.Size(97, 22)
        Me.dtPicker4.TabIndex = 43
        Me.dtPicker4.Visible = False
        '
        'btnFind4
        '
        Me.btnFind4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFind4.BackColor = System.Drawing.SystemColors.Control
        Me.btnFind4.Enabled = False
        Me.btnFind4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.btnFind4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFind4.Image = CType(resources.GetObject("btnFind4.Image"), System.Drawing.Image)
        Me.btnFind4.Location = New System.Drawing.Point(73, 0)
        Me.btnFind4.Name = "btnFind4"
        Me.btnFind4.Size = New System.Drawing.Size(22, 23)
        Me.btnFind4.TabIndex = 30
        Me.btnFind4.UseVisualStyleBackColor = False
        '
        'txtFilter4
        '
        Me.txtFilter4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFilter4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter4.Location = New System.Drawing.Point(1, 1)
        Me.txtFilter4.Name = "txtFilter4"
        Me.txtFilter4.Size = New System.Drawing.Size(107, 14)
        Me.txtFilter4.TabIndex = 29
        '
        'pnlFilter3
        '
        Me.pnlFilter3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlFilter3.Controls.Add(Me.dtPicker3)
        Me.pnlFilter3.Controls.Add(Me.btnFind3)
        Me.pnlFilter3.Controls.Add(Me.txtFilter3)
        Me.pnlFilter3.Location = New System.Drawing.Point(204, 134)
        Me.pnlFilter3.Name = "pnlFilter3"
        Me.pnlFilter3.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlFilter3.Size = New System.Drawing.Size(99, 23)
        Me.pnlFilter3.TabIndex = 39
        '
        'dtPicker3
        '
        Me.dtPicker3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtPicker3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPicker3.Location = New System.Drawing.Point(1, 1)
        Me.dtPicker3.Name = "dtPicker3"
        Me.dtPicker3.Size = New System.Drawing.Size(97, 22)
        Me.dtPicker3.TabIndex = 43
        Me.dtPicker3.Visible = False
        '
        'btnFind3
        '
        Me.btnFind3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFind3.BackColor = System.Drawing.SystemColors.Control
        Me.btnFind3.Enabled = False
        Me.btnFind3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.btnFind3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFind3.Image = CType(resources.GetObject("btnFind3.Image"), System.Drawing.Image)
        Me.btnFind3.Location = New System.Drawing.Point(74, 0)
        Me.btnFind3.Name = "btnFind3"
        Me.btnFind3.Size = New System.Drawing.Size(22, 23)
        Me.btnFind3.TabIndex = 23
        Me.btnFind3.UseVisualStyleBackColor = False
        '
        'txtFilter3
        '
        Me.txtFilter3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFilter3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter3.Location = New System.Drawing.Point(1, 1)
        Me.txtFilter3.Name = "txtFilter3"
        Me.txtFilter3.Size = New System.Drawing.Size(107, 14)
        Me.txtFilter3.TabIndex = 22
        '
        'pnlFilter2
        '
        Me.pnlFilter2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlFilter2.Controls.Add(Me.dtPicker2)
        Me.pnlFilter2.Controls.Add(Me.btnFind2)
        Me.pnlFilter2.Controls.Add(Me.txtFilter2)
        Me.pnlFilter2.Location = New System.Drawing.Point(204, 79)
        Me.pnlFilter2.Name = "pnlFilter2"
        Me.pnlFilter2.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlFilter2.Size = New System.Drawing.Size(99, 23)
        Me.pnlFilter2.TabIndex = 39
        '
        'dtPicker2
        '
        Me.dtPicker2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtPicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPicker2.Location = New System.Drawing.Point(1, 1)
        Me.dtPicker2.Name = "dtPicker2"
        Me.dtPicker2.Size = New System.Drawing.Size(97, 22)
        Me.dtPicker2.TabIndex = 43
        Me.dtPicker2.Visible = False
        '
        'btnFind2
        '
        Me.btnFind2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFind2.BackColor = System.Drawing.SystemColors.Control
        Me.btnFind2.Enabled = False
        Me.btnFind2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.btnFind2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFind2.Image = CType(resources.GetObject("btnFind2.Image"), System.Drawing.Image)
        Me.btnFind2.Location = New System.Drawing.Point(74, 0)
        Me.btnFind2.Name = "btnFind2"
        Me.btnFind2.Size = New System.Drawing.Size(22, 23)
        Me.btnFind2.TabIndex = 18
        Me.btnFind2.UseVisualStyleBackColor = False
        '
        'txtFilter2
        '
        Me.txtFilter2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFilter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter2.Location = New System.Drawing.Point(1, 1)
        Me.txtFilter2.Name = "txtFilter2"
        Me.txtFilter2.Size = New System.Drawing.Size(107, 14)
        Me.txtFilter2.TabIndex = 17
        '
        'pnlFilter1
        '
        Me.pnlFilter1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlFilter1.Controls.Add(Me.dtPicker1)
        Me.pnlFilter1.Controls.Add(Me.btnFind1)
        Me.pnlFilter1.Controls.Add(Me.txtFilter1)
        Me.pnlFilter1.Location = New System.Drawing.Point(204, 22)
        Me.pnlFilter1.Name = "pnlFilter1"
        Me.pnlFilter1.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlFilter1.Size = New System.Drawing.Size(99, 23)
        Me.pnlFilter1.TabIndex = 38
        '
        'dtPicker1
        '
        Me.dtPicker1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtPicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPicker1.Location = New System.Drawing.Point(1, 1)
        Me.dtPicker1.Name = "dtPicker1"
        Me.dtPicker1.Size = New System.Drawing.Size(97, 22)
        Me.dtPicker1.TabIndex = 43
        '
        'btnFind1
        '
        Me.btnFind1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFind1.BackColor = System.Drawing.SystemColors.Control
        Me.btnFind1.Enabled = False
        Me.btnFind1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.btnFind1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFind1.Image = CType(resources.GetObject("btnFind1.Image"), System.Drawing.Image)
        Me.btnFind1.Location = New System.Drawing.Point(74, 0)
        Me.btnFind1.Name = "btnFind1"
        Me.btnFind1.Size = New System.Drawing.Size(22, 23)
        Me.btnFind1.TabIndex = 12
        Me.btnFind1.UseVisualStyleBackColor = False
        '
        'txtFilter1
        '
        Me.txtFilter1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFilter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter1.Location = New System.Drawing.Point(1, 1)
        Me.txtFilter1.Name = "txtFilter1"
        Me.txtFilter1.Size = New System.Drawing.Size(107, 14)
        Me.txtFilter1.TabIndex = 10
        '
        'cmbWO_Field4_2
        '
        Me.cmbWO_Field4_2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbWO_Field4_2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWO_Field4_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWO_Field4_2.FormattingEnabled = True
        Me.cmbWO_Field4_2.Location = New System.Drawing.Point(204, 187)
        Me.cmbWO_Field4_2.Name = "cmbWO_Field4_2"
        Me.cmbWO_Field4_2.Size = New System.Drawing.Size(103, 23)
        Me.cmbWO_Field4_2.TabIndex = 31
        Me.cmbWO_Field4_2.Visible = False
        '
        'cmbWO_Field3_2
        '
        Me.cmbWO_Field3_2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbWO_Field3_2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWO_Field3_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWO_Field3_2.FormattingEnabled = True
        Me.cmbWO_Field3_2.Location = New System.Drawing.Point(204, 134)
        Me.cmbWO_Field3_2.Name = "cmbWO_Field3_2"
        Me.cmbWO_Field3_2.Size = New System.Drawing.Size(103, 23)
        Me.cmbWO_Field3_2.TabIndex = 24
        Me.cmbWO_Field3_2.Visible = False
        '
        'cmbWO_Field2_2
        '
        Me.cmbWO_Field2_2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbWO_Field2_2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWO_Field2_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWO_Field2_2.FormattingEnabled = True
        Me.cmbWO_Field2_2.Location = New System.Drawing.Point(204, 78)
        Me.cmbWO_Field2_2.Name = "cmbWO_Field2_2"
        Me.cmbWO_Field2_2.Size = New System.Drawing.Size(103, 23)
        Me.cmbWO_Field2_2.TabIndex = 17
        Me.cmbWO_Field2_2.Visible = False
        '
        'cmbWO_Field1_2
        '
        Me.cmbWO_Field1_2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbWO_Field1_2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWO_Field1_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWO_Field1_2.FormattingEnabled = True
        Me.cmbWO_Field1_2.Items.AddRange(New Object() {"Item Number", "QTY On Order", "Order Point Qty", "Order Up To Level", "QTY On Hand", "QTY Available", "Item Description"})
        Me.cmbWO_Field1_2.Location = New System.Drawing.Point(204, 22)
        Me.cmbWO_Field1_2.Name = "cmbWO_Field1_2"
        Me.cmbWO_Field1_2.Size = New System.Drawing.Size(100, 23)
        Me.cmbWO_Field1_2.TabIndex = 11
        Me.cmbWO_Field1_2.Visible = False
        '
        'chkFieldComp4
        '
        Me.chkFieldComp4.AutoSize = True
        Me.chkFieldComp4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFieldComp4.Location = New System.Drawing.Point(11, 218)
        Me.chkFieldComp4.Name = "chkFieldComp4"
        Me.chkFieldComp4.Size = New System.Drawing.Size(106, 17)
        Me.chkFieldComp4.TabIndex = 32
        Me.chkFieldComp4.Text = "Field Comparison"
        Me.chkFieldComp4.UseVisualStyleBackColor = True
        '
        'chkFieldComp3
        '
        Me.chkFieldComp3.AutoSize = True
        Me.chkFieldComp3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFieldComp3.Location = New System.Drawing.Point(11, 164)
        Me.chkFieldComp3.Name = "chkFieldComp3"
        Me.chkFieldComp3.Size = New System.Drawing.Size(106, 17)
        Me.chkFieldComp3.TabIndex = 25
        Me.chkFieldComp3.Text = "Field Comparison"
        Me.chkFieldComp3.UseVisualStyleBackColor = True
        '
        'chkFieldComp2
        '
        Me.chkFieldComp2.AutoSize = True
        Me.chkFieldComp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFieldComp2.Location = New System.Drawing.Point(11, 106)
        Me.chkFieldComp2.Name = "chkFieldComp2"
        Me.chkFieldComp2.Size = New System.Drawing.Size(106, 17)
        Me.chkFieldComp2.TabIndex = 18
        Me.chkFieldComp2.Text = "Field Comparison"
        Me.chkFieldComp2.UseVisualStyleBackColor = True
        '
        'chkFieldComp1
        '
        Me.chkFieldComp1.AutoSize = True
        Me.chkFieldComp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFieldComp1.Location = New System.Drawing.Point(11, 50)
        Me.chkFieldComp1.Name = "chkFieldComp1"
        Me.chkFieldComp1.Size = New System.Drawing.Size(106, 17)
        Me.chkFieldComp1.TabIndex = 13
        Me.chkFieldComp1.Text = "Field Comparison"
        Me.chkFieldComp1.UseVisualStyleBackColor = True
        '
        'cmbWO_Field4
        '
        Me.cmbWO_Field4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbWO_Field4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWO_Field4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWO_Field4.FormattingEnabled = True
        Me.cmbWO_Field4.Location = New System.Drawing.Point(11, 187)
        Me.cmbWO_Field4.Name = "cmbWO_Field4"
        Me.cmbWO_Field4.Size = New System.Drawing.Size(103, 23)
        Me.cmbWO_Field4.TabIndex = 27
        '
        'cmbWO_Field3
        '
        Me.cmbWO_Field3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbWO_Field3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWO_Field3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWO_Field3.FormattingEnabled = True
        Me.cmbWO_Field3.Location = New System.Drawing.Point(11, 134)
        Me.cmbWO_Field3.Name = "cmbWO_Field3"
        Me.cmbWO_Field3.Size = New System.Drawing.Size(103, 23)
        Me.cmbWO_Field3.TabIndex = 20
        '
        'cmbWO_Field2
        '
        Me.cmbWO_Field2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbWO_Field2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWO_Field2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWO_Field2.FormattingEnabled = True
        Me.cmbWO_Field2.Location = New System.Drawing.Point(11, 78)
        Me.cmbWO_Field2.Name = "cmbWO_Field2"
        Me.cmbWO_Field2.Size = New System.Drawing.Size(103, 23)
        Me.cmbWO_Field2.TabIndex = 15
        '
        'cmbWO_Field1
        '
        Me.cmbWO_Field1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbWO_Field1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWO_Field1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWO_Field1.FormattingEnabled = True
        Me.cmbWO_Field1.Items.AddRange(New Object() {"Item Number", "QTY On Order", "Order Point Qty", "Order Up To Level", "QTY On Hand", "QTY Available", "Item Description"})
        Me.cmbWO_Field1.Location = New System.Drawing.Point(11, 22)
        Me.cmbWO_Field1.Name = "cmbWO_Field1"
        Me.cmbWO_Field1.Size = New System.Drawing.Size(103, 23)
        Me.cmbWO_Field1.TabIndex = 8
        '
        'cmbFilter4
        '
        Me.cmbFilter4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbFilter4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFilter4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFilter4.FormattingEnabled = True
        Me.cmbFilter4.Items.AddRange(New Object() {"Contains", "=", "Begins", "Between", "<>", ">", "<", "In"})
        Me.cmbFilter4.Location = New System.Drawing.Point(120, 187)
        Me.cmbFilter4.Name = "cmbFilter4"
        Me.cmbFilter4.Size = New System.Drawing.Size(77, 23)
        Me.cmbFilter4.TabIndex = 28
        '
        'cmbFilter3
        '
        Me.cmbFilter3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbFilter3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbFilter3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFilter3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFilter3.FormattingEnabled = True
        Me.cmbFilter3.Items.AddRange(New Object() {"Contains", "=", "Begins", "Between", "<>", ">", "<", "In"})
        Me.cmbFilter3.Location = New System.Drawing.Point(120, 134)
        Me.cmbFilter3.Name = "cmbFilter3"
        Me.cmbFilter3.Size = New System.Drawing.Size(77, 23)
        Me.cmbFilter3.TabIndex = 21
        '
        'cmbFilter2
        '
        Me.cmbFilter2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbFilter2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbFilter2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFilter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFilter2.FormattingEnabled = True
        Me.cmbFilter2.Items.AddRange(New Object() {"Contains", "=", "Begins", "Between", "<>", ">", "<", "In"})
        Me.cmbFilter2.Location = New System.Drawing.Point(121, 78)
        Me.cmbFilter2.Name = "cmbFilter2"
        Me.cmbFilter2.Size = New System.Drawing.Size(77, 23)
        Me.cmbFilter2.TabIndex = 16
        '
        'cmbFilter1
        '
        Me.cmbFilter1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbFilter1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbFilter1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFilter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFilter1.FormattingEnabled = True
        Me.cmbFilter1.Items.AddRange(New Object() {"Contains", "=", "Begins", "Between", "<>", ">", "<", "In"})
        Me.cmbFilter1.Location = New System.Drawing.Point(120, 22)
        Me.cmbFilter1.Name = "cmbFilter1"
        Me.cmbFilter1.Size = New System.Drawing.Size(77, 23)
        Me.cmbFilter1.TabIndex = 9
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btnRemoveAllOrder)
        Me.GroupBox2.Controls.Add(Me.lbOrderBy)
        Me.GroupBox2.Controls.Add(Me.btnRemoveOrder)
        Me.GroupBox2.Controls.Add(Me.btnInsertOrder)
        Me.GroupBox2.Controls.Add(Me.lbOrderFields)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(6, 338)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(315, 350)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Order By"
        '
        'btnRemoveAllOrder
        '
        Me.btnRemoveAllOrder.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnRemoveAllOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveAllOrder.Location = New System.Drawing.Point(140, 82)
        Me.btnRemoveAllOrder.Name = "btnRemoveAllOrder"
        Me.btnRemoveAllOrder.Size = New System.Drawing.Size(32, 23)
        Me.btnRemoveAllOrder.TabIndex = 37
        Me.btnRemoveAllOrder.Text = "<<"
        Me.btnRemoveAllOrder.UseVisualStyleBackColor = True
        '
        'lbOrderBy
        '
        Me.lbOrderBy.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbOrderBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOrderBy.FormattingEnabled = True
        Me.lbOrderBy.ItemHeight = 15
        Me.lbOrderBy.Location = New System.Drawing.Point(183, 24)
        Me.lbOrderBy.Name = "lbOrderBy"
        Me.lbOrderBy.Size = New System.Drawing.Size(127, 304)
        Me.lbOrderBy.TabIndex = 38
        '
        'btnRemoveOrder
        '
        Me.btnRemoveOrder.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnRemoveOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveOrder.Location = New System.Drawing.Point(140, 53)
        Me.btnRemoveOrder.Name = "btnRemoveOrder"
        Me.btnRemoveOrder.Size = New System.Drawing.Size(32, 23)
        Me.btnRemoveOrder.TabIndex = 36
        Me.btnRemoveOrder.Text = "<"
        Me.btnRemoveOrder.UseVisualStyleBackColor = True
        '
        'btnInsertOrder
        '
        Me.btnInsertOrder.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnInsertOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInsertOrder.Location = New System.Drawing.Point(140, 24)
        Me.btnInsertOrder.Name = "btnInsertOrder"
        Me.btnInsertOrder.Size = New System.Drawing.Size(32, 23)
        Me.btnInsertOrder.TabIndex = 35
        Me.btnInsertOrder.Text = ">"
        Me.btnInsertOrder.UseVisualStyleBackColor = True
        '
        'lbOrderFields
        '
        Me.lbOrderFields.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbOrderFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOrderFields.FormattingEnabled = True
        Me.lbOrderFields.ItemHeight = 15
        Me.lbOrderFields.Location = New System.Drawing.Point(5, 24)
        Me.lbOrderFields.Name = "lbOrderFields"
        Me.lbOrderFields.Size = New System.Drawing.Size(127, 304)
        Me.lbOrderFields.TabIndex = 34
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(187, 25)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Smarter Where/Order"
        '
        'btnApplyAndRefresh
        '
        Me.btnApplyAndRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyAndRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplyAndRefresh.Location = New System.Drawing.Point(239, 7)
        Me.btnApplyAndRefresh.Name = "btnApplyAndRefresh"
        Me.btnApplyAndRefresh.Size = New System.Drawing.Size(79, 41)
        Me.btnApplyAndRefresh.TabIndex = 39
        Me.btnApplyAndRefresh.Text = "Apply"
        Me.btnApplyAndRefresh.UseVisualStyleBackColor = True
        '
        'rtbWhere
        '
        Me.rtbWhere.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbWhere.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbWhere.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbWhere.Location = New System.Drawing.Point(6, 706)
        Me.rtbWhere.Name = "rtbWhere"
        Me.rtbWhere.Size = New System.Drawing.Size(313, 136)
        Me.rtbWhere.TabIndex = 8
        Me.rtbWhere.Text = ""
        '
        'chkAllColumns
        '
        Me.chkAllColumns.AutoSize = True
        Me.chkAllColumns.Location = New System.Drawing.Point(7, 63)
        Me.chkAllColumns.Name = "chkAllColumns"
        Me.chkAllColumns.Size = New System.Drawing.Size(110, 17)
        Me.chkAllColumns.TabIndex = 40
        Me.chkAllColumns.Text = "Show All Columns"
        Me.chkAllColumns.UseVisualStyleBackColor = True
        '
        'picTGPLogo
        '
        Me.picTGPLogo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picTGPLogo.Image = My.Resources.Resources.MibeLor
        Me.picTGPLogo.Location = New System.Drawing.Point(0, 1024)
        Me.picTGPLogo.Name = "picTGPLogo"
        Me.picTGPLogo.Size = New System.Drawing.Size(325, 9)
        Me.picTGPLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picTGPLogo.TabIndex = 10
        Me.picTGPLogo.TabStop = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(239, 48)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(79, 32)
        Me.Button1.TabIndex = 41
        Me.Button1.Text = "Reset"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'taskPane_WhereOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.picTGPLogo)
        Me.Controls.Add(Me.chkAllColumns)
        Me.Controls.Add(Me.rtbWhere)
        Me.Controls.Add(Me.btnApplyAndRefresh)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "taskPane_WhereOrder"
        Me.Size = New System.Drawing.Size(325, 1033)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlFilter4_2.ResumeLayout(False)
        Me.pnlFilter4_2.PerformLayout()
        Me.pnlFilter3_2.ResumeLayout(False)
        Me.pnlFilter3_2.PerformLayout()
        Me.pnlFilter2_2.ResumeLayout(False)
        Me.pnlFilter2_2.PerformLayout()
        Me.pnlFilter1_2.ResumeLayout(False)
        Me.pnlFilter1_2.PerformLayout()
        Me.pnlFilter4.ResumeLayout(False)
        Me.pnlFilter4.PerformLayout()
        Me.pnlFilter3.ResumeLayout(False)
        Me.pnlFilter3.PerformLayout()
        Me.pnlFilter2.ResumeLayout(False)
        Me.pnlFilter2.PerformLayout()
        Me.pnlFilter1.ResumeLayout(False)
        Me.pnlFilter1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.picTGPLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
