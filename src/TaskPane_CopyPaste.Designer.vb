<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaskPane_CopyPaste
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
    'It can be modified using the Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TaskPane_CopyPaste))
        Me.pnlCopyPaste = New System.Windows.Forms.Panel()
        Me.btn_CP_proceed = New System.Windows.Forms.Button()
        Me.btn_CP_AddActionColumn = New System.Windows.Forms.Button()
        Me.txtResults = New System.Windows.Forms.TextBox()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn_CP_Refresh = New System.Windows.Forms.Button()
        Me.btn_CP_Clear = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.picTGPLogo = New System.Windows.Forms.PictureBox()
        Me.Chk_CP_HighlightRange = New System.Windows.Forms.CheckBox()
        Me.cmbPasteOptions = New System.Windows.Forms.ComboBox()
        Me.ChkPasteConfirmation = New System.Windows.Forms.CheckBox()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.Chk_CP_BorderinRange = New System.Windows.Forms.CheckBox()
        Me.picPasteRange = New System.Windows.Forms.PictureBox()
        Me.pnlCopyPaste.SuspendLayout()
        CType(Me.picTGPLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPasteRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlCopyPaste
        '
        Me.pnlCopyPaste.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlCopyPaste.Controls.Add(Me.btn_CP_proceed)
        Me.pnlCopyPaste.Controls.Add(Me.btn_CP_AddActionColumn)
        Me.pnlCopyPaste.Controls.Add(Me.txtResults)
        Me.pnlCopyPaste.Controls.Add(Me.lblCompany)
        Me.pnlCopyPaste.Controls.Add(Me.Label1)
        Me.pnlCopyPaste.Controls.Add(Me.Label8)
        Me.pnlCopyPaste.Controls.Add(Me.Label7)
        Me.pnlCopyPaste.Controls.Add(Me.Label3)
        Me.pnlCopyPaste.Controls.Add(Me.Label6)
        Me.pnlCopyPaste.Controls.Add(Me.Label5)
        Me.pnlCopyPaste.Controls.Add(Me.btn_CP_Refresh)
        Me.pnlCopyPaste.Controls.Add(Me.btn_CP_Clear)
        Me.pnlCopyPaste.Controls.Add(Me.Label4)
        Me.pnlCopyPaste.Controls.Add(Me.picTGPLogo)
        Me.pnlCopyPaste.Controls.Add(Me.Chk_CP_HighlightRange)
        Me.pnlCopyPaste.Controls.Add(Me.cmbPasteOptions)
        Me.pnlCopyPaste.Controls.Add(Me.ChkPasteConfirmation)
        Me.pnlCopyPaste.Controls.Add(Me.PropertyGrid1)
        Me.pnlCopyPaste.Controls.Add(Me.Chk_CP_BorderinRange)
        Me.pnlCopyPaste.Controls.Add(Me.picPasteRange)
        Me.pnlCopyPaste.Location = New System.Drawing.Point(0, 3)
        Me.pnlCopyPaste.Name = "pnlCopyPaste"
        Me.pnlCopyPaste.Size = New System.Drawing.Size(548, 906)
        Me.pnlCopyPaste.TabIndex = 24
        '
        'btn_CP_proceed
        '
        Me.btn_CP_proceed.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_CP_proceed.Enabled = False
        Me.btn_CP_proceed.Location = New System.Drawing.Point(415, 656)
        Me.btn_CP_proceed.Margin = New System.Windows.Forms.Padding(2)
        Me.btn_CP_proceed.Name = "btn_CP_proceed"
        Me.btn_CP_proceed.Size = New System.Drawing.Size(126, 35)
        Me.btn_CP_proceed.TabIndex = 27
        Me.btn_CP_proceed.Text = "Process Paste"
        Me.btn_CP_proceed.UseVisualStyleBackColor = True
        '
        'btn_CP_AddActionColumn
        '
        Me.btn_CP_AddActionColumn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_CP_AddActionColumn.AutoSize = True
        Me.btn_CP_AddActionColumn.Enabled = False
        Me.btn_CP_AddActionColumn.Location = New System.Drawing.Point(457, 82)
        Me.btn_CP_AddActionColumn.Margin = New System.Windows.Forms.Padding(2)
        Me.btn_CP_AddActionColumn.Name = "btn_CP_AddActionColumn"
        Me.btn_CP_AddActionColumn.Size = New System.Drawing.Size(86, 40)
        Me.btn_CP_AddActionColumn.TabIndex = 36
        Me.btn_CP_AddActionColumn.Text = "Add Action " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Column"
        Me.btn_CP_AddActionColumn.UseVisualStyleBackColor = True
        '
        'txtResults
        '
        Me.txtResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResults.Location = New System.Drawing.Point(3, 723)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResults.Size = New System.Drawing.Size(538, 113)
        Me.txtResults.TabIndex = 25
        '
        'lblCompany
        '
        Me.lblCompany.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCompany.AutoSize = True
        Me.lblCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.Location = New System.Drawing.Point(13, 661)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(72, 18)
        Me.lblCompany.TabIndex = 43
        Me.lblCompany.Text = "Company"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Semilight", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 30)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "(include Headers)"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI Semilight", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(2, 700)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 20)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "6. Check Results"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI Semilight", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(2, 641)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(180, 20)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "5. Process Paste operation"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI Semilight", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(2, 173)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 20)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "4. Verify"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Segoe UI Semilight", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(2, 118)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(216, 20)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "3. Confirm the Paste instructions"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Segoe UI Semilight", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(2, 55)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(226, 25)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "2. Select the template function"
        '
        'btn_CP_Refresh
        '
        Me.btn_CP_Refresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_CP_Refresh.Location = New System.Drawing.Point(457, 37)
        Me.btn_CP_Refresh.Margin = New System.Windows.Forms.Padding(2)
        Me.btn_CP_Refresh.Name = "btn_CP_Refresh"
        Me.btn_CP_Refresh.Size = New System.Drawing.Size(86, 27)
        Me.btn_CP_Refresh.TabIndex = 35
        Me.btn_CP_Refresh.Text = "Refresh"
        Me.btn_CP_Refresh.UseVisualStyleBackColor = True
        '
        'btn_CP_Clear
        '
        Me.btn_CP_Clear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_CP_Clear.AutoSize = True
        Me.btn_CP_Clear.Location = New System.Drawing.Point(457, 10)
        Me.btn_CP_Clear.Margin = New System.Windows.Forms.Padding(2)
        Me.btn_CP_Clear.Name = "btn_CP_Clear"
        Me.btn_CP_Clear.Size = New System.Drawing.Size(86, 27)
        Me.btn_CP_Clear.TabIndex = 33
        Me.btn_CP_Clear.Text = "Clear"
        Me.btn_CP_Clear.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Segoe UI Semilight", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(2, 10)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(119, 20)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "1. Select a Range"
        '
        'picTGPLogo
        '
        Me.picTGPLogo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picTGPLogo.Image = CType(resources.GetObject("picTGPLogo.Image"), System.Drawing.Image)
        Me.picTGPLogo.Location = New System.Drawing.Point(2, 842)
        Me.picTGPLogo.Name = "picTGPLogo"
        Me.picTGPLogo.Size = New System.Drawing.Size(540, 47)
        Me.picTGPLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picTGPLogo.TabIndex = 24
        Me.picTGPLogo.TabStop = False
        '
        'Chk_CP_HighlightRange
        '
        Me.Chk_CP_HighlightRange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chk_CP_HighlightRange.AutoSize = True
        Me.Chk_CP_HighlightRange.Checked = True
        Me.Chk_CP_HighlightRange.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_CP_HighlightRange.Location = New System.Drawing.Point(427, 163)
        Me.Chk_CP_HighlightRange.Margin = New System.Windows.Forms.Padding(2)
        Me.Chk_CP_HighlightRange.Name = "Chk_CP_HighlightRange"
        Me.Chk_CP_HighlightRange.Size = New System.Drawing.Size(115, 17)
        Me.Chk_CP_HighlightRange.TabIndex = 32
        Me.Chk_CP_HighlightRange.Text = "Highlight with Style"
        Me.Chk_CP_HighlightRange.UseVisualStyleBackColor = True
        Me.Chk_CP_HighlightRange.Visible = False
        '
        'cmbPasteOptions
        '
        Me.cmbPasteOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPasteOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPasteOptions.FormattingEnabled = True
        Me.cmbPasteOptions.Location = New System.Drawing.Point(16, 82)
        Me.cmbPasteOptions.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbPasteOptions.Name = "cmbPasteOptions"
        Me.cmbPasteOptions.Size = New System.Drawing.Size(212, 24)
        Me.cmbPasteOptions.TabIndex = 28
        '
        'ChkPasteConfirmation
        '
        Me.ChkPasteConfirmation.AutoSize = True
        Me.ChkPasteConfirmation.Enabled = False
        Me.ChkPasteConfirmation.Location = New System.Drawing.Point(16, 140)
        Me.ChkPasteConfirmation.Margin = New System.Windows.Forms.Padding(2)
        Me.ChkPasteConfirmation.Name = "ChkPasteConfirmation"
        Me.ChkPasteConfirmation.Size = New System.Drawing.Size(241, 17)
        Me.ChkPasteConfirmation.TabIndex = 31
        Me.ChkPasteConfirmation.Text = "Check to confirm range and template function"
        Me.ChkPasteConfirmation.UseVisualStyleBackColor = True
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid1.Location = New System.Drawing.Point(5, 439)
        Me.PropertyGrid1.Margin = New System.Windows.Forms.Padding(2)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(538, 200)
        Me.PropertyGrid1.TabIndex = 29
        Me.PropertyGrid1.ToolbarVisible = False
        '
        'Chk_CP_BorderinRange
        '
        Me.Chk_CP_BorderinRange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chk_CP_BorderinRange.AutoSize = True
        Me.Chk_CP_BorderinRange.Checked = True
        Me.Chk_CP_BorderinRange.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_CP_BorderinRange.Location = New System.Drawing.Point(427, 184)
        Me.Chk_CP_BorderinRange.Margin = New System.Windows.Forms.Padding(2)
        Me.Chk_CP_BorderinRange.Name = "Chk_CP_BorderinRange"
        Me.Chk_CP_BorderinRange.Size = New System.Drawing.Size(103, 17)
        Me.Chk_CP_BorderinRange.TabIndex = 30
        Me.Chk_CP_BorderinRange.Text = "Border in Range"
        Me.Chk_CP_BorderinRange.UseVisualStyleBackColor = True
        Me.Chk_CP_BorderinRange.Visible = False
        '
        'picPasteRange
        '
        Me.picPasteRange.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picPasteRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPasteRange.Location = New System.Drawing.Point(5, 205)
        Me.picPasteRange.Margin = New System.Windows.Forms.Padding(2)
        Me.picPasteRange.Name = "picPasteRange"
        Me.picPasteRange.Size = New System.Drawing.Size(538, 230)
        Me.picPasteRange.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picPasteRange.TabIndex = 26
        Me.picPasteRange.TabStop = False
        '
        'TaskPane_CopyPaste
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlCopyPaste)
        Me.Name = "TaskPane_CopyPaste"
        Me.Size = New System.Drawing.Size(553, 912)
        Me.pnlCopyPaste.ResumeLayout(False)
        Me.pnlCopyPaste.PerformLayout()
        CType(Me.picTGPLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPasteRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCopyPaste As Panel
    Friend WithEvents btn_CP_proceed As Button
    Friend WithEvents btn_CP_AddActionColumn As Button
    Friend WithEvents txtResults As TextBox
    Friend WithEvents lblCompany As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents btn_CP_Refresh As Button
    Friend WithEvents btn_CP_Clear As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents picTGPLogo As PictureBox
    Friend WithEvents Chk_CP_HighlightRange As CheckBox
    Friend WithEvents cmbPasteOptions As ComboBox
    Friend WithEvents ChkPasteConfirmation As CheckBox
    Friend WithEvents PropertyGrid1 As PropertyGrid
    Friend WithEvents Chk_CP_BorderinRange As CheckBox
    Friend WithEvents picPasteRange As PictureBox
End Class
