<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TaskPane_Subscribe
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.picELRITROLogo = New System.Windows.Forms.PictureBox()
        Me.WebSubscribe = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.Btn = New System.Windows.Forms.Button()
        CType(Me.picELRITROLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WebSubscribe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picELRITROLogo
        '
        Me.picELRITROLogo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picELRITROLogo.Image = My.Resources.Resources.MibeLor
        Me.picELRITROLogo.Location = New System.Drawing.Point(0, 693)
        Me.picELRITROLogo.Name = "picELRITROLogo"
        Me.picELRITROLogo.Size = New System.Drawing.Size(300, 44)
        Me.picELRITROLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picELRITROLogo.TabIndex = 4
        Me.picELRITROLogo.TabStop = False
        '
        'WebSubscribe
        '
        Me.WebSubscribe.AllowExternalDrop = True
        Me.WebSubscribe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.WebSubscribe.CreationProperties = Nothing
        Me.WebSubscribe.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebSubscribe.Location = New System.Drawing.Point(2, 3)
        Me.WebSubscribe.Name = "WebSubscribe"
        Me.WebSubscribe.Size = New System.Drawing.Size(297, 684)
        Me.WebSubscribe.TabIndex = 6
        Me.WebSubscribe.ZoomFactor = 1.0R
        '
        'Btn
        '
        Me.Btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btn.Location = New System.Drawing.Point(2, 693)
        Me.Btn.Name = "Btn"
        Me.Btn.Size = New System.Drawing.Size(40, 23)
        Me.Btn.TabIndex = 5
        Me.Btn.Text = "Btn"
        Me.Btn.UseVisualStyleBackColor = True
        Me.Btn.Visible = False
        '
        'TaskPane_Subscribe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.WebSubscribe)
        Me.Controls.Add(Me.Btn)
        Me.Controls.Add(Me.picELRITROLogo)
        Me.Name = "TaskPane_Subscribe"
        Me.Size = New System.Drawing.Size(300, 737)
        CType(Me.picELRITROLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WebSubscribe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents picELRITROLogo As PictureBox
    Friend WithEvents WebSubscribe As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents Btn As Button
End Class
