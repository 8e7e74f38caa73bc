<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaskPane_ScrollRecords
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.BtnFirstRecord = New System.Windows.Forms.Button()
        Me.BtnPreviousRecord = New System.Windows.Forms.Button()
        Me.BtnNextRecord = New System.Windows.Forms.Button()
        Me.BtnLastRecord = New System.Windows.Forms.Button()
        Me.CmbEntity = New System.Windows.Forms.ComboBox()
        Me.TxtFilter1 = New System.Windows.Forms.TextBox()
        Me.TxtFilter2 = New System.Windows.Forms.TextBox()
        Me.lblFilter1 = New System.Windows.Forms.Label()
        Me.lblFilter2 = New System.Windows.Forms.Label()
        Me.BtnFilter1 = New System.Windows.Forms.Button()
        Me.BtnFilter2 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlFilters = New System.Windows.Forms.Panel()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PicTGPLogo = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DgvLookupRecords = New System.Windows.Forms.DataGridView()
        Me.btn_Refresh = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.btnUpload = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.pnlFilters.SuspendLayout()
        CType(Me.PicTGPLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvLookupRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnFirstRecord
        '
        Me.BtnFirstRecord.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.BtnFirstRecord.Location = New System.Drawing.Point(77, 0)
        Me.BtnFirstRecord.Name = "BtnFirstRecord"
        Me.BtnFirstRecord.Size = New System.Drawing.Size(39, 23)
        Me.BtnFirstRecord.TabIndex = 0
        Me.BtnFirstRecord.Text = "<<"
        Me.BtnFirstRecord.UseVisualStyleBackColor = True
        '
        'BtnPreviousRecord
        '
        Me.BtnPreviousRecord.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.BtnPreviousRecord.Location = New System.Drawing.Point(122, 0)
        Me.BtnPreviousRecord.Name = "BtnPreviousRecord"
        Me.BtnPreviousRecord.Size = New System.Drawing.Size(39, 23)
        Me.BtnPreviousRecord.TabIndex = 1
        Me.BtnPreviousRecord.Text = "<"
        Me.BtnPreviousRecord.UseVisualStyleBackColor = True
        '
        'BtnNextRecord
        '
        Me.BtnNextRecord.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.BtnNextRecord.Location = New System.Drawing.Point(167, 0)
        Me.BtnNextRecord.Name = "BtnNextRecord"
        Me.BtnNextRecord.Size = New System.Drawing.Size(39, 23)
        Me.BtnNextRecord.TabIndex = 3
        Me.BtnNextRecord.Text = ">"
        Me.BtnNextRecord.UseVisualStyleBackColor = True
        '
        'BtnLastRecord
        '
        Me.BtnLastRecord.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.BtnLastRecord.Location = New System.Drawing.Point(212, 0)
        Me.BtnLastRecord.Name = "BtnLastRecord"
        Me.BtnLastRecord.Size = New System.Drawing.Size(39, 23)
        Me.BtnLastRecord.TabIndex = 4
        Me.BtnLastRecord.Text = ">>"
        Me.BtnLastRecord.UseVisualStyleBackColor = True
        '
        'CmbEntity
        '
        Me.CmbEntity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmbEntity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEntity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbEntity.FormattingEnabled = True
        Me.CmbEntity.Location = New System.Drawing.Point(32, 34)
        Me.CmbEntity.Name = "CmbEntity"
        Me.CmbEntity.Size = New System.Drawing.Size(206, 23)
        Me.CmbEntity.TabIndex = 5
        '
        'TxtFilter1
        '
        Me.TxtFilter1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtFilter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFilter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFilter1.Location = New System.Drawing.Point(83, 27)
        Me.TxtFilter1.Name = "TxtFilter1"
        Me.TxtFilter1.Size = New System.Drawing.Size(215, 21)
        Me.TxtFilter1.TabIndex = 6
        Me.TxtFilter1.Visible = False
        '
        'TxtFilter2
        '
        Me.TxtFilter2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtFilter2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFilter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFilter2.Location = New System.Drawing.Point(83, 56)
        Me.TxtFilter2.Name = "TxtFilter2"
        Me.TxtFilter2.Size = New System.Drawing.Size(215, 21)
        Me.TxtFilter2.TabIndex = 7
        Me.TxtFilter2.Visible = False
        '
        'lblFilter1
        '
        Me.lblFilter1.AutoSize = True
        Me.lblFilter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilter1.Location = New System.Drawing.Point(2, 29)
        Me.lblFilter1.Name = "lblFilter1"
        Me.lblFilter1.Size = New System.Drawing.Size(35, 13)
        Me.lblFilter1.TabIndex = 8
        Me.lblFilter1.Text = "Filter1"
        Me.lblFilter1.Visible = False
        '
        'lblFilter2
        '
        Me.lblFilter2.AutoSize = True
        Me.lblFilter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilter2.Location = New System.Drawing.Point(3, 58)
        Me.lblFilter2.Name = "lblFilter2"
        Me.lblFilter2.Size = New System.Drawing.Size(35, 13)
        Me.lblFilter2.TabIndex = 9
        Me.lblFilter2.Text = "Filter2"
        Me.lblFilter2.Visible = False
        '
        'BtnFilter1
        '
        Me.BtnFilter1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFilter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFilter1.Image = My.Resources.Resources.Field_Lookup
        Me.BtnFilter1.Location = New System.Drawing.Point(297, 26)
        Me.BtnFilter1.Name = "BtnFilter1"
        Me.BtnFilter1.Size = New System.Drawing.Size(40, 23)
        Me.BtnFilter1.TabIndex = 10
        Me.BtnFilter1.UseVisualStyleBackColor = True
        Me.BtnFilter1.Visible = False
        '
        'BtnFilter2
        '
        Me.BtnFilter2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFilter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFilter2.Image = My.Resources.Resources.Field_Lookup
        Me.BtnFilter2.Location = New System.Drawing.Point(297, 55)
        Me.BtnFilter2.Name = "BtnFilter2"
        Me.BtnFilter2.Size = New System.Drawing.Size(40, 23)
        Me.BtnFilter2.TabIndex = 11
        Me.BtnFilter2.UseVisualStyleBackColor = True
        Me.BtnFilter2.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.BtnFirstRecord)
        Me.Panel1.Controls.Add(Me.BtnPreviousRecord)
        Me.Panel1.Controls.Add(Me.BtnNextRecord)
        Me.Panel1.Controls.Add(Me.BtnLastRecord)
        Me.Panel1.Location = New System.Drawing.Point(10, 439)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(322, 26)
        Me.Panel1.TabIndex = 12
        '
        'pnlFilters
        '
        Me.pnlFilters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFilters.Controls.Add(Me.btnClear)
        Me.pnlFilters.Controls.Add(Me.Label2)
        Me.pnlFilters.Controls.Add(Me.TxtFilter1)
        Me.pnlFilters.Controls.Add(Me.TxtFilter2)
        Me.pnlFilters.Controls.Add(Me.BtnFilter2)
        Me.pnlFilters.Controls.Add(Me.lblFilter1)
        Me.pnlFilters.Controls.Add(Me.BtnFilter1)
        Me.pnlFilters.Controls.Add(Me.lblFilter2)
        Me.pnlFilters.Location = New System.Drawing.Point(4, 80)
        Me.pnlFilters.Name = "pnlFilters"
        Me.pnlFilters.Size = New System.Drawing.Size(343, 86)
        Me.pnlFilters.TabIndex = 13
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Location = New System.Drawing.Point(297, 5)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(40, 20)
        Me.btnClear.TabIndex = 13
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 15)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Filters"
        '
        'PicTGPLogo
        '
        Me.PicTGPLogo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PicTGPLogo.Image = My.Resources.Resources.MibeLor
        Me.PicTGPLogo.Location = New System.Drawing.Point(0, 482)
        Me.PicTGPLogo.Name = "PicTGPLogo"
        Me.PicTGPLogo.Size = New System.Drawing.Size(350, 45)
        Me.PicTGPLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicTGPLogo.TabIndex = 2
        Me.PicTGPLogo.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 15)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Entity"
        '
        'DgvLookupRecords
        '
        Me.DgvLookupRecords.AllowUserToAddRows = False
        Me.DgvLookupRecords.AllowUserToDeleteRows = False
        Me.DgvLookupRecords.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(215, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.DgvLookupRecords.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DgvLookupRecords.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(215, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(150, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvLookupRecords.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DgvLookupRecords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvLookupRecords.Location = New System.Drawing.Point(4, 197)
        Me.DgvLookupRecords.MultiSelect = False
        Me.DgvLookupRecords.Name = "DgvLookupRecords"
        Me.DgvLookupRecords.ReadOnly = True
        Me.DgvLookupRecords.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DgvLookupRecords.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvLookupRecords.Size = New System.Drawing.Size(341, 216)
        Me.DgvLookupRecords.TabIndex = 16
        '
        'btn_Refresh
        '
        Me.btn_Refresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Refresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Refresh.Location = New System.Drawing.Point(301, 168)
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(40, 26)
        Me.btn_Refresh.TabIndex = 17
        Me.btn_Refresh.Text = "Refresh"
        Me.btn_Refresh.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(4, 56)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 26)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "Test Dicts"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(71, 5)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 19
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(152, 5)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 20
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(244, 6)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 21
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'btnUpload
        '
        Me.btnUpload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpload.Location = New System.Drawing.Point(286, 34)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(55, 40)
        Me.btnUpload.TabIndex = 22
        Me.btnUpload.Text = "Upload"
        Me.btnUpload.UseVisualStyleBackColor = True
        Me.btnUpload.Visible = False
        '
        'TaskPane_ScrollRecords
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnUpload)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btn_Refresh)
        Me.Controls.Add(Me.DgvLookupRecords)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlFilters)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CmbEntity)
        Me.Controls.Add(Me.PicTGPLogo)
        Me.Name = "TaskPane_ScrollRecords"
        Me.Size = New System.Drawing.Size(350, 527)
        Me.Panel1.ResumeLayout(False)
        Me.pnlFilters.ResumeLayout(False)
        Me.pnlFilters.PerformLayout()
        CType(Me.PicTGPLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvLookupRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnFirstRecord As Button
    Friend WithEvents BtnPreviousRecord As Button
    Friend WithEvents PicTGPLogo As PictureBox
    Friend WithEvents BtnNextRecord As Button
    Friend WithEvents BtnLastRecord As Button
    Friend WithEvents CmbEntity As ComboBox
    Friend WithEvents TxtFilter1 As TextBox
    Friend WithEvents TxtFilter2 As TextBox
    Friend WithEvents lblFilter1 As Label
    Friend WithEvents lblFilter2 As Label
    Friend WithEvents BtnFilter1 As Button
    Friend WithEvents BtnFilter2 As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents pnlFilters As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents DgvLookupRecords As DataGridView
    Friend WithEvents btn_Refresh As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents btnUpload As Button
End Class
