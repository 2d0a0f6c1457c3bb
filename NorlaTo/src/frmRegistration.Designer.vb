<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistration))
        Me.boxTrialRegistration = New System.Windows.Forms.GroupBox()
        Me.btnClipboardRegistration2 = New System.Windows.Forms.Button()
        Me.btnRequest10DayCode = New System.Windows.Forms.Button()
        Me.btn10Day = New System.Windows.Forms.Button()
        Me.lblTypeofTrialRegistration = New System.Windows.Forms.Label()
        Me.lblGeneratedSerialNumberTrial = New System.Windows.Forms.Label()
        Me.cbo10DayCodeType = New System.Windows.Forms.ComboBox()
        Me.txt10DaySerialNumber = New System.Windows.Forms.TextBox()
        Me.txt10DayCode = New System.Windows.Forms.TextBox()
        Me.boxPermanentLicensing = New System.Windows.Forms.GroupBox()
        Me.btnBrowseFileLocation = New System.Windows.Forms.Button()
        Me.btnClipboardRegistration = New System.Windows.Forms.Button()
        Me.lblCompanyFacilityName = New System.Windows.Forms.Label()
        Me.txtComanyName = New System.Windows.Forms.TextBox()
        Me.btnAcceptLicense = New System.Windows.Forms.Button()
        Me.btnReadLicense = New System.Windows.Forms.Button()
        Me.cboSerialNumberType = New System.Windows.Forms.ComboBox()
        Me.picRegistrationImage = New System.Windows.Forms.PictureBox()
        Me.txtGeneratedSerialNumber = New System.Windows.Forms.TextBox()
        Me.lblTypeofRegistrationPerm = New System.Windows.Forms.Label()
        Me.lblGeneratedSerialNumberPerm = New System.Windows.Forms.Label()
        Me.lblMainContactEmailAddress = New System.Windows.Forms.Label()
        Me.txtEmailAddress = New System.Windows.Forms.TextBox()
        Me.btnVideo = New System.Windows.Forms.Button()
        Me.picSecurityImage2014 = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picSecurityImage2015 = New System.Windows.Forms.PictureBox()
        Me.picSecurityImage2016 = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Trial = New System.Windows.Forms.TabPage()
        Me.Permanent = New System.Windows.Forms.TabPage()
        Me.picSecurityImage2017 = New System.Windows.Forms.PictureBox()
        Me.boxTrialRegistration.SuspendLayout()
        Me.boxPermanentLicensing.SuspendLayout()
        CType(Me.picRegistrationImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSecurityImage2014, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSecurityImage2015, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSecurityImage2016, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.Trial.SuspendLayout()
        Me.Permanent.SuspendLayout()
        CType(Me.picSecurityImage2017, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'boxTrialRegistration
        '
        Me.boxTrialRegistration.Controls.Add(Me.btnClipboardRegistration2)
        Me.boxTrialRegistration.Controls.Add(Me.btnRequest10DayCode)
        Me.boxTrialRegistration.Controls.Add(Me.btn10Day)
        Me.boxTrialRegistration.Controls.Add(Me.lblTypeofTrialRegistration)
        Me.boxTrialRegistration.Controls.Add(Me.lblGeneratedSerialNumberTrial)
        Me.boxTrialRegistration.Controls.Add(Me.cbo10DayCodeType)
        Me.boxTrialRegistration.Controls.Add(Me.txt10DaySerialNumber)
        Me.boxTrialRegistration.Controls.Add(Me.txt10DayCode)
        Me.boxTrialRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boxTrialRegistration.Location = New System.Drawing.Point(24, 35)
        Me.boxTrialRegistration.Name = "boxTrialRegistration"
        Me.boxTrialRegistration.Size = New System.Drawing.Size(581, 263)
        Me.boxTrialRegistration.TabIndex = 0
        Me.boxTrialRegistration.TabStop = False
        Me.boxTrialRegistration.Text = "Trial Registration"
        '
        'btnClipboardRegistration2
        '
        Me.btnClipboardRegistration2.Image = CType(resources.GetObject("btnClipboardRegistration2.Image"), System.Drawing.Image)
        Me.btnClipboardRegistration2.Location = New System.Drawing.Point(33, 109)
        Me.btnClipboardRegistration2.Margin = New System.Windows.Forms.Padding(10)
        Me.btnClipboardRegistration2.Name = "btnClipboardRegistration2"
        Me.btnClipboardRegistration2.Size = New System.Drawing.Size(45, 35)
        Me.btnClipboardRegistration2.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.btnClipboardRegistration2, "Copy this window to the Clipboard")
        Me.btnClipboardRegistration2.UseVisualStyleBackColor = True
        '
        'btnRequest10DayCode
        '
        Me.btnRequest10DayCode.Location = New System.Drawing.Point(229, 112)
        Me.btnRequest10DayCode.Name = "btnRequest10DayCode"
        Me.btnRequest10DayCode.Size = New System.Drawing.Size(155, 29)
        Me.btnRequest10DayCode.TabIndex = 10
        Me.btnRequest10DayCode.Text = "Request a 10 Day Code"
        Me.btnRequest10DayCode.UseVisualStyleBackColor = True
        '
        'btn10Day
        '
        Me.btn10Day.BackColor = System.Drawing.Color.PaleGreen
        Me.btn10Day.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn10Day.Location = New System.Drawing.Point(450, 24)
        Me.btn10Day.Name = "btn10Day"
        Me.btn10Day.Size = New System.Drawing.Size(115, 110)
        Me.btn10Day.TabIndex = 3
        Me.btn10Day.Text = "Click Me to Continue"
        Me.btn10Day.UseVisualStyleBackColor = False
        '
        'lblTypeofTrialRegistration
        '
        Me.lblTypeofTrialRegistration.AutoSize = True
        Me.lblTypeofTrialRegistration.Location = New System.Drawing.Point(30, 27)
        Me.lblTypeofTrialRegistration.Name = "lblTypeofTrialRegistration"
        Me.lblTypeofTrialRegistration.Size = New System.Drawing.Size(128, 13)
        Me.lblTypeofTrialRegistration.TabIndex = 9
        Me.lblTypeofTrialRegistration.Text = "Type of Trial Registration:"
        '
        'lblGeneratedSerialNumberTrial
        '
        Me.lblGeneratedSerialNumberTrial.AutoSize = True
        Me.lblGeneratedSerialNumberTrial.Location = New System.Drawing.Point(30, 54)
        Me.lblGeneratedSerialNumberTrial.Name = "lblGeneratedSerialNumberTrial"
        Me.lblGeneratedSerialNumberTrial.Size = New System.Drawing.Size(129, 13)
        Me.lblGeneratedSerialNumberTrial.TabIndex = 8
        Me.lblGeneratedSerialNumberTrial.Text = "Generated Serial Number:"
        '
        'cbo10DayCodeType
        '
        Me.cbo10DayCodeType.FormattingEnabled = True
        Me.cbo10DayCodeType.Location = New System.Drawing.Point(176, 24)
        Me.cbo10DayCodeType.Name = "cbo10DayCodeType"
        Me.cbo10DayCodeType.Size = New System.Drawing.Size(259, 21)
        Me.cbo10DayCodeType.TabIndex = 0
        Me.cbo10DayCodeType.Text = "Use SolidWorks Serial Number"
        '
        'txt10DaySerialNumber
        '
        Me.txt10DaySerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt10DaySerialNumber.Location = New System.Drawing.Point(176, 51)
        Me.txt10DaySerialNumber.Name = "txt10DaySerialNumber"
        Me.txt10DaySerialNumber.ReadOnly = True
        Me.txt10DaySerialNumber.Size = New System.Drawing.Size(259, 20)
        Me.txt10DaySerialNumber.TabIndex = 1
        '
        'txt10DayCode
        '
        Me.txt10DayCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt10DayCode.Location = New System.Drawing.Point(176, 77)
        Me.txt10DayCode.Name = "txt10DayCode"
        Me.txt10DayCode.Size = New System.Drawing.Size(259, 26)
        Me.txt10DayCode.TabIndex = 2
        Me.txt10DayCode.Text = "Enter 10 Day Code Here"
        Me.txt10DayCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'boxPermanentLicensing
        '
        Me.boxPermanentLicensing.Controls.Add(Me.btnBrowseFileLocation)
        Me.boxPermanentLicensing.Controls.Add(Me.btnClipboardRegistration)
        Me.boxPermanentLicensing.Controls.Add(Me.lblCompanyFacilityName)
        Me.boxPermanentLicensing.Controls.Add(Me.txtComanyName)
        Me.boxPermanentLicensing.Controls.Add(Me.btnAcceptLicense)
        Me.boxPermanentLicensing.Controls.Add(Me.btnReadLicense)
        Me.boxPermanentLicensing.Controls.Add(Me.cboSerialNumberType)
        Me.boxPermanentLicensing.Controls.Add(Me.picRegistrationImage)
        Me.boxPermanentLicensing.Controls.Add(Me.txtGeneratedSerialNumber)
        Me.boxPermanentLicensing.Controls.Add(Me.lblTypeofRegistrationPerm)
        Me.boxPermanentLicensing.Controls.Add(Me.lblGeneratedSerialNumberPerm)
        Me.boxPermanentLicensing.Controls.Add(Me.lblMainContactEmailAddress)
        Me.boxPermanentLicensing.Controls.Add(Me.txtEmailAddress)
        Me.boxPermanentLicensing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boxPermanentLicensing.Location = New System.Drawing.Point(24, 35)
        Me.boxPermanentLicensing.Name = "boxPermanentLicensing"
        Me.boxPermanentLicensing.Size = New System.Drawing.Size(581, 263)
        Me.boxPermanentLicensing.TabIndex = 1
        Me.boxPermanentLicensing.TabStop = False
        Me.boxPermanentLicensing.Text = "Permanent Licensing"
        '
        'btnBrowseFileLocation
        '
        Me.btnBrowseFileLocation.Location = New System.Drawing.Point(396, 222)
        Me.btnBrowseFileLocation.Name = "btnBrowseFileLocation"
        Me.btnBrowseFileLocation.Size = New System.Drawing.Size(160, 21)
        Me.btnBrowseFileLocation.TabIndex = 59
        Me.btnBrowseFileLocation.Text = "Browse Registration File"
        Me.btnBrowseFileLocation.UseVisualStyleBackColor = True
        '
        'btnClipboardRegistration
        '
        Me.btnClipboardRegistration.Image = CType(resources.GetObject("btnClipboardRegistration.Image"), System.Drawing.Image)
        Me.btnClipboardRegistration.Location = New System.Drawing.Point(33, 171)
        Me.btnClipboardRegistration.Margin = New System.Windows.Forms.Padding(10)
        Me.btnClipboardRegistration.Name = "btnClipboardRegistration"
        Me.btnClipboardRegistration.Size = New System.Drawing.Size(45, 35)
        Me.btnClipboardRegistration.TabIndex = 56
        Me.ToolTip1.SetToolTip(Me.btnClipboardRegistration, "Copy this window to the Clipboard")
        Me.btnClipboardRegistration.UseVisualStyleBackColor = True
        '
        'lblCompanyFacilityName
        '
        Me.lblCompanyFacilityName.AutoSize = True
        Me.lblCompanyFacilityName.Location = New System.Drawing.Point(30, 110)
        Me.lblCompanyFacilityName.Name = "lblCompanyFacilityName"
        Me.lblCompanyFacilityName.Size = New System.Drawing.Size(122, 13)
        Me.lblCompanyFacilityName.TabIndex = 11
        Me.lblCompanyFacilityName.Text = "Company/Facility Name:"
        '
        'txtComanyName
        '
        Me.txtComanyName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtComanyName.Location = New System.Drawing.Point(191, 107)
        Me.txtComanyName.Name = "txtComanyName"
        Me.txtComanyName.ReadOnly = True
        Me.txtComanyName.Size = New System.Drawing.Size(193, 20)
        Me.txtComanyName.TabIndex = 3
        '
        'btnAcceptLicense
        '
        Me.btnAcceptLicense.Enabled = False
        Me.btnAcceptLicense.Location = New System.Drawing.Point(229, 170)
        Me.btnAcceptLicense.Name = "btnAcceptLicense"
        Me.btnAcceptLicense.Size = New System.Drawing.Size(114, 36)
        Me.btnAcceptLicense.TabIndex = 5
        Me.btnAcceptLicense.Text = "Accept License"
        Me.btnAcceptLicense.UseVisualStyleBackColor = True
        '
        'btnReadLicense
        '
        Me.btnReadLicense.Location = New System.Drawing.Point(95, 170)
        Me.btnReadLicense.Name = "btnReadLicense"
        Me.btnReadLicense.Size = New System.Drawing.Size(115, 36)
        Me.btnReadLicense.TabIndex = 4
        Me.btnReadLicense.Text = "Read License"
        Me.btnReadLicense.UseVisualStyleBackColor = True
        '
        'cboSerialNumberType
        '
        Me.cboSerialNumberType.FormattingEnabled = True
        Me.cboSerialNumberType.Location = New System.Drawing.Point(191, 28)
        Me.cboSerialNumberType.Name = "cboSerialNumberType"
        Me.cboSerialNumberType.Size = New System.Drawing.Size(193, 21)
        Me.cboSerialNumberType.TabIndex = 0
        '
        'picRegistrationImage
        '
        Me.picRegistrationImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRegistrationImage.Image = CType(resources.GetObject("picRegistrationImage.Image"), System.Drawing.Image)
        Me.picRegistrationImage.Location = New System.Drawing.Point(410, 28)
        Me.picRegistrationImage.Name = "picRegistrationImage"
        Me.picRegistrationImage.Size = New System.Drawing.Size(130, 188)
        Me.picRegistrationImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRegistrationImage.TabIndex = 1
        Me.picRegistrationImage.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picRegistrationImage, "Drag and Drop the registration picture from a folder or Double Click me to open fi" & _
        "le location")
        '
        'txtGeneratedSerialNumber
        '
        Me.txtGeneratedSerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGeneratedSerialNumber.Location = New System.Drawing.Point(191, 55)
        Me.txtGeneratedSerialNumber.Name = "txtGeneratedSerialNumber"
        Me.txtGeneratedSerialNumber.ReadOnly = True
        Me.txtGeneratedSerialNumber.Size = New System.Drawing.Size(193, 20)
        Me.txtGeneratedSerialNumber.TabIndex = 1
        '
        'lblTypeofRegistrationPerm
        '
        Me.lblTypeofRegistrationPerm.AutoSize = True
        Me.lblTypeofRegistrationPerm.Location = New System.Drawing.Point(30, 31)
        Me.lblTypeofRegistrationPerm.Name = "lblTypeofRegistrationPerm"
        Me.lblTypeofRegistrationPerm.Size = New System.Drawing.Size(105, 13)
        Me.lblTypeofRegistrationPerm.TabIndex = 3
        Me.lblTypeofRegistrationPerm.Text = "Type of Registration:"
        '
        'lblGeneratedSerialNumberPerm
        '
        Me.lblGeneratedSerialNumberPerm.AutoSize = True
        Me.lblGeneratedSerialNumberPerm.Location = New System.Drawing.Point(30, 58)
        Me.lblGeneratedSerialNumberPerm.Name = "lblGeneratedSerialNumberPerm"
        Me.lblGeneratedSerialNumberPerm.Size = New System.Drawing.Size(129, 13)
        Me.lblGeneratedSerialNumberPerm.TabIndex = 7
        Me.lblGeneratedSerialNumberPerm.Text = "Generated Serial Number:"
        '
        'lblMainContactEmailAddress
        '
        Me.lblMainContactEmailAddress.AutoSize = True
        Me.lblMainContactEmailAddress.Location = New System.Drawing.Point(30, 84)
        Me.lblMainContactEmailAddress.Name = "lblMainContactEmailAddress"
        Me.lblMainContactEmailAddress.Size = New System.Drawing.Size(142, 13)
        Me.lblMainContactEmailAddress.TabIndex = 5
        Me.lblMainContactEmailAddress.Text = "Main Contact Email Address:"
        '
        'txtEmailAddress
        '
        Me.txtEmailAddress.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEmailAddress.Location = New System.Drawing.Point(191, 81)
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.ReadOnly = True
        Me.txtEmailAddress.Size = New System.Drawing.Size(193, 20)
        Me.txtEmailAddress.TabIndex = 2
        '
        'btnVideo
        '
        Me.btnVideo.Image = CType(resources.GetObject("btnVideo.Image"), System.Drawing.Image)
        Me.btnVideo.Location = New System.Drawing.Point(830, 313)
        Me.btnVideo.Margin = New System.Windows.Forms.Padding(10)
        Me.btnVideo.Name = "btnVideo"
        Me.btnVideo.Size = New System.Drawing.Size(45, 35)
        Me.btnVideo.TabIndex = 57
        Me.ToolTip1.SetToolTip(Me.btnVideo, "Watch a demonstration of registration")
        Me.btnVideo.UseVisualStyleBackColor = True
        Me.btnVideo.Visible = False
        '
        'picSecurityImage2014
        '
        Me.picSecurityImage2014.Image = CType(resources.GetObject("picSecurityImage2014.Image"), System.Drawing.Image)
        Me.picSecurityImage2014.Location = New System.Drawing.Point(702, 82)
        Me.picSecurityImage2014.Name = "picSecurityImage2014"
        Me.picSecurityImage2014.Size = New System.Drawing.Size(56, 53)
        Me.picSecurityImage2014.TabIndex = 13
        Me.picSecurityImage2014.TabStop = False
        '
        'picSecurityImage2015
        '
        Me.picSecurityImage2015.Image = CType(resources.GetObject("picSecurityImage2015.Image"), System.Drawing.Image)
        Me.picSecurityImage2015.Location = New System.Drawing.Point(702, 191)
        Me.picSecurityImage2015.Name = "picSecurityImage2015"
        Me.picSecurityImage2015.Size = New System.Drawing.Size(56, 62)
        Me.picSecurityImage2015.TabIndex = 14
        Me.picSecurityImage2015.TabStop = False
        '
        'picSecurityImage2016
        '
        Me.picSecurityImage2016.Image = CType(resources.GetObject("picSecurityImage2016.Image"), System.Drawing.Image)
        Me.picSecurityImage2016.Location = New System.Drawing.Point(702, 301)
        Me.picSecurityImage2016.Name = "picSecurityImage2016"
        Me.picSecurityImage2016.Size = New System.Drawing.Size(56, 62)
        Me.picSecurityImage2016.TabIndex = 15
        Me.picSecurityImage2016.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Trial)
        Me.TabControl1.Controls.Add(Me.Permanent)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(23, 23)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(640, 367)
        Me.TabControl1.TabIndex = 17
        '
        'Trial
        '
        Me.Trial.BackColor = System.Drawing.SystemColors.Control
        Me.Trial.Controls.Add(Me.boxTrialRegistration)
        Me.Trial.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Trial.Location = New System.Drawing.Point(4, 27)
        Me.Trial.Name = "Trial"
        Me.Trial.Padding = New System.Windows.Forms.Padding(3)
        Me.Trial.Size = New System.Drawing.Size(632, 336)
        Me.Trial.TabIndex = 0
        Me.Trial.Text = "   10 Day Trial   "
        '
        'Permanent
        '
        Me.Permanent.BackColor = System.Drawing.SystemColors.Control
        Me.Permanent.Controls.Add(Me.boxPermanentLicensing)
        Me.Permanent.Location = New System.Drawing.Point(4, 27)
        Me.Permanent.Name = "Permanent"
        Me.Permanent.Padding = New System.Windows.Forms.Padding(3)
        Me.Permanent.Size = New System.Drawing.Size(632, 336)
        Me.Permanent.TabIndex = 1
        Me.Permanent.Text = "   Permanent Registration   "
        '
        'picSecurityImage2017
        '
        Me.picSecurityImage2017.Image = CType(resources.GetObject("picSecurityImage2017.Image"), System.Drawing.Image)
        Me.picSecurityImage2017.Location = New System.Drawing.Point(789, 85)
        Me.picSecurityImage2017.Name = "picSecurityImage2017"
        Me.picSecurityImage2017.Size = New System.Drawing.Size(86, 50)
        Me.picSecurityImage2017.TabIndex = 58
        Me.picSecurityImage2017.TabStop = False
        '
        'frmRegistration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(696, 420)
        Me.Controls.Add(Me.picSecurityImage2017)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnVideo)
        Me.Controls.Add(Me.picSecurityImage2016)
        Me.Controls.Add(Me.picSecurityImage2015)
        Me.Controls.Add(Me.picSecurityImage2014)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegistration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DraleLor Year Registration"
        Me.boxTrialRegistration.ResumeLayout(False)
        Me.boxTrialRegistration.PerformLayout()
        Me.boxPermanentLicensing.ResumeLayout(False)
        Me.boxPermanentLicensing.PerformLayout()
        CType(Me.picRegistrationImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSecurityImage2014, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSecurityImage2015, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSecurityImage2016, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.Trial.ResumeLayout(False)
        Me.Permanent.ResumeLayout(False)
        CType(Me.picSecurityImage2017, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents boxTrialRegistration As System.Windows.Forms.GroupBox
    Friend WithEvents lblTypeofTrialRegistration As System.Windows.Forms.Label
    Friend WithEvents lblGeneratedSerialNumberTrial As System.Windows.Forms.Label
    Friend WithEvents cbo10DayCodeType As System.Windows.Forms.ComboBox
    Friend WithEvents txt10DaySerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents txt10DayCode As System.Windows.Forms.TextBox
    Friend WithEvents boxPermanentLicensing As System.Windows.Forms.GroupBox
    Friend WithEvents picSecurityImage2014 As PictureBox
    Friend WithEvents lblCompanyFacilityName As Label
    Friend WithEvents txtComanyName As TextBox
    Friend WithEvents btnAcceptLicense As Button
    Friend WithEvents btnReadLicense As Button
    Friend WithEvents cboSerialNumberType As ComboBox
    Friend WithEvents picRegistrationImage As PictureBox
    Friend WithEvents txtGeneratedSerialNumber As TextBox
    Friend WithEvents lblTypeofRegistrationPerm As Label
    Friend WithEvents lblGeneratedSerialNumberPerm As Label
    Friend WithEvents lblMainContactEmailAddress As Label
    Friend WithEvents txtEmailAddress As TextBox
    Friend WithEvents btn10Day As Button
    Friend WithEvents btnClipboardRegistration As Button
    Friend WithEvents btnVideo As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btnRequest10DayCode As Button
    Friend WithEvents picSecurityImage2015 As PictureBox
    Friend WithEvents picSecurityImage2016 As PictureBox
    Friend WithEvents btnBrowseFileLocation As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents Trial As TabPage
    Friend WithEvents Permanent As TabPage
    Friend WithEvents btnClipboardRegistration2 As Button
    Friend WithEvents picSecurityImage2017 As PictureBox
End Class
