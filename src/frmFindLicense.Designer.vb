<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFindLicense
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.btnProcessActivationCode = New System.Windows.Forms.Button()
        Me.lblClose = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtActivationCode = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnGetTrialCode = New System.Windows.Forms.Button()
        Me.tmrLicenseProcess = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(90, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(839, 70)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Enter activation code to check if there is a license assigned to you:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(90, 227)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Email"
        '
        'txtEmail
        '
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(90, 254)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(513, 24)
        Me.txtEmail.TabIndex = 7
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.LinkArea = New System.Windows.Forms.LinkArea(37, 20)
        Me.LinkLabel1.Location = New System.Drawing.Point(90, 528)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(520, 37)
        Me.LinkLabel1.TabIndex = 3
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "By clicking submit, you agree to the terms and conditions, you might receive info" &
    "rmation regarding your registration."
        Me.LinkLabel1.UseCompatibleTextRendering = True
        '
        'btnProcessActivationCode
        '
        Me.btnProcessActivationCode.BackColor = System.Drawing.Color.White
        Me.btnProcessActivationCode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProcessActivationCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProcessActivationCode.Location = New System.Drawing.Point(483, 347)
        Me.btnProcessActivationCode.Name = "btnProcessActivationCode"
        Me.btnProcessActivationCode.Size = New System.Drawing.Size(120, 38)
        Me.btnProcessActivationCode.TabIndex = 4
        Me.btnProcessActivationCode.Text = "&Process Activation"
        Me.btnProcessActivationCode.UseVisualStyleBackColor = False
        '
        'lblClose
        '
        Me.lblClose.AutoSize = True
        Me.lblClose.BackColor = System.Drawing.Color.Transparent
        Me.lblClose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblClose.Location = New System.Drawing.Point(982, 9)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(16, 15)
        Me.lblClose.TabIndex = 5
        Me.lblClose.Text = "X"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(90, 187)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(513, 24)
        Me.txtName.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(90, 160)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 18)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Name"
        '
        'txtActivationCode
        '
        Me.txtActivationCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActivationCode.Location = New System.Drawing.Point(90, 356)
        Me.txtActivationCode.Name = "txtActivationCode"
        Me.txtActivationCode.Size = New System.Drawing.Size(387, 26)
        Me.txtActivationCode.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(90, 329)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(111, 18)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Activation Code"
        '
        'btnGetTrialCode
        '
        Me.btnGetTrialCode.BackColor = System.Drawing.Color.White
        Me.btnGetTrialCode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGetTrialCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetTrialCode.Location = New System.Drawing.Point(90, 431)
        Me.btnGetTrialCode.Name = "btnGetTrialCode"
        Me.btnGetTrialCode.Size = New System.Drawing.Size(248, 38)
        Me.btnGetTrialCode.TabIndex = 5
        Me.btnGetTrialCode.Text = "&Dont have Activation Code? Get Trial "
        Me.btnGetTrialCode.UseVisualStyleBackColor = False
        '
        'tmrLicenseProcess
        '
        Me.tmrLicenseProcess.Enabled = True
        Me.tmrLicenseProcess.Interval = 1000
        '
        'frmFindLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.TGP_Backgrnd
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1010, 574)
        Me.Controls.Add(Me.btnGetTrialCode)
        Me.Controls.Add(Me.txtActivationCode)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblClose)
        Me.Controls.Add(Me.btnProcessActivationCode)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmFindLicense"
        Me.Text = "frmFindLicense"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents btnProcessActivationCode As Button
    Friend WithEvents lblClose As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtActivationCode As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btnGetTrialCode As Button
    Friend WithEvents tmrLicenseProcess As Timer
End Class
