<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaskPane_Reconciliation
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TaskPane_Reconciliation))
        Me.dgvReconcileValues = New System.Windows.Forms.DataGridView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Reconcile = New System.Windows.Forms.Button()
        Me.cmbReconcileColumns = New System.Windows.Forms.ComboBox()
        Me.lblRecon1 = New System.Windows.Forms.Label()
        Me.btnLoadFields = New System.Windows.Forms.Button()
        Me.btnReconcileClear = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PicTGPLogo = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgvReconcileValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicTGPLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvReconcileValues
        '
        Me.dgvReconcileValues.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvReconcileValues.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvReconcileValues.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.dgvReconcileValues.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvReconcileValues.Location = New System.Drawing.Point(4, 380)
        Me.dgvReconcileValues.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.dgvReconcileValues.Name = "dgvReconcileValues"
        Me.dgvReconcileValues.RowHeadersWidth = 62
        Me.dgvReconcileValues.Size = New System.Drawing.Size(516, 727)
        Me.dgvReconcileValues.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Payroll-36.png")
        Me.ImageList1.Images.SetKeyName(1, "OpenFolder-36.png")
        Me.ImageList1.Images.SetKeyName(2, "HumanResources-36.png")
        Me.ImageList1.Images.SetKeyName(3, "Folder-36.png")
        Me.ImageList1.Images.SetKeyName(4, "Administration-36.png")
        Me.ImageList1.Images.SetKeyName(5, "Sales-36.png")
        Me.ImageList1.Images.SetKeyName(6, "Purchasing-36.png")
        Me.ImageList1.Images.SetKeyName(7, "Manufacturing-36.png")
        Me.ImageList1.Images.SetKeyName(8, "FixedAssets-36.png")
        Me.ImageList1.Images.SetKeyName(9, "Inventory-36.png")
        Me.ImageList1.Images.SetKeyName(10, "FieldService-36.png")
        Me.ImageList1.Images.SetKeyName(11, "Financial-36.png")
        Me.ImageList1.Images.SetKeyName(12, "Company-36.png")
        '
        'Reconcile
        '
        Me.Reconcile.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Reconcile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Reconcile.Location = New System.Drawing.Point(187, 240)
        Me.Reconcile.Name = "Reconcile"
        Me.Reconcile.Size = New System.Drawing.Size(135, 52)
        Me.Reconcile.TabIndex = 1
        Me.Reconcile.Text = "Reconcile"
        Me.Reconcile.UseVisualStyleBackColor = True
        '
        'cmbReconcileColumns
        '
        Me.cmbReconcileColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbReconcileColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReconcileColumns.FormattingEnabled = True
        Me.cmbReconcileColumns.ItemHeight = 20
        Me.cmbReconcileColumns.Location = New System.Drawing.Point(173, 171)
        Me.cmbReconcileColumns.Name = "cmbReconcileColumns"
        Me.cmbReconcileColumns.Size = New System.Drawing.Size(327, 28)
        Me.cmbReconcileColumns.TabIndex = 2
        '
        'lblRecon1
        '
        Me.lblRecon1.Location = New System.Drawing.Point(6, 355)
        Me.lblRecon1.Name = "lblRecon1"
        Me.lblRecon1.Size = New System.Drawing.Size(509, 20)
        Me.lblRecon1.TabIndex = 3
        Me.lblRecon1.Text = "Paste the values to locate in the selected table"
        '
        'btnLoadFields
        '
        Me.btnLoadFields.Location = New System.Drawing.Point(9, 142)
        Me.btnLoadFields.Name = "btnLoadFields"
        Me.btnLoadFields.Size = New System.Drawing.Size(135, 58)
        Me.btnLoadFields.TabIndex = 4
        Me.btnLoadFields.Text = "Reload Column Names"
        Me.btnLoadFields.UseVisualStyleBackColor = True
        '
        'btnReconcileClear
        '
        Me.btnReconcileClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReconcileClear.Location = New System.Drawing.Point(380, 240)
        Me.btnReconcileClear.Name = "btnReconcileClear"
        Me.btnReconcileClear.Size = New System.Drawing.Size(135, 52)
        Me.btnReconcileClear.TabIndex = 5
        Me.btnReconcileClear.Text = "Clear"
        Me.btnReconcileClear.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(10, 240)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(135, 52)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Paste"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lblComment
        '
        Me.lblComment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblComment.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblComment.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComment.ForeColor = System.Drawing.SystemColors.Control
        Me.lblComment.Location = New System.Drawing.Point(4, 68)
        Me.lblComment.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(516, 48)
        Me.lblComment.TabIndex = 10
        Me.lblComment.Text = "   Lookup and filter values in a table"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(28, 28)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(185, 40)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Reconciliation"
        '
        'PicTGPLogo
        '
        Me.PicTGPLogo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PicTGPLogo.Image = Global.MibeLor.My.Resources.Resources.MibeLor
        Me.PicTGPLogo.Location = New System.Drawing.Point(0, 1117)
        Me.PicTGPLogo.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PicTGPLogo.Name = "PicTGPLogo"
        Me.PicTGPLogo.Size = New System.Drawing.Size(525, 69)
        Me.PicTGPLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicTGPLogo.TabIndex = 11
        Me.PicTGPLogo.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(169, 142)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(317, 26)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Select the column to filter"
        '
        'TaskPane_Reconciliation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.btnReconcileClear)
        Me.Controls.Add(Me.Reconcile)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cmbReconcileColumns)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PicTGPLogo)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnLoadFields)
        Me.Controls.Add(Me.lblRecon1)
        Me.Controls.Add(Me.dgvReconcileValues)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "TaskPane_Reconciliation"
        Me.Size = New System.Drawing.Size(525, 1186)
        CType(Me.dgvReconcileValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicTGPLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgvReconcileValues As DataGridView
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Reconcile As Button
    Friend WithEvents cmbReconcileColumns As ComboBox
    Friend WithEvents lblRecon1 As Label
    Friend WithEvents btnLoadFields As Button
    Friend WithEvents btnReconcileClear As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents lblComment As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents PicTGPLogo As PictureBox
    Friend WithEvents Label1 As Label
End Class
