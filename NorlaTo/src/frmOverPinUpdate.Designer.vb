<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOverPinUpdate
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPitch = New System.Windows.Forms.Label()
        Me.txtPitch = New System.Windows.Forms.TextBox()
        Me.lblTeeth = New System.Windows.Forms.Label()
        Me.txtTeeth = New System.Windows.Forms.TextBox()
        Me.lblPA = New System.Windows.Forms.Label()
        Me.txtPA = New System.Windows.Forms.TextBox()
        Me.lblHA = New System.Windows.Forms.Label()
        Me.txtHA = New System.Windows.Forms.TextBox()
        Me.lblPin = New System.Windows.Forms.Label()
        Me.txtPin = New System.Windows.Forms.TextBox()
        Me.lblMOW = New System.Windows.Forms.Label()
        Me.txtMOW = New System.Windows.Forms.TextBox()
        Me.lblTT = New System.Windows.Forms.Label()
        Me.txtTT = New System.Windows.Forms.TextBox()
        Me.lblAMC = New System.Windows.Forms.Label()
        Me.txtAMC = New System.Windows.Forms.TextBox()
        Me.rbChangeModification = New System.Windows.Forms.RadioButton()
        Me.rbChangeBacklash = New System.Windows.Forms.RadioButton()
        Me.rbChangeToothThickness = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPitch
        '
        Me.lblPitch.AutoSize = True
        Me.lblPitch.Location = New System.Drawing.Point(12, 18)
        Me.lblPitch.Name = "lblPitch"
        Me.lblPitch.TabIndex = 0
        Me.lblPitch.Text = "Pitch Diameter"
        '
        'txtPitch
        '
        Me.txtPitch.Location = New System.Drawing.Point(200, 15)
        Me.txtPitch.Name = "txtPitch"
        Me.txtPitch.ReadOnly = True
        Me.txtPitch.Size = New System.Drawing.Size(120, 20)
        Me.txtPitch.TabIndex = 1
        '
        'lblTeeth
        '
        Me.lblTeeth.AutoSize = True
        Me.lblTeeth.Location = New System.Drawing.Point(12, 42)
        Me.lblTeeth.Name = "lblTeeth"
        Me.lblTeeth.TabIndex = 2
        Me.lblTeeth.Text = "Number of Teeth"
        '
        'txtTeeth
        '
        Me.txtTeeth.Location = New System.Drawing.Point(200, 39)
        Me.txtTeeth.Name = "txtTeeth"
        Me.txtTeeth.ReadOnly = True
        Me.txtTeeth.Size = New System.Drawing.Size(120, 20)
        Me.txtTeeth.TabIndex = 3
        '
        'lblPA
        '
        Me.lblPA.AutoSize = True
        Me.lblPA.Location = New System.Drawing.Point(12, 66)
        Me.lblPA.Name = "lblPA"
        Me.lblPA.TabIndex = 4
        Me.lblPA.Text = "Pressure Angle"
        '
        'txtPA
        '
        Me.txtPA.Location = New System.Drawing.Point(200, 63)
        Me.txtPA.Name = "txtPA"
        Me.txtPA.ReadOnly = True
        Me.txtPA.Size = New System.Drawing.Size(120, 20)
        Me.txtPA.TabIndex = 5
        '
        'lblHA
        '
        Me.lblHA.AutoSize = True
        Me.lblHA.Location = New System.Drawing.Point(12, 90)
        Me.lblHA.Name = "lblHA"
        Me.lblHA.TabIndex = 6
        Me.lblHA.Text = "Helix Angle"
        '
        'txtHA
        '
        Me.txtHA.Location = New System.Drawing.Point(200, 87)
        Me.txtHA.Name = "txtHA"
        Me.txtHA.ReadOnly = True
        Me.txtHA.Size = New System.Drawing.Size(120, 20)
        Me.txtHA.TabIndex = 7
        '
        'lblPin
        '
        Me.lblPin.AutoSize = True
        Me.lblPin.Location = New System.Drawing.Point(12, 114)
        Me.lblPin.Name = "lblPin"
        Me.lblPin.TabIndex = 8
        Me.lblPin.Text = "Pin Diameter"
        '
        'txtPin
        '
        Me.txtPin.Location = New System.Drawing.Point(200, 111)
        Me.txtPin.Name = "txtPin"
        Me.txtPin.ReadOnly = True
        Me.txtPin.Size = New System.Drawing.Size(120, 20)
        Me.txtPin.TabIndex = 9
        '
        'lblMOW
        '
        Me.lblMOW.AutoSize = True
        Me.lblMOW.Location = New System.Drawing.Point(12, 138)
        Me.lblMOW.Name = "lblMOW"
        Me.lblMOW.TabIndex = 10
        Me.lblMOW.Text = "Measurement Over Pins"
        '
        'txtMOW
        '
        Me.txtMOW.Location = New System.Drawing.Point(200, 135)
        Me.txtMOW.Name = "txtMOW"
        Me.txtMOW.ReadOnly = True
        Me.txtMOW.Size = New System.Drawing.Size(120, 20)
        Me.txtMOW.TabIndex = 11
        '
        'lblTT
        '
        Me.lblTT.AutoSize = True
        Me.lblTT.Location = New System.Drawing.Point(12, 162)
        Me.lblTT.Name = "lblTT"
        Me.lblTT.TabIndex = 12
        Me.lblTT.Text = "Tooth Thickness"
        '
        'txtTT
        '
        Me.txtTT.Location = New System.Drawing.Point(200, 159)
        Me.txtTT.Name = "txtTT"
        Me.txtTT.ReadOnly = True
        Me.txtTT.Size = New System.Drawing.Size(120, 20)
        Me.txtTT.TabIndex = 13
        '
        'lblAMC
        '
        Me.lblAMC.AutoSize = True
        Me.lblAMC.Location = New System.Drawing.Point(12, 186)
        Me.lblAMC.Name = "lblAMC"
        Me.lblAMC.TabIndex = 14
        Me.lblAMC.Text = "Addendum Modification Coefficient"
        '
        'txtAMC
        '
        Me.txtAMC.Location = New System.Drawing.Point(200, 183)
        Me.txtAMC.Name = "txtAMC"
        Me.txtAMC.ReadOnly = True
        Me.txtAMC.Size = New System.Drawing.Size(120, 20)
        Me.txtAMC.TabIndex = 15
        '
        'rbChangeModification
        '
        Me.rbChangeModification.AutoSize = True
        Me.rbChangeModification.Location = New System.Drawing.Point(12, 215)
        Me.rbChangeModification.Name = "rbChangeModification"
        Me.rbChangeModification.TabIndex = 16
        Me.rbChangeModification.Text = "Change the addendum modification"
        Me.rbChangeModification.UseVisualStyleBackColor = True
        '
        'rbChangeBacklash
        '
        Me.rbChangeBacklash.AutoSize = True
        Me.rbChangeBacklash.Location = New System.Drawing.Point(12, 238)
        Me.rbChangeBacklash.Name = "rbChangeBacklash"
        Me.rbChangeBacklash.TabIndex = 17
        Me.rbChangeBacklash.Text = "Change the backlash"
        Me.rbChangeBacklash.UseVisualStyleBackColor = True
        '
        'rbChangeToothThickness
        '
        Me.rbChangeToothThickness.AutoSize = True
        Me.rbChangeToothThickness.Location = New System.Drawing.Point(12, 261)
        Me.rbChangeToothThickness.Name = "rbChangeToothThickness"
        Me.rbChangeToothThickness.TabIndex = 18
        Me.rbChangeToothThickness.Text = "Change the tooth thickness"
        Me.rbChangeToothThickness.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(150, 290)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 28)
        Me.btnOK.TabIndex = 19
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(240, 290)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 28)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmOverPinUpdate
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(340, 330)
        Me.Controls.Add(Me.lblPitch)
        Me.Controls.Add(Me.txtPitch)
        Me.Controls.Add(Me.lblTeeth)
        Me.Controls.Add(Me.txtTeeth)
        Me.Controls.Add(Me.lblPA)
        Me.Controls.Add(Me.txtPA)
        Me.Controls.Add(Me.lblHA)
        Me.Controls.Add(Me.txtHA)
        Me.Controls.Add(Me.lblPin)
        Me.Controls.Add(Me.txtPin)
        Me.Controls.Add(Me.lblMOW)
        Me.Controls.Add(Me.txtMOW)
        Me.Controls.Add(Me.lblTT)
        Me.Controls.Add(Me.txtTT)
        Me.Controls.Add(Me.lblAMC)
        Me.Controls.Add(Me.txtAMC)
        Me.Controls.Add(Me.rbChangeModification)
        Me.Controls.Add(Me.rbChangeBacklash)
        Me.Controls.Add(Me.rbChangeToothThickness)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOverPinUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DraleLor - Update from Measurement Over Pins"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblPitch As System.Windows.Forms.Label
    Friend WithEvents txtPitch As System.Windows.Forms.TextBox
    Friend WithEvents lblTeeth As System.Windows.Forms.Label
    Friend WithEvents txtTeeth As System.Windows.Forms.TextBox
    Friend WithEvents lblPA As System.Windows.Forms.Label
    Friend WithEvents txtPA As System.Windows.Forms.TextBox
    Friend WithEvents lblHA As System.Windows.Forms.Label
    Friend WithEvents txtHA As System.Windows.Forms.TextBox
    Friend WithEvents lblPin As System.Windows.Forms.Label
    Friend WithEvents txtPin As System.Windows.Forms.TextBox
    Friend WithEvents lblMOW As System.Windows.Forms.Label
    Friend WithEvents txtMOW As System.Windows.Forms.TextBox
    Friend WithEvents lblTT As System.Windows.Forms.Label
    Friend WithEvents txtTT As System.Windows.Forms.TextBox
    Friend WithEvents lblAMC As System.Windows.Forms.Label
    Friend WithEvents txtAMC As System.Windows.Forms.TextBox
    Friend WithEvents rbChangeModification As System.Windows.Forms.RadioButton
    Friend WithEvents rbChangeBacklash As System.Windows.Forms.RadioButton
    Friend WithEvents rbChangeToothThickness As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
