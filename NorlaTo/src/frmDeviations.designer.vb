<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeviations
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeviations))
        Me.picChart = New System.Windows.Forms.PictureBox()
        Me.Hub1 = New System.Windows.Forms.Button()
        Me.Shaft1 = New System.Windows.Forms.Button()
        Me.txtAee = New System.Windows.Forms.TextBox()
        Me.txtAeiE = New System.Windows.Forms.TextBox()
        Me.txtAsi = New System.Windows.Forms.TextBox()
        Me.txtAseE = New System.Windows.Forms.TextBox()
        Me.txtAei = New System.Windows.Forms.TextBox()
        Me.txtAse = New System.Windows.Forms.TextBox()
        Me.Hub2 = New System.Windows.Forms.Button()
        Me.Shaft2 = New System.Windows.Forms.Button()
        Me.lblAee = New System.Windows.Forms.Label()
        Me.lblAeiE = New System.Windows.Forms.Label()
        Me.lblAei = New System.Windows.Forms.Label()
        Me.lblAsi = New System.Windows.Forms.Label()
        Me.lblAseE = New System.Windows.Forms.Label()
        Me.lblAse = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.LineHub = New System.Windows.Forms.Button()
        Me.LineShaft = New System.Windows.Forms.Button()
        Me.txtHubFit = New System.Windows.Forms.TextBox()
        Me.txtShaftFit = New System.Windows.Forms.TextBox()
        Me.lblHubFit = New System.Windows.Forms.Label()
        Me.lblShaftFit = New System.Windows.Forms.Label()
        Me.lblModule = New System.Windows.Forms.Label()
        Me.txtModule = New System.Windows.Forms.TextBox()
        Me.lblReferenceDiameter = New System.Windows.Forms.Label()
        Me.txtReferenceDiameter = New System.Windows.Forms.TextBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCopyToClipBoard = New System.Windows.Forms.Button()
        Me.lbl100p = New System.Windows.Forms.Label()
        Me.lbl100n = New System.Windows.Forms.Label()
        Me.picDIN = New System.Windows.Forms.PictureBox()
        Me.picANSIM = New System.Windows.Forms.PictureBox()
        Me.lblWarning = New System.Windows.Forms.Label()
        CType(Me.picChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picANSIM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picChart
        '
        Me.picChart.BackColor = System.Drawing.Color.White
        Me.picChart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picChart.InitialImage = Nothing
        Me.picChart.Location = New System.Drawing.Point(40, 31)
        Me.picChart.Name = "picChart"
        Me.picChart.Size = New System.Drawing.Size(300, 300)
        Me.picChart.TabIndex = 0
        Me.picChart.TabStop = False
        '
        'Hub1
        '
        Me.Hub1.BackColor = System.Drawing.Color.Blue
        Me.Hub1.Enabled = False
        Me.Hub1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Hub1.Location = New System.Drawing.Point(128, 92)
        Me.Hub1.Name = "Hub1"
        Me.Hub1.Size = New System.Drawing.Size(68, 31)
        Me.Hub1.TabIndex = 1
        Me.Hub1.UseVisualStyleBackColor = False
        '
        'Shaft1
        '
        Me.Shaft1.BackColor = System.Drawing.Color.Blue
        Me.Shaft1.Enabled = False
        Me.Shaft1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Shaft1.Location = New System.Drawing.Point(196, 215)
        Me.Shaft1.Name = "Shaft1"
        Me.Shaft1.Size = New System.Drawing.Size(68, 46)
        Me.Shaft1.TabIndex = 2
        Me.Shaft1.UseVisualStyleBackColor = False
        '
        'txtAee
        '
        Me.txtAee.Location = New System.Drawing.Point(389, 93)
        Me.txtAee.Name = "txtAee"
        Me.txtAee.ReadOnly = True
        Me.txtAee.Size = New System.Drawing.Size(75, 20)
        Me.txtAee.TabIndex = 3
        Me.txtAee.TabStop = False
        '
        'txtAeiE
        '
        Me.txtAeiE.Location = New System.Drawing.Point(389, 119)
        Me.txtAeiE.Name = "txtAeiE"
        Me.txtAeiE.ReadOnly = True
        Me.txtAeiE.Size = New System.Drawing.Size(75, 20)
        Me.txtAeiE.TabIndex = 4
        Me.txtAeiE.TabStop = False
        '
        'txtAsi
        '
        Me.txtAsi.Location = New System.Drawing.Point(389, 283)
        Me.txtAsi.Name = "txtAsi"
        Me.txtAsi.ReadOnly = True
        Me.txtAsi.Size = New System.Drawing.Size(75, 20)
        Me.txtAsi.TabIndex = 5
        Me.txtAsi.TabStop = False
        '
        'txtAseE
        '
        Me.txtAseE.Location = New System.Drawing.Point(389, 257)
        Me.txtAseE.Name = "txtAseE"
        Me.txtAseE.ReadOnly = True
        Me.txtAseE.Size = New System.Drawing.Size(75, 20)
        Me.txtAseE.TabIndex = 6
        Me.txtAseE.TabStop = False
        '
        'txtAei
        '
        Me.txtAei.Location = New System.Drawing.Point(389, 145)
        Me.txtAei.Name = "txtAei"
        Me.txtAei.ReadOnly = True
        Me.txtAei.Size = New System.Drawing.Size(75, 20)
        Me.txtAei.TabIndex = 7
        Me.txtAei.TabStop = False
        '
        'txtAse
        '
        Me.txtAse.Location = New System.Drawing.Point(389, 231)
        Me.txtAse.Name = "txtAse"
        Me.txtAse.ReadOnly = True
        Me.txtAse.Size = New System.Drawing.Size(75, 20)
        Me.txtAse.TabIndex = 8
        Me.txtAse.TabStop = False
        '
        'Hub2
        '
        Me.Hub2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Hub2.Enabled = False
        Me.Hub2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Hub2.Location = New System.Drawing.Point(128, 125)
        Me.Hub2.Name = "Hub2"
        Me.Hub2.Size = New System.Drawing.Size(68, 28)
        Me.Hub2.TabIndex = 9
        Me.Hub2.UseVisualStyleBackColor = False
        '
        'Shaft2
        '
        Me.Shaft2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Shaft2.Enabled = False
        Me.Shaft2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Shaft2.Location = New System.Drawing.Point(196, 186)
        Me.Shaft2.Name = "Shaft2"
        Me.Shaft2.Size = New System.Drawing.Size(68, 28)
        Me.Shaft2.TabIndex = 10
        Me.Shaft2.UseVisualStyleBackColor = False
        '
        'lblAee
        '
        Me.lblAee.AutoSize = True
        Me.lblAee.Location = New System.Drawing.Point(346, 96)
        Me.lblAee.Name = "lblAee"
        Me.lblAee.Size = New System.Drawing.Size(29, 13)
        Me.lblAee.TabIndex = 11
        Me.lblAee.Text = "Tact"
        '
        'lblAeiE
        '
        Me.lblAeiE.AutoSize = True
        Me.lblAeiE.Location = New System.Drawing.Point(346, 122)
        Me.lblAeiE.Name = "lblAeiE"
        Me.lblAeiE.Size = New System.Drawing.Size(26, 13)
        Me.lblAeiE.TabIndex = 12
        Me.lblAeiE.Text = "Teff"
        '
        'lblAei
        '
        Me.lblAei.AutoSize = True
        Me.lblAei.Location = New System.Drawing.Point(346, 148)
        Me.lblAei.Name = "lblAei"
        Me.lblAei.Size = New System.Drawing.Size(20, 13)
        Me.lblAei.TabIndex = 13
        Me.lblAei.Text = "Ae"
        '
        'lblAsi
        '
        Me.lblAsi.AutoSize = True
        Me.lblAsi.Location = New System.Drawing.Point(346, 286)
        Me.lblAsi.Name = "lblAsi"
        Me.lblAsi.Size = New System.Drawing.Size(29, 13)
        Me.lblAsi.TabIndex = 14
        Me.lblAsi.Text = "Tact"
        '
        'lblAseE
        '
        Me.lblAseE.AutoSize = True
        Me.lblAseE.Location = New System.Drawing.Point(346, 260)
        Me.lblAseE.Name = "lblAseE"
        Me.lblAseE.Size = New System.Drawing.Size(26, 13)
        Me.lblAseE.TabIndex = 15
        Me.lblAseE.Text = "Teff"
        '
        'lblAse
        '
        Me.lblAse.AutoSize = True
        Me.lblAse.Location = New System.Drawing.Point(347, 231)
        Me.lblAse.Name = "lblAse"
        Me.lblAse.Size = New System.Drawing.Size(19, 13)
        Me.lblAse.TabIndex = 16
        Me.lblAse.Text = "As"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(389, 384)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 22)
        Me.btnClose.TabIndex = 17
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'LineHub
        '
        Me.LineHub.BackColor = System.Drawing.Color.Silver
        Me.LineHub.Enabled = False
        Me.LineHub.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LineHub.Image = CType(resources.GetObject("LineHub.Image"), System.Drawing.Image)
        Me.LineHub.Location = New System.Drawing.Point(81, 86)
        Me.LineHub.Name = "LineHub"
        Me.LineHub.Size = New System.Drawing.Size(241, 1)
        Me.LineHub.TabIndex = 18
        Me.LineHub.UseVisualStyleBackColor = False
        '
        'LineShaft
        '
        Me.LineShaft.BackColor = System.Drawing.Color.Silver
        Me.LineShaft.Enabled = False
        Me.LineShaft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LineShaft.Image = CType(resources.GetObject("LineShaft.Image"), System.Drawing.Image)
        Me.LineShaft.Location = New System.Drawing.Point(81, 282)
        Me.LineShaft.Name = "LineShaft"
        Me.LineShaft.Size = New System.Drawing.Size(241, 1)
        Me.LineShaft.TabIndex = 19
        Me.LineShaft.UseVisualStyleBackColor = False
        '
        'txtHubFit
        '
        Me.txtHubFit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHubFit.Location = New System.Drawing.Point(389, 67)
        Me.txtHubFit.Name = "txtHubFit"
        Me.txtHubFit.ReadOnly = True
        Me.txtHubFit.Size = New System.Drawing.Size(75, 21)
        Me.txtHubFit.TabIndex = 20
        Me.txtHubFit.TabStop = False
        '
        'txtShaftFit
        '
        Me.txtShaftFit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShaftFit.Location = New System.Drawing.Point(389, 205)
        Me.txtShaftFit.Name = "txtShaftFit"
        Me.txtShaftFit.ReadOnly = True
        Me.txtShaftFit.Size = New System.Drawing.Size(75, 21)
        Me.txtShaftFit.TabIndex = 21
        Me.txtShaftFit.TabStop = False
        '
        'lblHubFit
        '
        Me.lblHubFit.AutoSize = True
        Me.lblHubFit.Location = New System.Drawing.Point(347, 70)
        Me.lblHubFit.Name = "lblHubFit"
        Me.lblHubFit.Size = New System.Drawing.Size(18, 13)
        Me.lblHubFit.TabIndex = 22
        Me.lblHubFit.Text = "Fit"
        '
        'lblShaftFit
        '
        Me.lblShaftFit.AutoSize = True
        Me.lblShaftFit.Location = New System.Drawing.Point(346, 208)
        Me.lblShaftFit.Name = "lblShaftFit"
        Me.lblShaftFit.Size = New System.Drawing.Size(18, 13)
        Me.lblShaftFit.TabIndex = 23
        Me.lblShaftFit.Text = "Fit"
        '
        'lblModule
        '
        Me.lblModule.AutoSize = True
        Me.lblModule.Location = New System.Drawing.Point(138, 355)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(42, 13)
        Me.lblModule.TabIndex = 25
        Me.lblModule.Text = "Module"
        Me.lblModule.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtModule
        '
        Me.txtModule.Location = New System.Drawing.Point(189, 352)
        Me.txtModule.Name = "txtModule"
        Me.txtModule.ReadOnly = True
        Me.txtModule.Size = New System.Drawing.Size(75, 20)
        Me.txtModule.TabIndex = 24
        Me.txtModule.TabStop = False
        '
        'lblReferenceDiameter
        '
        Me.lblReferenceDiameter.AutoSize = True
        Me.lblReferenceDiameter.Location = New System.Drawing.Point(78, 378)
        Me.lblReferenceDiameter.Name = "lblReferenceDiameter"
        Me.lblReferenceDiameter.Size = New System.Drawing.Size(102, 13)
        Me.lblReferenceDiameter.TabIndex = 27
        Me.lblReferenceDiameter.Text = "Reference Diameter"
        Me.lblReferenceDiameter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtReferenceDiameter
        '
        Me.txtReferenceDiameter.Location = New System.Drawing.Point(189, 378)
        Me.txtReferenceDiameter.Name = "txtReferenceDiameter"
        Me.txtReferenceDiameter.ReadOnly = True
        Me.txtReferenceDiameter.Size = New System.Drawing.Size(75, 20)
        Me.txtReferenceDiameter.TabIndex = 26
        Me.txtReferenceDiameter.TabStop = False
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.Color.White
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.Location = New System.Drawing.Point(452, 337)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(27, 31)
        Me.btnPrint.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.btnPrint, "Print the deviation window.")
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnCopyToClipBoard
        '
        Me.btnCopyToClipBoard.BackColor = System.Drawing.Color.White
        Me.btnCopyToClipBoard.Image = CType(resources.GetObject("btnCopyToClipBoard.Image"), System.Drawing.Image)
        Me.btnCopyToClipBoard.Location = New System.Drawing.Point(419, 337)
        Me.btnCopyToClipBoard.Name = "btnCopyToClipBoard"
        Me.btnCopyToClipBoard.Size = New System.Drawing.Size(27, 31)
        Me.btnCopyToClipBoard.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.btnCopyToClipBoard, "Copy to Clipboard")
        Me.btnCopyToClipBoard.UseVisualStyleBackColor = False
        '
        'lbl100p
        '
        Me.lbl100p.AutoSize = True
        Me.lbl100p.BackColor = System.Drawing.Color.White
        Me.lbl100p.Location = New System.Drawing.Point(277, 80)
        Me.lbl100p.Name = "lbl100p"
        Me.lbl100p.Size = New System.Drawing.Size(45, 13)
        Me.lbl100p.TabIndex = 31
        Me.lbl100p.Text = "+100um"
        '
        'lbl100n
        '
        Me.lbl100n.AutoSize = True
        Me.lbl100n.BackColor = System.Drawing.Color.White
        Me.lbl100n.Location = New System.Drawing.Point(277, 276)
        Me.lbl100n.Name = "lbl100n"
        Me.lbl100n.Size = New System.Drawing.Size(42, 13)
        Me.lbl100n.TabIndex = 32
        Me.lbl100n.Text = "-100um"
        '
        'picDIN
        '
        Me.picDIN.Image = CType(resources.GetObject("picDIN.Image"), System.Drawing.Image)
        Me.picDIN.Location = New System.Drawing.Point(12, 342)
        Me.picDIN.Name = "picDIN"
        Me.picDIN.Size = New System.Drawing.Size(32, 26)
        Me.picDIN.TabIndex = 33
        Me.picDIN.TabStop = False
        Me.picDIN.Visible = False
        '
        'picANSIM
        '
        Me.picANSIM.Image = CType(resources.GetObject("picANSIM.Image"), System.Drawing.Image)
        Me.picANSIM.Location = New System.Drawing.Point(13, 380)
        Me.picANSIM.Name = "picANSIM"
        Me.picANSIM.Size = New System.Drawing.Size(30, 25)
        Me.picANSIM.TabIndex = 34
        Me.picANSIM.TabStop = False
        Me.picANSIM.Visible = False
        '
        'lblWarning
        '
        Me.lblWarning.AutoSize = True
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(39, 9)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(0, 13)
        Me.lblWarning.TabIndex = 35
        '
        'frmDeviations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(496, 418)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.picANSIM)
        Me.Controls.Add(Me.picDIN)
        Me.Controls.Add(Me.lbl100n)
        Me.Controls.Add(Me.lbl100p)
        Me.Controls.Add(Me.btnCopyToClipBoard)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.lblReferenceDiameter)
        Me.Controls.Add(Me.txtReferenceDiameter)
        Me.Controls.Add(Me.lblModule)
        Me.Controls.Add(Me.txtModule)
        Me.Controls.Add(Me.lblShaftFit)
        Me.Controls.Add(Me.lblHubFit)
        Me.Controls.Add(Me.txtShaftFit)
        Me.Controls.Add(Me.txtHubFit)
        Me.Controls.Add(Me.Shaft1)
        Me.Controls.Add(Me.Hub1)
        Me.Controls.Add(Me.Hub2)
        Me.Controls.Add(Me.Shaft2)
        Me.Controls.Add(Me.LineShaft)
        Me.Controls.Add(Me.LineHub)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblAse)
        Me.Controls.Add(Me.lblAseE)
        Me.Controls.Add(Me.lblAsi)
        Me.Controls.Add(Me.lblAei)
        Me.Controls.Add(Me.lblAeiE)
        Me.Controls.Add(Me.lblAee)
        Me.Controls.Add(Me.txtAse)
        Me.Controls.Add(Me.txtAei)
        Me.Controls.Add(Me.txtAseE)
        Me.Controls.Add(Me.txtAsi)
        Me.Controls.Add(Me.txtAeiE)
        Me.Controls.Add(Me.txtAee)
        Me.Controls.Add(Me.picChart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeviations"
        Me.Text = "DraleLor - Hub space width / shaft tooth thickness fit"
        CType(Me.picChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picANSIM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picChart As System.Windows.Forms.PictureBox
    Friend WithEvents Hub1 As System.Windows.Forms.Button
    Friend WithEvents Shaft1 As System.Windows.Forms.Button
    Friend WithEvents txtAee As System.Windows.Forms.TextBox
    Friend WithEvents txtAeiE As System.Windows.Forms.TextBox
    Friend WithEvents txtAsi As System.Windows.Forms.TextBox
    Friend WithEvents txtAseE As System.Windows.Forms.TextBox
    Friend WithEvents txtAei As System.Windows.Forms.TextBox
    Friend WithEvents txtAse As System.Windows.Forms.TextBox
    Friend WithEvents Hub2 As System.Windows.Forms.Button
    Friend WithEvents Shaft2 As System.Windows.Forms.Button
    Friend WithEvents lblAee As System.Windows.Forms.Label
    Friend WithEvents lblAeiE As System.Windows.Forms.Label
    Friend WithEvents lblAei As System.Windows.Forms.Label
    Friend WithEvents lblAsi As System.Windows.Forms.Label
    Friend WithEvents lblAseE As System.Windows.Forms.Label
    Friend WithEvents lblAse As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents LineHub As System.Windows.Forms.Button
    Friend WithEvents LineShaft As System.Windows.Forms.Button
    Friend WithEvents txtHubFit As System.Windows.Forms.TextBox
    Friend WithEvents txtShaftFit As System.Windows.Forms.TextBox
    Friend WithEvents lblHubFit As System.Windows.Forms.Label
    Friend WithEvents lblShaftFit As System.Windows.Forms.Label
    Friend WithEvents lblModule As System.Windows.Forms.Label
    Friend WithEvents txtModule As System.Windows.Forms.TextBox
    Friend WithEvents lblReferenceDiameter As System.Windows.Forms.Label
    Friend WithEvents txtReferenceDiameter As System.Windows.Forms.TextBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnCopyToClipBoard As System.Windows.Forms.Button
    Friend WithEvents lbl100p As System.Windows.Forms.Label
    Friend WithEvents lbl100n As System.Windows.Forms.Label
    Friend WithEvents picDIN As System.Windows.Forms.PictureBox
    Friend WithEvents picANSIM As System.Windows.Forms.PictureBox
    Friend WithEvents lblWarning As System.Windows.Forms.Label
End Class
