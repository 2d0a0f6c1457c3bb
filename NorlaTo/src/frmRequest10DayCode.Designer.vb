<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRequest10DayCode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRequest10DayCode))
        Me.lblTypeofTrialRegistration = New System.Windows.Forms.Label()
        Me.lblGeneratedSerialNumber = New System.Windows.Forms.Label()
        Me.txt10DaySerialNumber = New System.Windows.Forms.TextBox()
        Me.txtTypeOfReg = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtPhoneNumber = New System.Windows.Forms.TextBox()
        Me.lblPhoneNumber = New System.Windows.Forms.Label()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lblEmailAddress = New System.Windows.Forms.Label()
        Me.txtCompanyName = New System.Windows.Forms.TextBox()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.txtYourName = New System.Windows.Forms.TextBox()
        Me.lblYourName = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnComposeEmail = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTypeofTrialRegistration
        '
        Me.lblTypeofTrialRegistration.AutoSize = True
        Me.lblTypeofTrialRegistration.Location = New System.Drawing.Point(27, 36)
        Me.lblTypeofTrialRegistration.Name = "lblTypeofTrialRegistration"
        Me.lblTypeofTrialRegistration.Size = New System.Drawing.Size(128, 13)
        Me.lblTypeofTrialRegistration.TabIndex = 13
        Me.lblTypeofTrialRegistration.Text = "Type of Trial Registration:"
        '
        'lblGeneratedSerialNumber
        '
        Me.lblGeneratedSerialNumber.AutoSize = True
        Me.lblGeneratedSerialNumber.Location = New System.Drawing.Point(27, 63)
        Me.lblGeneratedSerialNumber.Name = "lblGeneratedSerialNumber"
        Me.lblGeneratedSerialNumber.Size = New System.Drawing.Size(129, 13)
        Me.lblGeneratedSerialNumber.TabIndex = 12
        Me.lblGeneratedSerialNumber.Text = "Generated Serial Number:"
        '
        'txt10DaySerialNumber
        '
        Me.txt10DaySerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt10DaySerialNumber.Location = New System.Drawing.Point(173, 60)
        Me.txt10DaySerialNumber.Name = "txt10DaySerialNumber"
        Me.txt10DaySerialNumber.ReadOnly = True
        Me.txt10DaySerialNumber.Size = New System.Drawing.Size(259, 20)
        Me.txt10DaySerialNumber.TabIndex = 11
        Me.txt10DaySerialNumber.TabStop = False
        '
        'txtTypeOfReg
        '
        Me.txtTypeOfReg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTypeOfReg.Location = New System.Drawing.Point(173, 33)
        Me.txtTypeOfReg.Name = "txtTypeOfReg"
        Me.txtTypeOfReg.ReadOnly = True
        Me.txtTypeOfReg.Size = New System.Drawing.Size(259, 20)
        Me.txtTypeOfReg.TabIndex = 14
        Me.txtTypeOfReg.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtPhoneNumber)
        Me.GroupBox1.Controls.Add(Me.lblPhoneNumber)
        Me.GroupBox1.Controls.Add(Me.lblComments)
        Me.GroupBox1.Controls.Add(Me.txtComments)
        Me.GroupBox1.Controls.Add(Me.txtEmail)
        Me.GroupBox1.Controls.Add(Me.lblEmailAddress)
        Me.GroupBox1.Controls.Add(Me.txtCompanyName)
        Me.GroupBox1.Controls.Add(Me.lblCompanyName)
        Me.GroupBox1.Controls.Add(Me.txtYourName)
        Me.GroupBox1.Controls.Add(Me.lblYourName)
        Me.GroupBox1.Controls.Add(Me.txtTypeOfReg)
        Me.GroupBox1.Controls.Add(Me.txt10DaySerialNumber)
        Me.GroupBox1.Controls.Add(Me.lblTypeofTrialRegistration)
        Me.GroupBox1.Controls.Add(Me.lblGeneratedSerialNumber)
        Me.GroupBox1.Location = New System.Drawing.Point(32, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(464, 358)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        '
        'txtPhoneNumber
        '
        Me.txtPhoneNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhoneNumber.Location = New System.Drawing.Point(173, 164)
        Me.txtPhoneNumber.Name = "txtPhoneNumber"
        Me.txtPhoneNumber.Size = New System.Drawing.Size(259, 20)
        Me.txtPhoneNumber.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtPhoneNumber, "Use your company email for fastest results.")
        '
        'lblPhoneNumber
        '
        Me.lblPhoneNumber.AutoSize = True
        Me.lblPhoneNumber.Location = New System.Drawing.Point(27, 167)
        Me.lblPhoneNumber.Name = "lblPhoneNumber"
        Me.lblPhoneNumber.Size = New System.Drawing.Size(81, 13)
        Me.lblPhoneNumber.TabIndex = 24
        Me.lblPhoneNumber.Text = "Phone Number:"
        '
        'lblComments
        '
        Me.lblComments.AutoSize = True
        Me.lblComments.Location = New System.Drawing.Point(27, 193)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(59, 13)
        Me.lblComments.TabIndex = 22
        Me.lblComments.Text = "Comments:"
        '
        'txtComments
        '
        Me.txtComments.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComments.Location = New System.Drawing.Point(173, 190)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(259, 153)
        Me.txtComments.TabIndex = 5
        '
        'txtEmail
        '
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(173, 138)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(259, 20)
        Me.txtEmail.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtEmail, "Use your company email for fastest results.")
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.AutoSize = True
        Me.lblEmailAddress.Location = New System.Drawing.Point(27, 141)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(76, 13)
        Me.lblEmailAddress.TabIndex = 20
        Me.lblEmailAddress.Text = "Email Address:"
        '
        'txtCompanyName
        '
        Me.txtCompanyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyName.Location = New System.Drawing.Point(173, 112)
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(259, 20)
        Me.txtCompanyName.TabIndex = 2
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.Location = New System.Drawing.Point(27, 115)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(85, 13)
        Me.lblCompanyName.TabIndex = 18
        Me.lblCompanyName.Text = "Company Name:"
        '
        'txtYourName
        '
        Me.txtYourName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtYourName.Location = New System.Drawing.Point(173, 86)
        Me.txtYourName.Name = "txtYourName"
        Me.txtYourName.Size = New System.Drawing.Size(259, 20)
        Me.txtYourName.TabIndex = 1
        '
        'lblYourName
        '
        Me.lblYourName.AutoSize = True
        Me.lblYourName.Location = New System.Drawing.Point(27, 89)
        Me.lblYourName.Name = "lblYourName"
        Me.lblYourName.Size = New System.Drawing.Size(63, 13)
        Me.lblYourName.TabIndex = 16
        Me.lblYourName.Text = "Your Name:"
        '
        'btnComposeEmail
        '
        Me.btnComposeEmail.Image = CType(resources.GetObject("btnComposeEmail.Image"), System.Drawing.Image)
        Me.btnComposeEmail.Location = New System.Drawing.Point(451, 407)
        Me.btnComposeEmail.Name = "btnComposeEmail"
        Me.btnComposeEmail.Size = New System.Drawing.Size(45, 35)
        Me.btnComposeEmail.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnComposeEmail, "Compose Email to submit to Oblavio, Inc.")
        Me.btnComposeEmail.UseVisualStyleBackColor = True
        '
        'frmRequest10DayCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(545, 454)
        Me.Controls.Add(Me.btnComposeEmail)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRequest10DayCode"
        Me.Text = "Request a 10 Day Code"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTypeofTrialRegistration As Label
    Friend WithEvents lblGeneratedSerialNumber As Label
    Friend WithEvents txt10DaySerialNumber As TextBox
    Friend WithEvents txtTypeOfReg As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtCompanyName As TextBox
    Friend WithEvents lblCompanyName As Label
    Friend WithEvents txtYourName As TextBox
    Friend WithEvents lblYourName As Label
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents lblEmailAddress As Label
    Friend WithEvents lblComments As Label
    Friend WithEvents txtComments As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btnComposeEmail As Button
    Friend WithEvents txtPhoneNumber As TextBox
    Friend WithEvents lblPhoneNumber As Label
End Class
