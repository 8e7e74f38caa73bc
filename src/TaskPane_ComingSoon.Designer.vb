<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaskPane_ComingSoon
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOpenInBrowser = New System.Windows.Forms.Button()
        Me.picELRITROLogo = New System.Windows.Forms.PictureBox()
        Me.wbComingSoon = New Microsoft.Web.WebView2.WinForms.WebView2()
        CType(Me.picELRITROLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.wbComingSoon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(21, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(178, 25)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "We are working on...."
        '
        'btnOpenInBrowser
        '
        Me.btnOpenInBrowser.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnOpenInBrowser.Location = New System.Drawing.Point(272, 3)
        Me.btnOpenInBrowser.Name = "btnOpenInBrowser"
        Me.btnOpenInBrowser.Size = New System.Drawing.Size(72, 36)
        Me.btnOpenInBrowser.TabIndex = 8
        Me.btnOpenInBrowser.Text = "In Browser"
        Me.btnOpenInBrowser.UseVisualStyleBackColor = True
        '
        'picELRITROLogo
        '
        Me.picELRITROLogo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picELRITROLogo.Location = New System.Drawing.Point(0, 838)
        Me.picELRITROLogo.Name = "picELRITROLogo"
        Me.picELRITROLogo.Size = New System.Drawing.Size(344, 102)
        Me.picELRITROLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picELRITROLogo.TabIndex = 7
        Me.picELRITROLogo.TabStop = False
        '
        'wbComingSoon
        '
        Me.wbComingSoon.AllowExternalDrop = True
        Me.wbComingSoon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.wbComingSoon.CreationProperties = Nothing
        Me.wbComingSoon.DefaultBackgroundColor = System.Drawing.Color.White
        Me.wbComingSoon.Location = New System.Drawing.Point(3, 83)
        Me.wbComingSoon.Name = "wbComingSoon"
        Me.wbComingSoon.Size = New System.Drawing.Size(338, 749)
        Me.wbComingSoon.TabIndex = 9
        Me.wbComingSoon.ZoomFactor = 1.0R
        '
        'TaskPane_ComingSoon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.wbComingSoon)
        Me.Controls.Add(Me.btnOpenInBrowser)
        Me.Controls.Add(Me.picELRITROLogo)
        Me.Controls.Add(Me.Label2)
        Me.Name = "TaskPane_ComingSoon"
        Me.Size = New System.Drawing.Size(344, 940)
        CType(Me.picELRITROLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.wbComingSoon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As Label
    Friend WithEvents picELRITROLogo As PictureBox
    Friend WithEvents btnOpenInBrowser As Button
    Friend WithEvents wbComingSoon As Microsoft.Web.WebView2.WinForms.WebView2
End Class
