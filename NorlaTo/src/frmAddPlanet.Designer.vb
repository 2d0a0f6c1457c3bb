<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddPlanet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddPlanet))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.boxTeeth = New System.Windows.Forms.GroupBox
        Me.rbRing = New System.Windows.Forms.RadioButton
        Me.rbPlanet2 = New System.Windows.Forms.RadioButton
        Me.rbPlanet1 = New System.Windows.Forms.RadioButton
        Me.rbSun = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblRatio = New System.Windows.Forms.Label
        Me.txtRatio = New System.Windows.Forms.TextBox
        Me.lblRingPlus = New System.Windows.Forms.Label
        Me.upRingPlus = New System.Windows.Forms.NumericUpDown
        Me.lblRing = New System.Windows.Forms.Label
        Me.upRing = New System.Windows.Forms.NumericUpDown
        Me.lblPlanet2 = New System.Windows.Forms.Label
        Me.upPlanet2 = New System.Windows.Forms.NumericUpDown
        Me.lblPlanet1 = New System.Windows.Forms.Label
        Me.upPlanet1 = New System.Windows.Forms.NumericUpDown
        Me.lblSun = New System.Windows.Forms.Label
        Me.upSun = New System.Windows.Forms.NumericUpDown
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtAngleList = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtFigure = New System.Windows.Forms.TextBox
        Me.btnRight = New System.Windows.Forms.Button
        Me.btnLeft = New System.Windows.Forms.Button
        Me.picPlanet = New System.Windows.Forms.PictureBox
        Me.boxPlanets = New System.Windows.Forms.GroupBox
        Me.upPlanet = New System.Windows.Forms.NumericUpDown
        Me.lblPositions = New System.Windows.Forms.Label
        Me.lblNumberOfPlanets = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAccept = New System.Windows.Forms.Button
        Me.boxTeeth.SuspendLayout()
        CType(Me.upRingPlus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upRing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upPlanet2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upPlanet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upSun, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picPlanet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.boxPlanets.SuspendLayout()
        CType(Me.upPlanet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "")
        Me.ImageList1.Images.SetKeyName(13, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(14, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(15, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(16, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(17, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(18, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(19, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(20, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(21, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(22, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(23, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(24, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(25, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(26, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(27, "")
        Me.ImageList1.Images.SetKeyName(28, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(29, "Figure30.bmp")
        '
        'boxTeeth
        '
        Me.boxTeeth.Controls.Add(Me.rbRing)
        Me.boxTeeth.Controls.Add(Me.rbPlanet2)
        Me.boxTeeth.Controls.Add(Me.rbPlanet1)
        Me.boxTeeth.Controls.Add(Me.rbSun)
        Me.boxTeeth.Controls.Add(Me.Label1)
        Me.boxTeeth.Controls.Add(Me.lblRatio)
        Me.boxTeeth.Controls.Add(Me.txtRatio)
        Me.boxTeeth.Controls.Add(Me.lblRingPlus)
        Me.boxTeeth.Controls.Add(Me.upRingPlus)
        Me.boxTeeth.Controls.Add(Me.lblRing)
        Me.boxTeeth.Controls.Add(Me.upRing)
        Me.boxTeeth.Controls.Add(Me.lblPlanet2)
        Me.boxTeeth.Controls.Add(Me.upPlanet2)
        Me.boxTeeth.Controls.Add(Me.lblPlanet1)
        Me.boxTeeth.Controls.Add(Me.upPlanet1)
        Me.boxTeeth.Controls.Add(Me.lblSun)
        Me.boxTeeth.Controls.Add(Me.upSun)
        Me.boxTeeth.Location = New System.Drawing.Point(304, 16)
        Me.boxTeeth.Name = "boxTeeth"
        Me.boxTeeth.Size = New System.Drawing.Size(245, 296)
        Me.boxTeeth.TabIndex = 15
        Me.boxTeeth.TabStop = False
        Me.boxTeeth.Text = "Teeth"
        '
        'rbRing
        '
        Me.rbRing.AutoSize = True
        Me.rbRing.Checked = True
        Me.rbRing.Enabled = False
        Me.rbRing.Location = New System.Drawing.Point(142, 125)
        Me.rbRing.Name = "rbRing"
        Me.rbRing.Size = New System.Drawing.Size(78, 17)
        Me.rbRing.TabIndex = 39
        Me.rbRing.TabStop = True
        Me.rbRing.Text = "Auto adjust"
        Me.rbRing.UseVisualStyleBackColor = True
        '
        'rbPlanet2
        '
        Me.rbPlanet2.AutoSize = True
        Me.rbPlanet2.Enabled = False
        Me.rbPlanet2.Location = New System.Drawing.Point(142, 97)
        Me.rbPlanet2.Name = "rbPlanet2"
        Me.rbPlanet2.Size = New System.Drawing.Size(78, 17)
        Me.rbPlanet2.TabIndex = 38
        Me.rbPlanet2.Text = "Auto adjust"
        Me.rbPlanet2.UseVisualStyleBackColor = True
        '
        'rbPlanet1
        '
        Me.rbPlanet1.AutoSize = True
        Me.rbPlanet1.Enabled = False
        Me.rbPlanet1.Location = New System.Drawing.Point(142, 65)
        Me.rbPlanet1.Name = "rbPlanet1"
        Me.rbPlanet1.Size = New System.Drawing.Size(78, 17)
        Me.rbPlanet1.TabIndex = 37
        Me.rbPlanet1.Text = "Auto adjust"
        Me.rbPlanet1.UseVisualStyleBackColor = True
        '
        'rbSun
        '
        Me.rbSun.AutoSize = True
        Me.rbSun.Enabled = False
        Me.rbSun.Location = New System.Drawing.Point(142, 29)
        Me.rbSun.Name = "rbSun"
        Me.rbSun.Size = New System.Drawing.Size(78, 17)
        Me.rbSun.TabIndex = 36
        Me.rbSun.Text = "Auto adjust"
        Me.rbSun.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 240)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 48)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "When ratio is negative the follower rotates in the opposite direction of the dri" & _
            "ver."
        '
        'lblRatio
        '
        Me.lblRatio.Location = New System.Drawing.Point(8, 192)
        Me.lblRatio.Name = "lblRatio"
        Me.lblRatio.Size = New System.Drawing.Size(112, 16)
        Me.lblRatio.TabIndex = 34
        Me.lblRatio.Text = "Ratio:"
        '
        'txtRatio
        '
        Me.txtRatio.Enabled = False
        Me.txtRatio.Location = New System.Drawing.Point(8, 208)
        Me.txtRatio.Name = "txtRatio"
        Me.txtRatio.Size = New System.Drawing.Size(128, 20)
        Me.txtRatio.TabIndex = 33
        Me.txtRatio.Text = "1:1"
        '
        'lblRingPlus
        '
        Me.lblRingPlus.Location = New System.Drawing.Point(8, 154)
        Me.lblRingPlus.Name = "lblRingPlus"
        Me.lblRingPlus.Size = New System.Drawing.Size(72, 24)
        Me.lblRingPlus.TabIndex = 32
        Me.lblRingPlus.Text = "Ring plus:"
        '
        'upRingPlus
        '
        Me.upRingPlus.DecimalPlaces = 1
        Me.upRingPlus.Location = New System.Drawing.Point(80, 154)
        Me.upRingPlus.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.upRingPlus.Name = "upRingPlus"
        Me.upRingPlus.Size = New System.Drawing.Size(56, 20)
        Me.upRingPlus.TabIndex = 31
        '
        'lblRing
        '
        Me.lblRing.Location = New System.Drawing.Point(8, 122)
        Me.lblRing.Name = "lblRing"
        Me.lblRing.Size = New System.Drawing.Size(72, 24)
        Me.lblRing.TabIndex = 30
        Me.lblRing.Text = "Ring:"
        '
        'upRing
        '
        Me.upRing.DecimalPlaces = 1
        Me.upRing.Enabled = False
        Me.upRing.Location = New System.Drawing.Point(80, 122)
        Me.upRing.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.upRing.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.upRing.Name = "upRing"
        Me.upRing.Size = New System.Drawing.Size(56, 20)
        Me.upRing.TabIndex = 29
        Me.upRing.Value = New Decimal(New Integer() {111, 0, 0, 0})
        '
        'lblPlanet2
        '
        Me.lblPlanet2.Location = New System.Drawing.Point(8, 90)
        Me.lblPlanet2.Name = "lblPlanet2"
        Me.lblPlanet2.Size = New System.Drawing.Size(72, 24)
        Me.lblPlanet2.TabIndex = 28
        Me.lblPlanet2.Text = "Planet 2:"
        '
        'upPlanet2
        '
        Me.upPlanet2.DecimalPlaces = 1
        Me.upPlanet2.Enabled = False
        Me.upPlanet2.Location = New System.Drawing.Point(80, 90)
        Me.upPlanet2.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.upPlanet2.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.upPlanet2.Name = "upPlanet2"
        Me.upPlanet2.Size = New System.Drawing.Size(56, 20)
        Me.upPlanet2.TabIndex = 27
        Me.upPlanet2.Value = New Decimal(New Integer() {31, 0, 0, 0})
        '
        'lblPlanet1
        '
        Me.lblPlanet1.Location = New System.Drawing.Point(8, 58)
        Me.lblPlanet1.Name = "lblPlanet1"
        Me.lblPlanet1.Size = New System.Drawing.Size(72, 24)
        Me.lblPlanet1.TabIndex = 26
        Me.lblPlanet1.Text = "Planet 1:"
        '
        'upPlanet1
        '
        Me.upPlanet1.DecimalPlaces = 1
        Me.upPlanet1.Location = New System.Drawing.Point(80, 58)
        Me.upPlanet1.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.upPlanet1.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.upPlanet1.Name = "upPlanet1"
        Me.upPlanet1.Size = New System.Drawing.Size(56, 20)
        Me.upPlanet1.TabIndex = 25
        Me.upPlanet1.Value = New Decimal(New Integer() {17, 0, 0, 0})
        '
        'lblSun
        '
        Me.lblSun.Location = New System.Drawing.Point(8, 26)
        Me.lblSun.Name = "lblSun"
        Me.lblSun.Size = New System.Drawing.Size(72, 24)
        Me.lblSun.TabIndex = 24
        Me.lblSun.Text = "Sun:"
        '
        'upSun
        '
        Me.upSun.DecimalPlaces = 1
        Me.upSun.Location = New System.Drawing.Point(80, 26)
        Me.upSun.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.upSun.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.upSun.Name = "upSun"
        Me.upSun.Size = New System.Drawing.Size(56, 20)
        Me.upSun.TabIndex = 23
        Me.upSun.Value = New Decimal(New Integer() {59, 0, 0, 0})
        '
        'txtAngleList
        '
        Me.txtAngleList.Location = New System.Drawing.Point(24, 88)
        Me.txtAngleList.Multiline = True
        Me.txtAngleList.Name = "txtAngleList"
        Me.txtAngleList.ReadOnly = True
        Me.txtAngleList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAngleList.Size = New System.Drawing.Size(224, 72)
        Me.txtAngleList.TabIndex = 10
        Me.txtAngleList.TabStop = False
        Me.ToolTip1.SetToolTip(Me.txtAngleList, "Positions of planets, to nearest even space.")
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.txtFigure)
        Me.GroupBox1.Controls.Add(Me.btnRight)
        Me.GroupBox1.Controls.Add(Me.btnLeft)
        Me.GroupBox1.Controls.Add(Me.picPlanet)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(272, 296)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Planetary Arrangement"
        '
        'txtFigure
        '
        Me.txtFigure.BackColor = System.Drawing.SystemColors.Control
        Me.txtFigure.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFigure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFigure.Location = New System.Drawing.Point(48, 232)
        Me.txtFigure.Name = "txtFigure"
        Me.txtFigure.Size = New System.Drawing.Size(176, 15)
        Me.txtFigure.TabIndex = 3
        Me.txtFigure.Text = "Figure 1"
        Me.txtFigure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnRight
        '
        Me.btnRight.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRight.Location = New System.Drawing.Point(136, 256)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(40, 24)
        Me.btnRight.TabIndex = 5
        Me.btnRight.Text = ">>"
        '
        'btnLeft
        '
        Me.btnLeft.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLeft.Location = New System.Drawing.Point(96, 256)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(40, 24)
        Me.btnLeft.TabIndex = 4
        Me.btnLeft.Text = "<<"
        '
        'picPlanet
        '
        Me.picPlanet.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPlanet.Image = CType(resources.GetObject("picPlanet.Image"), System.Drawing.Image)
        Me.picPlanet.Location = New System.Drawing.Point(16, 24)
        Me.picPlanet.Name = "picPlanet"
        Me.picPlanet.Size = New System.Drawing.Size(240, 200)
        Me.picPlanet.TabIndex = 1
        Me.picPlanet.TabStop = False
        '
        'boxPlanets
        '
        Me.boxPlanets.Controls.Add(Me.upPlanet)
        Me.boxPlanets.Controls.Add(Me.lblPositions)
        Me.boxPlanets.Controls.Add(Me.txtAngleList)
        Me.boxPlanets.Controls.Add(Me.lblNumberOfPlanets)
        Me.boxPlanets.Location = New System.Drawing.Point(16, 320)
        Me.boxPlanets.Name = "boxPlanets"
        Me.boxPlanets.Size = New System.Drawing.Size(272, 168)
        Me.boxPlanets.TabIndex = 17
        Me.boxPlanets.TabStop = False
        Me.boxPlanets.Text = "Planets"
        '
        'upPlanet
        '
        Me.upPlanet.Location = New System.Drawing.Point(136, 24)
        Me.upPlanet.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.upPlanet.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.upPlanet.Name = "upPlanet"
        Me.upPlanet.Size = New System.Drawing.Size(64, 20)
        Me.upPlanet.TabIndex = 12
        Me.upPlanet.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'lblPositions
        '
        Me.lblPositions.Location = New System.Drawing.Point(24, 56)
        Me.lblPositions.Name = "lblPositions"
        Me.lblPositions.Size = New System.Drawing.Size(224, 24)
        Me.lblPositions.TabIndex = 11
        Me.lblPositions.Text = "Nearest even planet positions in degrees:"
        '
        'lblNumberOfPlanets
        '
        Me.lblNumberOfPlanets.Location = New System.Drawing.Point(24, 24)
        Me.lblNumberOfPlanets.Name = "lblNumberOfPlanets"
        Me.lblNumberOfPlanets.Size = New System.Drawing.Size(104, 23)
        Me.lblNumberOfPlanets.TabIndex = 8
        Me.lblNumberOfPlanets.Text = "Number of Planets:"
        Me.lblNumberOfPlanets.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnCancel)
        Me.GroupBox2.Controls.Add(Me.btnAccept)
        Me.GroupBox2.Location = New System.Drawing.Point(304, 320)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(245, 168)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(80, 46)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 32)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "Cancel"
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(80, 104)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(72, 32)
        Me.btnAccept.TabIndex = 14
        Me.btnAccept.Text = "Accept"
        '
        'frmAddPlanet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(561, 503)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.boxPlanets)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.boxTeeth)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmAddPlanet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Planet"
        Me.boxTeeth.ResumeLayout(False)
        Me.boxTeeth.PerformLayout()
        CType(Me.upRingPlus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upRing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upPlanet2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upPlanet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upSun, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picPlanet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.boxPlanets.ResumeLayout(False)
        Me.boxPlanets.PerformLayout()
        CType(Me.upPlanet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents boxTeeth As System.Windows.Forms.GroupBox
    Friend WithEvents txtRatio As System.Windows.Forms.TextBox
    Friend WithEvents lblRingPlus As System.Windows.Forms.Label
    Friend WithEvents upRingPlus As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRing As System.Windows.Forms.Label
    Friend WithEvents upRing As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPlanet2 As System.Windows.Forms.Label
    Friend WithEvents upPlanet2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPlanet1 As System.Windows.Forms.Label
    Friend WithEvents upPlanet1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSun As System.Windows.Forms.Label
    Friend WithEvents upSun As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRatio As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents picPlanet As System.Windows.Forms.PictureBox
    Friend WithEvents txtFigure As System.Windows.Forms.TextBox
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents btnLeft As System.Windows.Forms.Button
    Friend WithEvents boxPlanets As System.Windows.Forms.GroupBox
    Friend WithEvents lblPositions As System.Windows.Forms.Label
    Friend WithEvents txtAngleList As System.Windows.Forms.TextBox
    Friend WithEvents lblNumberOfPlanets As System.Windows.Forms.Label
    Friend WithEvents upPlanet As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents rbRing As System.Windows.Forms.RadioButton
    Friend WithEvents rbPlanet2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPlanet1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSun As System.Windows.Forms.RadioButton
End Class
