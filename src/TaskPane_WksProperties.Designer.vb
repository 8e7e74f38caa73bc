<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaskPane_WksProperties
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
        Me.ProGrid_WKSProperties = New System.Windows.Forms.PropertyGrid()
        Me.picELRITROLogo = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtnRefreshProperties = New System.Windows.Forms.Button()
        CType(Me.picELRITROLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProGrid_WKSProperties
        '
        Me.ProGrid_WKSProperties.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProGrid_WKSProperties.BackColor = System.Drawing.SystemColors.Control
        Me.ProGrid_WKSProperties.Location = New System.Drawing.Point(1, 66)
        Me.ProGrid_WKSProperties.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ProGrid_WKSProperties.Name = "ProGrid_WKSProperties"
        Me.ProGrid_WKSProperties.Size = New System.Drawing.Size(347, 617)
        Me.ProGrid_WKSProperties.TabIndex = 0
        '
        'picELRITROLogo
        '
        Me.picELRITROLogo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picELRITROLogo.Image = Global.MibeLor.My.Resources.Resources.MibeLor
        Me.picELRITROLogo.Location = New System.Drawing.Point(0, 696)
        Me.picELRITROLogo.Name = "picELRITROLogo"
        Me.picELRITROLogo.Size = New System.Drawing.Size(350, 44)
        Me.picELRITROLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picELRITROLogo.TabIndex = 3
        Me.picELRITROLogo.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(26, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(235, 25)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Properties of this Worksheet"
        '
        'BtnRefreshProperties
        '
        Me.BtnRefreshProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRefreshProperties.Image = Global.MibeLor.My.Resources.Resources.Refresh_16x
        Me.BtnRefreshProperties.Location = New System.Drawing.Point(321, 66)
        Me.BtnRefreshProperties.Name = "BtnRefreshProperties"
        Me.BtnRefreshProperties.Size = New System.Drawing.Size(29, 25)
        Me.BtnRefreshProperties.TabIndex = 6
        Me.BtnRefreshProperties.Text = " "
        Me.BtnRefreshProperties.UseVisualStyleBackColor = True
        '
        'TaskPane_WksProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BtnRefreshProperties)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.picELRITROLogo)
        Me.Controls.Add(Me.ProGrid_WKSProperties)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Name = "TaskPane_WksProperties"
        Me.Size = New System.Drawing.Size(350, 740)
        CType(Me.picELRITROLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ProGrid_WKSProperties As PropertyGrid
    Friend WithEvents picELRITROLogo As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents BtnRefreshProperties As Button
End Class
