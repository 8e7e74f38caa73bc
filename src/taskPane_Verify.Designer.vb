<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class taskPane_Verify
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
        Dim ChartArea7 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Me.PicTGPLogo = New System.Windows.Forms.PictureBox()
        Me.cmbFieldHelp = New System.Windows.Forms.ComboBox()
        Me.lblField = New System.Windows.Forms.Label()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTableDesc = New System.Windows.Forms.Label()
        Me.lblHeaderOptions = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblFieldDesc = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.PicTGPLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicTGPLogo
        '
        Me.PicTGPLogo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PicTGPLogo.Image = My.Resources.Resources.MibeLor
        Me.PicTGPLogo.Location = New System.Drawing.Point(0, 776)
        Me.PicTGPLogo.Name = "PicTGPLogo"
        Me.PicTGPLogo.Size = New System.Drawing.Size(391, 51)
        Me.PicTGPLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicTGPLogo.TabIndex = 3
        Me.PicTGPLogo.TabStop = False
        '
        'cmbFieldHelp
        '
        Me.cmbFieldHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFieldHelp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldHelp.FormattingEnabled = True
        Me.cmbFieldHelp.Items.AddRange(New Object() {"Account Category Desc", "Account Number", "Asset ID", "Buyer ID", "Checkbook ID", "Currency ID", "Customer Number", "Employee ID", "Item Class Code", "Item Number", "Location Code", "Pay Record", "Payment Terms ID", "Planner ID", "PO Number", "Shipping Method", "SOP Number", "Tax Schedule ID", "U Of M", "U Of M Schedule", "Vendor ID", "Vendor Item Number"})
        Me.cmbFieldHelp.Location = New System.Drawing.Point(6, 29)
        Me.cmbFieldHelp.Name = "cmbFieldHelp"
        Me.cmbFieldHelp.Size = New System.Drawing.Size(369, 21)
        Me.cmbFieldHelp.TabIndex = 5
        '
        'lblField
        '
        Me.lblField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblField.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblField.Location = New System.Drawing.Point(131, 53)
        Me.lblField.Name = "lblField"
        Me.lblField.Size = New System.Drawing.Size(244, 22)
        Me.lblField.TabIndex = 6
        Me.lblField.Text = " "
        '
        'lblTable
        '
        Me.lblTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTable.Location = New System.Drawing.Point(131, 103)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(244, 22)
        Me.lblTable.TabIndex = 7
        Me.lblTable.Text = " "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label3.Location = New System.Drawing.Point(11, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 25)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Results"
        '
        'lblTableDesc
        '
        Me.lblTableDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTableDesc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTableDesc.Location = New System.Drawing.Point(131, 127)
        Me.lblTableDesc.Name = "lblTableDesc"
        Me.lblTableDesc.Size = New System.Drawing.Size(244, 22)
        Me.lblTableDesc.TabIndex = 15
        Me.lblTableDesc.Text = " "
        '
        'lblHeaderOptions
        '
        Me.lblHeaderOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeaderOptions.AutoEllipsis = True
        Me.lblHeaderOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeaderOptions.Location = New System.Drawing.Point(131, 158)
        Me.lblHeaderOptions.Name = "lblHeaderOptions"
        Me.lblHeaderOptions.Size = New System.Drawing.Size(244, 145)
        Me.lblHeaderOptions.TabIndex = 16
        Me.lblHeaderOptions.Text = " "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Key Field to search"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "In Physical Table"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Table Name"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(3, 159)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 144)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Other values that can be used in the header to verify the values in GP" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(For " &
    "processing purposes, TGP+ removes spaces, dashes and converts to uppercase)"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(219, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Select a field name to show how is validated:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Field Description"
        '
        'lblFieldDesc
        '
        Me.lblFieldDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFieldDesc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFieldDesc.Location = New System.Drawing.Point(131, 79)
        Me.lblFieldDesc.Name = "lblFieldDesc"
        Me.lblFieldDesc.Size = New System.Drawing.Size(244, 22)
        Me.lblFieldDesc.TabIndex = 23
        Me.lblFieldDesc.Text = " "
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 59)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(251, 60)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Purpose: Validates the presence of specific data in Dynamics GP as master data, u" &
    "sing the header as entity."
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.TGPVerifyLegends
        Me.PictureBox1.Location = New System.Drawing.Point(277, 45)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(99, 74)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Chart1
        '
        Me.Chart1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ChartArea7.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea7)
        Me.Chart1.Location = New System.Drawing.Point(9, 125)
        Me.Chart1.MaximumSize = New System.Drawing.Size(500, 300)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.Size = New System.Drawing.Size(368, 300)
        Me.Chart1.TabIndex = 28
        Me.Chart1.Text = "Chart1"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.cmbFieldHelp)
        Me.Panel2.Controls.Add(Me.lblField)
        Me.Panel2.Controls.Add(Me.lblTable)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.lblTableDesc)
        Me.Panel2.Controls.Add(Me.lblFieldDesc)
        Me.Panel2.Controls.Add(Me.lblHeaderOptions)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Location = New System.Drawing.Point(3, 441)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(385, 329)
        Me.Panel2.TabIndex = 29
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(275, 25)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Color Label:"
        '
        'taskPane_Verify
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Chart1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PicTGPLogo)
        Me.Name = "taskPane_Verify"
        Me.Size = New System.Drawing.Size(391, 827)
        CType(Me.PicTGPLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PicTGPLogo As PictureBox
    Friend WithEvents cmbFieldHelp As ComboBox
    Friend WithEvents lblField As Label
    Friend WithEvents lblTable As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblTableDesc As Label
    Friend WithEvents lblHeaderOptions As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents lblFieldDesc As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label5 As Label
End Class
