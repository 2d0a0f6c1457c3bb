Partial Class frmSizing
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSizing))
        Me.boxMeasurementBetweenPins = New System.Windows.Forms.GroupBox()
        Me.txtHelixAngle = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtToothLoadSafeg = New System.Windows.Forms.TextBox()
        Me.txtToothLoadSafep = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtPSIActualg = New System.Windows.Forms.TextBox()
        Me.txtPSIActualp = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtPSICapg = New System.Windows.Forms.TextBox()
        Me.txtPSICapp = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtToothThicknessAreag = New System.Windows.Forms.TextBox()
        Me.txtToothThicknessAreap = New System.Windows.Forms.TextBox()
        Me.cboMaterials = New System.Windows.Forms.ComboBox()
        Me.txtDP = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtHPp = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtSafePSIg = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtW = New System.Windows.Forms.TextBox()
        Me.txtSafePSIp = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPLVp = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNumTeethg = New System.Windows.Forms.TextBox()
        Me.lblPinDiameter = New System.Windows.Forms.Label()
        Me.txtFaceWidthg = New System.Windows.Forms.TextBox()
        Me.txtNumTeethp = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFaceWidthp = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRPMg = New System.Windows.Forms.TextBox()
        Me.txtTorqueg = New System.Windows.Forms.TextBox()
        Me.txtRPMp = New System.Windows.Forms.TextBox()
        Me.lblOverUnderPins = New System.Windows.Forms.Label()
        Me.txtTorquep = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboLoadingType = New System.Windows.Forms.ComboBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.txtLoadPAg = New System.Windows.Forms.TextBox()
        Me.txtLoadPAp = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtJg = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtJp = New System.Windows.Forms.TextBox()
        Me.txtoFg = New System.Windows.Forms.TextBox()
        Me.txtoFp = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtsFg = New System.Windows.Forms.TextBox()
        Me.txtsFp = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txthFg = New System.Windows.Forms.TextBox()
        Me.txthFp = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtYg = New System.Windows.Forms.TextBox()
        Me.lblMOWOverUnderPinsMinimum = New System.Windows.Forms.Label()
        Me.txtYp = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Beam = New System.Windows.Forms.TabPage()
        Me.Bending = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtCVp = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtCVg = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chbMinimumToothThickness = New System.Windows.Forms.CheckBox()
        Me.chkUseAlternativeSizingMethod = New System.Windows.Forms.CheckBox()
        Me.chkUseHobTip = New System.Windows.Forms.CheckBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtmFp = New System.Windows.Forms.TextBox()
        Me.txtmFg = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtmNp = New System.Windows.Forms.TextBox()
        Me.txtmNg = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtKpsip = New System.Windows.Forms.TextBox()
        Me.txtKpsig = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtChp = New System.Windows.Forms.TextBox()
        Me.txtChg = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtStressCorrectionFactorp = New System.Windows.Forms.TextBox()
        Me.txtStressCorrectionFactorg = New System.Windows.Forms.TextBox()
        Me.Pitting = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtEg = New System.Windows.Forms.TextBox()
        Me.txtEp = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtug = New System.Windows.Forms.TextBox()
        Me.txtup = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtCG = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtK = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtKR = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtKT = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtSH = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtCH = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtZN = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtPSIAllowable_sac = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtF = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtCf = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtKm = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtKs = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtKv = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtKo = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtWt = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtCp = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtPSIActual = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtKac = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtI = New System.Windows.Forms.TextBox()
        Me.ckbShowParabolic = New System.Windows.Forms.CheckBox()
        Me.btnClipboard = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsCreateDataSheet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsDataExcellFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsDataTextFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsDataCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.AssyPosition = New System.Windows.Forms.TabPage()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cboAssyPositions = New System.Windows.Forms.ComboBox()
        Me.txtNumTeethg2 = New System.Windows.Forms.TextBox()
        Me.txtNumTeethp2 = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txtCenterDistance2 = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.boxMeasurementBetweenPins.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.Beam.SuspendLayout()
        Me.Bending.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Pitting.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.AssyPosition.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'boxMeasurementBetweenPins
        '
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtHelixAngle)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label50)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label4)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtToothLoadSafeg)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtToothLoadSafep)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label20)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtPSIActualg)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtPSIActualp)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label19)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtPSICapg)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtPSICapp)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label18)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtToothThicknessAreag)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtToothThicknessAreap)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.cboMaterials)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtDP)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label13)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtHPp)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label12)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtSafePSIg)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label8)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtW)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtSafePSIp)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label11)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtPLVp)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label5)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtNumTeethg)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.lblPinDiameter)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtFaceWidthg)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtNumTeethp)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label1)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label2)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtFaceWidthp)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label9)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.Label7)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtRPMg)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtTorqueg)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtRPMp)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.lblOverUnderPins)
        Me.boxMeasurementBetweenPins.Controls.Add(Me.txtTorquep)
        Me.boxMeasurementBetweenPins.Location = New System.Drawing.Point(30, 30)
        Me.boxMeasurementBetweenPins.Name = "boxMeasurementBetweenPins"
        Me.boxMeasurementBetweenPins.Size = New System.Drawing.Size(486, 628)
        Me.boxMeasurementBetweenPins.TabIndex = 1
        Me.boxMeasurementBetweenPins.TabStop = False
        Me.boxMeasurementBetweenPins.Text = "Beam Strength of Gear Set"
        '
        'txtHelixAngle
        '
        Me.txtHelixAngle.Location = New System.Drawing.Point(260, 298)
        Me.txtHelixAngle.Name = "txtHelixAngle"
        Me.txtHelixAngle.ReadOnly = True
        Me.txtHelixAngle.Size = New System.Drawing.Size(163, 20)
        Me.txtHelixAngle.TabIndex = 144
        Me.txtHelixAngle.TabStop = False
        Me.txtHelixAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(34, 301)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(103, 13)
        Me.Label50.TabIndex = 143
        Me.Label50.Text = "PSI(s)  = Helix Angle"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 379)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 13)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "W = Tooth Load Safe"
        '
        'txtToothLoadSafeg
        '
        Me.txtToothLoadSafeg.Location = New System.Drawing.Point(349, 376)
        Me.txtToothLoadSafeg.Name = "txtToothLoadSafeg"
        Me.txtToothLoadSafeg.ReadOnly = True
        Me.txtToothLoadSafeg.Size = New System.Drawing.Size(74, 20)
        Me.txtToothLoadSafeg.TabIndex = 142
        Me.txtToothLoadSafeg.TabStop = False
        '
        'txtToothLoadSafep
        '
        Me.txtToothLoadSafep.Location = New System.Drawing.Point(260, 376)
        Me.txtToothLoadSafep.Name = "txtToothLoadSafep"
        Me.txtToothLoadSafep.ReadOnly = True
        Me.txtToothLoadSafep.Size = New System.Drawing.Size(74, 20)
        Me.txtToothLoadSafep.TabIndex = 141
        Me.txtToothLoadSafep.TabStop = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(34, 431)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(166, 13)
        Me.Label20.TabIndex = 137
        Me.Label20.Text = "Tooth Thickness PSI Actual"
        '
        'txtPSIActualg
        '
        Me.txtPSIActualg.Location = New System.Drawing.Point(349, 428)
        Me.txtPSIActualg.Name = "txtPSIActualg"
        Me.txtPSIActualg.ReadOnly = True
        Me.txtPSIActualg.Size = New System.Drawing.Size(74, 20)
        Me.txtPSIActualg.TabIndex = 139
        Me.txtPSIActualg.TabStop = False
        '
        'txtPSIActualp
        '
        Me.txtPSIActualp.Location = New System.Drawing.Point(260, 428)
        Me.txtPSIActualp.Name = "txtPSIActualp"
        Me.txtPSIActualp.ReadOnly = True
        Me.txtPSIActualp.Size = New System.Drawing.Size(74, 20)
        Me.txtPSIActualp.TabIndex = 138
        Me.txtPSIActualp.TabStop = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(34, 405)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(179, 13)
        Me.Label19.TabIndex = 134
        Me.Label19.Text = "Tooth Thickness PSI Capacity"
        '
        'txtPSICapg
        '
        Me.txtPSICapg.Location = New System.Drawing.Point(349, 402)
        Me.txtPSICapg.Name = "txtPSICapg"
        Me.txtPSICapg.ReadOnly = True
        Me.txtPSICapg.Size = New System.Drawing.Size(74, 20)
        Me.txtPSICapg.TabIndex = 136
        Me.txtPSICapg.TabStop = False
        '
        'txtPSICapp
        '
        Me.txtPSICapp.Location = New System.Drawing.Point(260, 402)
        Me.txtPSICapp.Name = "txtPSICapp"
        Me.txtPSICapp.ReadOnly = True
        Me.txtPSICapp.Size = New System.Drawing.Size(74, 20)
        Me.txtPSICapp.TabIndex = 135
        Me.txtPSICapp.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(34, 353)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(112, 13)
        Me.Label18.TabIndex = 131
        Me.Label18.Text = "Tooth Thickness Area"
        '
        'txtToothThicknessAreag
        '
        Me.txtToothThicknessAreag.Location = New System.Drawing.Point(349, 350)
        Me.txtToothThicknessAreag.Name = "txtToothThicknessAreag"
        Me.txtToothThicknessAreag.ReadOnly = True
        Me.txtToothThicknessAreag.Size = New System.Drawing.Size(74, 20)
        Me.txtToothThicknessAreag.TabIndex = 133
        Me.txtToothThicknessAreag.TabStop = False
        '
        'txtToothThicknessAreap
        '
        Me.txtToothThicknessAreap.Location = New System.Drawing.Point(260, 350)
        Me.txtToothThicknessAreap.Name = "txtToothThicknessAreap"
        Me.txtToothThicknessAreap.ReadOnly = True
        Me.txtToothThicknessAreap.Size = New System.Drawing.Size(74, 20)
        Me.txtToothThicknessAreap.TabIndex = 132
        Me.txtToothThicknessAreap.TabStop = False
        '
        'cboMaterials
        '
        Me.cboMaterials.DropDownWidth = 200
        Me.cboMaterials.FormattingEnabled = True
        Me.cboMaterials.Items.AddRange(New Object() {"Bronze 10,000", "Cast Iron 12,000", "Steel 0.20 Carbon Untreated 20,000 ", "Steel 0.20 Carbon Case Hardened 25,000", "Steel 0.40 Carbon Untreated 25,000", "Steel 0.40 Carbon Heat Treated 30,000", "Steel 0.40 C. Alloy Heat Treated 40,000", "8620 Case hardened Dir Quench from Pot 60,416"})
        Me.cboMaterials.Location = New System.Drawing.Point(260, 175)
        Me.cboMaterials.Name = "cboMaterials"
        Me.cboMaterials.Size = New System.Drawing.Size(163, 21)
        Me.cboMaterials.TabIndex = 7
        Me.cboMaterials.TabStop = False
        Me.cboMaterials.Text = "Bronze 10,000"
        '
        'txtDP
        '
        Me.txtDP.Location = New System.Drawing.Point(260, 272)
        Me.txtDP.Name = "txtDP"
        Me.txtDP.ReadOnly = True
        Me.txtDP.Size = New System.Drawing.Size(163, 20)
        Me.txtDP.TabIndex = 118
        Me.txtDP.TabStop = False
        Me.txtDP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(34, 275)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(144, 13)
        Me.Label13.TabIndex = 117
        Me.Label13.Text = "DP = Diametral Pitch, Normal"
        '
        'txtHPp
        '
        Me.txtHPp.Location = New System.Drawing.Point(260, 71)
        Me.txtHPp.Name = "txtHPp"
        Me.txtHPp.Size = New System.Drawing.Size(74, 20)
        Me.txtHPp.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(34, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 13)
        Me.Label12.TabIndex = 116
        Me.Label12.Text = "Input HP"
        '
        'txtSafePSIg
        '
        Me.txtSafePSIg.Location = New System.Drawing.Point(349, 149)
        Me.txtSafePSIg.Name = "txtSafePSIg"
        Me.txtSafePSIg.Size = New System.Drawing.Size(74, 20)
        Me.txtSafePSIg.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(34, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(217, 13)
        Me.Label8.TabIndex = 105
        Me.Label8.Text = "REQ W = Tooth Load, LBS (along pitch line)"
        '
        'txtW
        '
        Me.txtW.Location = New System.Drawing.Point(260, 97)
        Me.txtW.Name = "txtW"
        Me.txtW.Size = New System.Drawing.Size(163, 20)
        Me.txtW.TabIndex = 3
        Me.txtW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSafePSIp
        '
        Me.txtSafePSIp.Location = New System.Drawing.Point(260, 149)
        Me.txtSafePSIp.Name = "txtSafePSIp"
        Me.txtSafePSIp.Size = New System.Drawing.Size(74, 20)
        Me.txtSafePSIp.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(34, 152)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(176, 13)
        Me.Label11.TabIndex = 106
        Me.Label11.Text = "S = Safe Material Stress (Static) PSI"
        '
        'txtPLVp
        '
        Me.txtPLVp.Location = New System.Drawing.Point(260, 220)
        Me.txtPLVp.Name = "txtPLVp"
        Me.txtPLVp.ReadOnly = True
        Me.txtPLVp.Size = New System.Drawing.Size(163, 20)
        Me.txtPLVp.TabIndex = 98
        Me.txtPLVp.TabStop = False
        Me.txtPLVp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(34, 223)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(174, 13)
        Me.Label5.TabIndex = 104
        Me.Label5.Text = "V = Pitch Line Velocity Feet/Minute"
        '
        'txtNumTeethg
        '
        Me.txtNumTeethg.Location = New System.Drawing.Point(349, 246)
        Me.txtNumTeethg.Name = "txtNumTeethg"
        Me.txtNumTeethg.ReadOnly = True
        Me.txtNumTeethg.Size = New System.Drawing.Size(74, 20)
        Me.txtNumTeethg.TabIndex = 90
        Me.txtNumTeethg.TabStop = False
        '
        'lblPinDiameter
        '
        Me.lblPinDiameter.AutoSize = True
        Me.lblPinDiameter.Location = New System.Drawing.Point(34, 327)
        Me.lblPinDiameter.Name = "lblPinDiameter"
        Me.lblPinDiameter.Size = New System.Drawing.Size(82, 13)
        Me.lblPinDiameter.TabIndex = 76
        Me.lblPinDiameter.Text = "G = Face Width"
        '
        'txtFaceWidthg
        '
        Me.txtFaceWidthg.Location = New System.Drawing.Point(349, 324)
        Me.txtFaceWidthg.Name = "txtFaceWidthg"
        Me.txtFaceWidthg.ReadOnly = True
        Me.txtFaceWidthg.Size = New System.Drawing.Size(74, 20)
        Me.txtFaceWidthg.TabIndex = 92
        Me.txtFaceWidthg.TabStop = False
        '
        'txtNumTeethp
        '
        Me.txtNumTeethp.Location = New System.Drawing.Point(260, 246)
        Me.txtNumTeethp.Name = "txtNumTeethp"
        Me.txtNumTeethp.ReadOnly = True
        Me.txtNumTeethp.Size = New System.Drawing.Size(74, 20)
        Me.txtNumTeethp.TabIndex = 89
        Me.txtNumTeethp.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(34, 126)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "RPM"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(34, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = "T = Torque IN LBS"
        '
        'txtFaceWidthp
        '
        Me.txtFaceWidthp.Location = New System.Drawing.Point(260, 324)
        Me.txtFaceWidthp.Name = "txtFaceWidthp"
        Me.txtFaceWidthp.ReadOnly = True
        Me.txtFaceWidthp.Size = New System.Drawing.Size(74, 20)
        Me.txtFaceWidthp.TabIndex = 91
        Me.txtFaceWidthp.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(364, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "GEAR"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(272, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "PINION"
        '
        'txtRPMg
        '
        Me.txtRPMg.Location = New System.Drawing.Point(349, 123)
        Me.txtRPMg.Name = "txtRPMg"
        Me.txtRPMg.ReadOnly = True
        Me.txtRPMg.Size = New System.Drawing.Size(74, 20)
        Me.txtRPMg.TabIndex = 3
        Me.txtRPMg.TabStop = False
        '
        'txtTorqueg
        '
        Me.txtTorqueg.Location = New System.Drawing.Point(349, 45)
        Me.txtTorqueg.Name = "txtTorqueg"
        Me.txtTorqueg.ReadOnly = True
        Me.txtTorqueg.Size = New System.Drawing.Size(74, 20)
        Me.txtTorqueg.TabIndex = 1
        Me.txtTorqueg.TabStop = False
        '
        'txtRPMp
        '
        Me.txtRPMp.Location = New System.Drawing.Point(260, 123)
        Me.txtRPMp.Name = "txtRPMp"
        Me.txtRPMp.Size = New System.Drawing.Size(74, 20)
        Me.txtRPMp.TabIndex = 4
        '
        'lblOverUnderPins
        '
        Me.lblOverUnderPins.AutoSize = True
        Me.lblOverUnderPins.Location = New System.Drawing.Point(34, 249)
        Me.lblOverUnderPins.Name = "lblOverUnderPins"
        Me.lblOverUnderPins.Size = New System.Drawing.Size(87, 13)
        Me.lblOverUnderPins.TabIndex = 80
        Me.lblOverUnderPins.Text = "Number of Teeth"
        '
        'txtTorquep
        '
        Me.txtTorquep.Location = New System.Drawing.Point(260, 45)
        Me.txtTorquep.Name = "txtTorquep"
        Me.txtTorquep.Size = New System.Drawing.Size(74, 20)
        Me.txtTorquep.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(34, 44)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 13)
        Me.Label10.TabIndex = 144
        Me.Label10.Text = "Type of Loading"
        '
        'cboLoadingType
        '
        Me.cboLoadingType.FormattingEnabled = True
        Me.cboLoadingType.Location = New System.Drawing.Point(285, 41)
        Me.cboLoadingType.Name = "cboLoadingType"
        Me.cboLoadingType.Size = New System.Drawing.Size(163, 21)
        Me.cboLoadingType.TabIndex = 100
        Me.cboLoadingType.TabStop = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.Location = New System.Drawing.Point(359, 726)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(45, 35)
        Me.btnRefresh.TabIndex = 86
        Me.btnRefresh.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnRefresh, "Refresh, must be refreshed after any changes to the main screen.")
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'txtLoadPAg
        '
        Me.txtLoadPAg.Location = New System.Drawing.Point(374, 90)
        Me.txtLoadPAg.Name = "txtLoadPAg"
        Me.txtLoadPAg.ReadOnly = True
        Me.txtLoadPAg.Size = New System.Drawing.Size(74, 20)
        Me.txtLoadPAg.TabIndex = 102
        Me.txtLoadPAg.TabStop = False
        '
        'txtLoadPAp
        '
        Me.txtLoadPAp.Location = New System.Drawing.Point(285, 90)
        Me.txtLoadPAp.Name = "txtLoadPAp"
        Me.txtLoadPAp.ReadOnly = True
        Me.txtLoadPAp.Size = New System.Drawing.Size(74, 20)
        Me.txtLoadPAp.TabIndex = 101
        Me.txtLoadPAp.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(34, 93)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(135, 13)
        Me.Label21.TabIndex = 147
        Me.Label21.Text = "anL = Load Pressure Angle"
        '
        'txtJg
        '
        Me.txtJg.Location = New System.Drawing.Point(374, 376)
        Me.txtJg.Name = "txtJg"
        Me.txtJg.ReadOnly = True
        Me.txtJg.Size = New System.Drawing.Size(74, 20)
        Me.txtJg.TabIndex = 127
        Me.txtJg.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(34, 379)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(242, 13)
        Me.Label16.TabIndex = 128
        Me.Label16.Text = "J = Geometry Factor for Bending Strength"
        '
        'txtJp
        '
        Me.txtJp.Location = New System.Drawing.Point(285, 376)
        Me.txtJp.Name = "txtJp"
        Me.txtJp.ReadOnly = True
        Me.txtJp.Size = New System.Drawing.Size(74, 20)
        Me.txtJp.TabIndex = 126
        Me.txtJp.TabStop = False
        '
        'txtoFg
        '
        Me.txtoFg.Location = New System.Drawing.Point(374, 220)
        Me.txtoFg.Name = "txtoFg"
        Me.txtoFg.ReadOnly = True
        Me.txtoFg.Size = New System.Drawing.Size(74, 20)
        Me.txtoFg.TabIndex = 114
        Me.txtoFg.TabStop = False
        '
        'txtoFp
        '
        Me.txtoFp.Location = New System.Drawing.Point(285, 220)
        Me.txtoFp.Name = "txtoFp"
        Me.txtoFp.ReadOnly = True
        Me.txtoFp.Size = New System.Drawing.Size(74, 20)
        Me.txtoFp.TabIndex = 113
        Me.txtoFp.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(34, 223)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(169, 13)
        Me.Label15.TabIndex = 124
        Me.Label15.Text = "oF = Minimum Radius of Curvature"
        '
        'txtsFg
        '
        Me.txtsFg.Location = New System.Drawing.Point(374, 142)
        Me.txtsFg.Name = "txtsFg"
        Me.txtsFg.ReadOnly = True
        Me.txtsFg.Size = New System.Drawing.Size(74, 20)
        Me.txtsFg.TabIndex = 106
        Me.txtsFg.TabStop = False
        '
        'txtsFp
        '
        Me.txtsFp.Location = New System.Drawing.Point(285, 142)
        Me.txtsFp.Name = "txtsFp"
        Me.txtsFp.ReadOnly = True
        Me.txtsFp.Size = New System.Drawing.Size(74, 20)
        Me.txtsFp.TabIndex = 105
        Me.txtsFp.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(34, 145)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(195, 13)
        Me.Label14.TabIndex = 121
        Me.Label14.Text = "sF = Tooth Thickness at Critical Section"
        '
        'txthFg
        '
        Me.txthFg.Location = New System.Drawing.Point(374, 116)
        Me.txthFg.Name = "txthFg"
        Me.txthFg.ReadOnly = True
        Me.txthFg.Size = New System.Drawing.Size(74, 20)
        Me.txthFg.TabIndex = 104
        Me.txthFg.TabStop = False
        '
        'txthFp
        '
        Me.txthFp.Location = New System.Drawing.Point(285, 116)
        Me.txthFp.Name = "txthFp"
        Me.txthFp.ReadOnly = True
        Me.txthFp.Size = New System.Drawing.Size(74, 20)
        Me.txthFp.TabIndex = 103
        Me.txthFp.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(34, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(149, 13)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "hF = Height of Lewis Parabola"
        '
        'txtYg
        '
        Me.txtYg.Location = New System.Drawing.Point(374, 350)
        Me.txtYg.Name = "txtYg"
        Me.txtYg.ReadOnly = True
        Me.txtYg.Size = New System.Drawing.Size(74, 20)
        Me.txtYg.TabIndex = 5
        Me.txtYg.TabStop = False
        '
        'lblMOWOverUnderPinsMinimum
        '
        Me.lblMOWOverUnderPinsMinimum.AutoSize = True
        Me.lblMOWOverUnderPinsMinimum.Location = New System.Drawing.Point(34, 353)
        Me.lblMOWOverUnderPinsMinimum.Name = "lblMOWOverUnderPinsMinimum"
        Me.lblMOWOverUnderPinsMinimum.Size = New System.Drawing.Size(171, 13)
        Me.lblMOWOverUnderPinsMinimum.TabIndex = 82
        Me.lblMOWOverUnderPinsMinimum.Text = "Y = Tooth Form Factor (calculated)"
        '
        'txtYp
        '
        Me.txtYp.Location = New System.Drawing.Point(285, 350)
        Me.txtYp.Name = "txtYp"
        Me.txtYp.ReadOnly = True
        Me.txtYp.Size = New System.Drawing.Size(74, 20)
        Me.txtYp.TabIndex = 4
        Me.txtYp.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.AssyPosition)
        Me.TabControl1.Controls.Add(Me.Beam)
        Me.TabControl1.Controls.Add(Me.Bending)
        Me.TabControl1.Controls.Add(Me.Pitting)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 24)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(560, 696)
        Me.TabControl1.TabIndex = 2
        '
        'Beam
        '
        Me.Beam.Controls.Add(Me.boxMeasurementBetweenPins)
        Me.Beam.Location = New System.Drawing.Point(4, 22)
        Me.Beam.Name = "Beam"
        Me.Beam.Padding = New System.Windows.Forms.Padding(3)
        Me.Beam.Size = New System.Drawing.Size(552, 670)
        Me.Beam.TabIndex = 0
        Me.Beam.Text = "Loading"
        Me.Beam.UseVisualStyleBackColor = True
        '
        'Bending
        '
        Me.Bending.Controls.Add(Me.GroupBox2)
        Me.Bending.Location = New System.Drawing.Point(4, 22)
        Me.Bending.Name = "Bending"
        Me.Bending.Size = New System.Drawing.Size(552, 670)
        Me.Bending.TabIndex = 2
        Me.Bending.Text = "Bending Strength"
        Me.Bending.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCVp)
        Me.GroupBox2.Controls.Add(Me.Label51)
        Me.GroupBox2.Controls.Add(Me.txtCVg)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.cboLoadingType)
        Me.GroupBox2.Controls.Add(Me.Label49)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtmFp)
        Me.GroupBox2.Controls.Add(Me.txtmFg)
        Me.GroupBox2.Controls.Add(Me.Label48)
        Me.GroupBox2.Controls.Add(Me.txtmNp)
        Me.GroupBox2.Controls.Add(Me.txtmNg)
        Me.GroupBox2.Controls.Add(Me.Label47)
        Me.GroupBox2.Controls.Add(Me.txtKpsip)
        Me.GroupBox2.Controls.Add(Me.txtKpsig)
        Me.GroupBox2.Controls.Add(Me.Label46)
        Me.GroupBox2.Controls.Add(Me.txtChp)
        Me.GroupBox2.Controls.Add(Me.txtChg)
        Me.GroupBox2.Controls.Add(Me.Label44)
        Me.GroupBox2.Controls.Add(Me.Label45)
        Me.GroupBox2.Controls.Add(Me.Label43)
        Me.GroupBox2.Controls.Add(Me.txtStressCorrectionFactorp)
        Me.GroupBox2.Controls.Add(Me.txtStressCorrectionFactorg)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.txtLoadPAg)
        Me.GroupBox2.Controls.Add(Me.txtYp)
        Me.GroupBox2.Controls.Add(Me.txtLoadPAp)
        Me.GroupBox2.Controls.Add(Me.lblMOWOverUnderPinsMinimum)
        Me.GroupBox2.Controls.Add(Me.txtYg)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txthFp)
        Me.GroupBox2.Controls.Add(Me.txthFg)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txtsFp)
        Me.GroupBox2.Controls.Add(Me.txtsFg)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txtoFp)
        Me.GroupBox2.Controls.Add(Me.txtoFg)
        Me.GroupBox2.Controls.Add(Me.txtJp)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.txtJg)
        Me.GroupBox2.Location = New System.Drawing.Point(30, 30)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(486, 628)
        Me.GroupBox2.TabIndex = 148
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Bending Strength Geometry"
        '
        'txtCVp
        '
        Me.txtCVp.Location = New System.Drawing.Point(285, 272)
        Me.txtCVp.Name = "txtCVp"
        Me.txtCVp.ReadOnly = True
        Me.txtCVp.Size = New System.Drawing.Size(74, 20)
        Me.txtCVp.TabIndex = 169
        Me.txtCVp.TabStop = False
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(34, 275)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(138, 13)
        Me.Label51.TabIndex = 171
        Me.Label51.Text = "CV = Helical Overlap Factor"
        '
        'txtCVg
        '
        Me.txtCVg.Location = New System.Drawing.Point(374, 272)
        Me.txtCVg.Name = "txtCVg"
        Me.txtCVg.ReadOnly = True
        Me.txtCVg.Size = New System.Drawing.Size(74, 20)
        Me.txtCVg.TabIndex = 170
        Me.txtCVg.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chbMinimumToothThickness)
        Me.GroupBox3.Controls.Add(Me.chkUseAlternativeSizingMethod)
        Me.GroupBox3.Controls.Add(Me.chkUseHobTip)
        Me.GroupBox3.Location = New System.Drawing.Point(81, 455)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(322, 138)
        Me.GroupBox3.TabIndex = 168
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Bending Strength Options"
        '
        'chbMinimumToothThickness
        '
        Me.chbMinimumToothThickness.AutoSize = True
        Me.chbMinimumToothThickness.Location = New System.Drawing.Point(56, 36)
        Me.chbMinimumToothThickness.Name = "chbMinimumToothThickness"
        Me.chbMinimumToothThickness.Size = New System.Drawing.Size(163, 17)
        Me.chbMinimumToothThickness.TabIndex = 125
        Me.chbMinimumToothThickness.Text = "Use minimum tooth thickness"
        Me.ToolTip1.SetToolTip(Me.chbMinimumToothThickness, "Use the minimum tooth thickness for calculations")
        Me.chbMinimumToothThickness.UseVisualStyleBackColor = True
        '
        'chkUseAlternativeSizingMethod
        '
        Me.chkUseAlternativeSizingMethod.AutoSize = True
        Me.chkUseAlternativeSizingMethod.Location = New System.Drawing.Point(56, 58)
        Me.chkUseAlternativeSizingMethod.Name = "chkUseAlternativeSizingMethod"
        Me.chkUseAlternativeSizingMethod.Size = New System.Drawing.Size(164, 17)
        Me.chkUseAlternativeSizingMethod.TabIndex = 126
        Me.chkUseAlternativeSizingMethod.Text = "Use alternative sizing method"
        Me.ToolTip1.SetToolTip(Me.chkUseAlternativeSizingMethod, "Use a different method for calculating the parabola")
        Me.chkUseAlternativeSizingMethod.UseVisualStyleBackColor = True
        '
        'chkUseHobTip
        '
        Me.chkUseHobTip.AutoSize = True
        Me.chkUseHobTip.Location = New System.Drawing.Point(56, 81)
        Me.chkUseHobTip.Name = "chkUseHobTip"
        Me.chkUseHobTip.Size = New System.Drawing.Size(177, 17)
        Me.chkUseHobTip.TabIndex = 127
        Me.chkUseHobTip.Text = "Use cutter tip as minimum radius"
        Me.ToolTip1.SetToolTip(Me.chkUseHobTip, "Rather than use the calculated minimum radius use hop tip as the minimum radius")
        Me.chkUseHobTip.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(34, 301)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(123, 13)
        Me.Label49.TabIndex = 167
        Me.Label49.Text = "mF = Axial Contact Ratio"
        '
        'txtmFp
        '
        Me.txtmFp.Location = New System.Drawing.Point(285, 298)
        Me.txtmFp.Name = "txtmFp"
        Me.txtmFp.ReadOnly = True
        Me.txtmFp.Size = New System.Drawing.Size(74, 20)
        Me.txtmFp.TabIndex = 165
        Me.txtmFp.TabStop = False
        '
        'txtmFg
        '
        Me.txtmFg.Location = New System.Drawing.Point(374, 298)
        Me.txtmFg.Name = "txtmFg"
        Me.txtmFg.ReadOnly = True
        Me.txtmFg.Size = New System.Drawing.Size(74, 20)
        Me.txtmFg.TabIndex = 166
        Me.txtmFg.TabStop = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(34, 249)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(131, 13)
        Me.Label48.TabIndex = 164
        Me.Label48.Text = "mN = Load Sharing Factor"
        '
        'txtmNp
        '
        Me.txtmNp.Location = New System.Drawing.Point(285, 246)
        Me.txtmNp.Name = "txtmNp"
        Me.txtmNp.ReadOnly = True
        Me.txtmNp.Size = New System.Drawing.Size(74, 20)
        Me.txtmNp.TabIndex = 162
        Me.txtmNp.TabStop = False
        '
        'txtmNg
        '
        Me.txtmNg.Location = New System.Drawing.Point(374, 246)
        Me.txtmNg.Name = "txtmNg"
        Me.txtmNg.ReadOnly = True
        Me.txtmNg.Size = New System.Drawing.Size(74, 20)
        Me.txtmNg.TabIndex = 163
        Me.txtmNg.TabStop = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(35, 197)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(122, 13)
        Me.Label47.TabIndex = 161
        Me.Label47.Text = "Kpsi - Helix Angle Factor"
        '
        'txtKpsip
        '
        Me.txtKpsip.Location = New System.Drawing.Point(285, 194)
        Me.txtKpsip.Name = "txtKpsip"
        Me.txtKpsip.ReadOnly = True
        Me.txtKpsip.Size = New System.Drawing.Size(74, 20)
        Me.txtKpsip.TabIndex = 111
        Me.txtKpsip.TabStop = False
        '
        'txtKpsig
        '
        Me.txtKpsig.Location = New System.Drawing.Point(374, 194)
        Me.txtKpsig.Name = "txtKpsig"
        Me.txtKpsig.ReadOnly = True
        Me.txtKpsig.Size = New System.Drawing.Size(74, 20)
        Me.txtKpsig.TabIndex = 112
        Me.txtKpsig.TabStop = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(34, 171)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(97, 13)
        Me.Label46.TabIndex = 158
        Me.Label46.Text = "Ch = Helical Factor"
        '
        'txtChp
        '
        Me.txtChp.Location = New System.Drawing.Point(285, 168)
        Me.txtChp.Name = "txtChp"
        Me.txtChp.ReadOnly = True
        Me.txtChp.Size = New System.Drawing.Size(74, 20)
        Me.txtChp.TabIndex = 109
        Me.txtChp.TabStop = False
        '
        'txtChg
        '
        Me.txtChg.Location = New System.Drawing.Point(374, 168)
        Me.txtChg.Name = "txtChg"
        Me.txtChg.ReadOnly = True
        Me.txtChg.Size = New System.Drawing.Size(74, 20)
        Me.txtChg.TabIndex = 110
        Me.txtChg.TabStop = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(391, 74)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(37, 13)
        Me.Label44.TabIndex = 155
        Me.Label44.Text = "GEAR"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(299, 74)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(44, 13)
        Me.Label45.TabIndex = 154
        Me.Label45.Text = "PINION"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(34, 327)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(142, 13)
        Me.Label43.TabIndex = 151
        Me.Label43.Text = "Kf = Stress Correction Factor"
        '
        'txtStressCorrectionFactorp
        '
        Me.txtStressCorrectionFactorp.Location = New System.Drawing.Point(285, 324)
        Me.txtStressCorrectionFactorp.Name = "txtStressCorrectionFactorp"
        Me.txtStressCorrectionFactorp.ReadOnly = True
        Me.txtStressCorrectionFactorp.Size = New System.Drawing.Size(74, 20)
        Me.txtStressCorrectionFactorp.TabIndex = 149
        Me.txtStressCorrectionFactorp.TabStop = False
        '
        'txtStressCorrectionFactorg
        '
        Me.txtStressCorrectionFactorg.Location = New System.Drawing.Point(374, 324)
        Me.txtStressCorrectionFactorg.Name = "txtStressCorrectionFactorg"
        Me.txtStressCorrectionFactorg.ReadOnly = True
        Me.txtStressCorrectionFactorg.Size = New System.Drawing.Size(74, 20)
        Me.txtStressCorrectionFactorg.TabIndex = 150
        Me.txtStressCorrectionFactorg.TabStop = False
        '
        'Pitting
        '
        Me.Pitting.Controls.Add(Me.GroupBox1)
        Me.Pitting.Location = New System.Drawing.Point(4, 22)
        Me.Pitting.Name = "Pitting"
        Me.Pitting.Padding = New System.Windows.Forms.Padding(3)
        Me.Pitting.Size = New System.Drawing.Size(552, 670)
        Me.Pitting.TabIndex = 1
        Me.Pitting.Text = "Pitting Resistance"
        Me.Pitting.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.txtEg)
        Me.GroupBox1.Controls.Add(Me.txtEp)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.txtug)
        Me.GroupBox1.Controls.Add(Me.txtup)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.txtCG)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.txtK)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.txtKR)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.txtKT)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.txtSH)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.txtCH)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.txtZN)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.txtPSIAllowable_sac)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.txtF)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.txtCf)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.txtKm)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.txtKs)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.txtKv)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.txtKo)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.txtWt)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.txtCp)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.txtPSIActual)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.txtKac)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.txtI)
        Me.GroupBox1.Location = New System.Drawing.Point(30, 30)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(486, 628)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pitting Resistance of Gear Set - for metallic spur gears (1500 FPM max for this f" &
    "ormula)"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(36, 75)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(142, 13)
        Me.Label42.TabIndex = 184
        Me.Label42.Text = "E = Modulus of Elasticity PSI"
        '
        'txtEg
        '
        Me.txtEg.Location = New System.Drawing.Point(351, 72)
        Me.txtEg.Name = "txtEg"
        Me.txtEg.Size = New System.Drawing.Size(74, 20)
        Me.txtEg.TabIndex = 4
        Me.txtEg.TabStop = False
        '
        'txtEp
        '
        Me.txtEp.Location = New System.Drawing.Point(262, 72)
        Me.txtEp.Name = "txtEp"
        Me.txtEp.Size = New System.Drawing.Size(74, 20)
        Me.txtEp.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(36, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(97, 13)
        Me.Label6.TabIndex = 181
        Me.Label6.Text = "u = Poisson's Ratio"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(366, 30)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(37, 13)
        Me.Label32.TabIndex = 180
        Me.Label32.Text = "GEAR"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(274, 30)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(44, 13)
        Me.Label41.TabIndex = 179
        Me.Label41.Text = "PINION"
        '
        'txtug
        '
        Me.txtug.Location = New System.Drawing.Point(351, 46)
        Me.txtug.Name = "txtug"
        Me.txtug.Size = New System.Drawing.Size(74, 20)
        Me.txtug.TabIndex = 2
        Me.txtug.TabStop = False
        '
        'txtup
        '
        Me.txtup.Location = New System.Drawing.Point(262, 46)
        Me.txtup.Name = "txtup"
        Me.txtup.Size = New System.Drawing.Size(74, 20)
        Me.txtup.TabIndex = 1
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(36, 450)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(118, 13)
        Me.Label40.TabIndex = 176
        Me.Label40.Text = "CG = Gear Ratio Factor"
        '
        'txtCG
        '
        Me.txtCG.Location = New System.Drawing.Point(298, 447)
        Me.txtCG.Name = "txtCG"
        Me.txtCG.ReadOnly = True
        Me.txtCG.Size = New System.Drawing.Size(74, 20)
        Me.txtCG.TabIndex = 18
        Me.txtCG.TabStop = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(36, 424)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(143, 13)
        Me.Label39.TabIndex = 174
        Me.Label39.Text = "K = Contact Load Factor PSI"
        '
        'txtK
        '
        Me.txtK.Location = New System.Drawing.Point(298, 421)
        Me.txtK.Name = "txtK"
        Me.txtK.ReadOnly = True
        Me.txtK.Size = New System.Drawing.Size(74, 20)
        Me.txtK.TabIndex = 17
        Me.txtK.TabStop = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(36, 398)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(111, 13)
        Me.Label38.TabIndex = 172
        Me.Label38.Text = "KR = Reliability Factor"
        '
        'txtKR
        '
        Me.txtKR.Location = New System.Drawing.Point(298, 395)
        Me.txtKR.Name = "txtKR"
        Me.txtKR.Size = New System.Drawing.Size(74, 20)
        Me.txtKR.TabIndex = 16
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(36, 372)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(126, 13)
        Me.Label37.TabIndex = 170
        Me.Label37.Text = "KT = Temperature Factor"
        '
        'txtKT
        '
        Me.txtKT.Location = New System.Drawing.Point(298, 369)
        Me.txtKT.Name = "txtKT"
        Me.txtKT.Size = New System.Drawing.Size(74, 20)
        Me.txtKT.TabIndex = 15
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(36, 346)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(97, 13)
        Me.Label36.TabIndex = 168
        Me.Label36.Text = "SH = Safety Factor"
        '
        'txtSH
        '
        Me.txtSH.Location = New System.Drawing.Point(298, 343)
        Me.txtSH.Name = "txtSH"
        Me.txtSH.Size = New System.Drawing.Size(74, 20)
        Me.txtSH.TabIndex = 14
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(36, 320)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(140, 13)
        Me.Label35.TabIndex = 166
        Me.Label35.Text = "CH = Hardness Ratio Factor"
        '
        'txtCH
        '
        Me.txtCH.Location = New System.Drawing.Point(298, 317)
        Me.txtCH.Name = "txtCH"
        Me.txtCH.Size = New System.Drawing.Size(74, 20)
        Me.txtCH.TabIndex = 13
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(36, 294)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(125, 13)
        Me.Label34.TabIndex = 164
        Me.Label34.Text = "ZN = Stress Cycle Factor"
        '
        'txtZN
        '
        Me.txtZN.Location = New System.Drawing.Point(298, 291)
        Me.txtZN.Name = "txtZN"
        Me.txtZN.Size = New System.Drawing.Size(74, 20)
        Me.txtZN.TabIndex = 12
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(36, 577)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(176, 13)
        Me.Label33.TabIndex = 162
        Me.Label33.Text = "sac = Allowable Contact Stress, PSI"
        '
        'txtPSIAllowable_sac
        '
        Me.txtPSIAllowable_sac.Location = New System.Drawing.Point(298, 577)
        Me.txtPSIAllowable_sac.Name = "txtPSIAllowable_sac"
        Me.txtPSIAllowable_sac.Size = New System.Drawing.Size(74, 20)
        Me.txtPSIAllowable_sac.TabIndex = 22
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(36, 476)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(194, 13)
        Me.Label31.TabIndex = 158
        Me.Label31.Text = "Lmin, Face Width of Narrowest Member"
        '
        'txtF
        '
        Me.txtF.Location = New System.Drawing.Point(298, 473)
        Me.txtF.Name = "txtF"
        Me.txtF.ReadOnly = True
        Me.txtF.Size = New System.Drawing.Size(74, 20)
        Me.txtF.TabIndex = 19
        Me.txtF.TabStop = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(36, 268)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(146, 13)
        Me.Label30.TabIndex = 156
        Me.Label30.Text = "Cf = Surface Condition Factor"
        '
        'txtCf
        '
        Me.txtCf.Location = New System.Drawing.Point(298, 265)
        Me.txtCf.Name = "txtCf"
        Me.txtCf.Size = New System.Drawing.Size(74, 20)
        Me.txtCf.TabIndex = 11
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(36, 242)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(146, 13)
        Me.Label29.TabIndex = 154
        Me.Label29.Text = "Km = Load Distribution Factor"
        '
        'txtKm
        '
        Me.txtKm.Location = New System.Drawing.Point(298, 239)
        Me.txtKm.Name = "txtKm"
        Me.txtKm.Size = New System.Drawing.Size(74, 20)
        Me.txtKm.TabIndex = 10
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(36, 216)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(84, 13)
        Me.Label28.TabIndex = 152
        Me.Label28.Text = "Ks = Size Factor"
        '
        'txtKs
        '
        Me.txtKs.Location = New System.Drawing.Point(298, 213)
        Me.txtKs.Name = "txtKs"
        Me.txtKs.Size = New System.Drawing.Size(74, 20)
        Me.txtKs.TabIndex = 9
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(36, 190)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(106, 13)
        Me.Label27.TabIndex = 150
        Me.Label27.Text = "Kv = Dynamic Factor"
        '
        'txtKv
        '
        Me.txtKv.Location = New System.Drawing.Point(298, 187)
        Me.txtKv.Name = "txtKv"
        Me.txtKv.Size = New System.Drawing.Size(74, 20)
        Me.txtKv.TabIndex = 8
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(36, 164)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(108, 13)
        Me.Label26.TabIndex = 148
        Me.Label26.Text = "Ko = Overload Factor"
        '
        'txtKo
        '
        Me.txtKo.Location = New System.Drawing.Point(298, 161)
        Me.txtKo.Name = "txtKo"
        Me.txtKo.Size = New System.Drawing.Size(74, 20)
        Me.txtKo.TabIndex = 7
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(36, 138)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(187, 13)
        Me.Label25.TabIndex = 146
        Me.Label25.Text = "Wt = Transmitted Tangential Load, LB"
        '
        'txtWt
        '
        Me.txtWt.Location = New System.Drawing.Point(298, 135)
        Me.txtWt.Name = "txtWt"
        Me.txtWt.ReadOnly = True
        Me.txtWt.Size = New System.Drawing.Size(74, 20)
        Me.txtWt.TabIndex = 6
        Me.txtWt.TabStop = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(36, 112)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(116, 13)
        Me.Label24.TabIndex = 144
        Me.Label24.Text = "Cp = Elastic Coefficient"
        '
        'txtCp
        '
        Me.txtCp.Location = New System.Drawing.Point(298, 109)
        Me.txtCp.Name = "txtCp"
        Me.txtCp.ReadOnly = True
        Me.txtCp.Size = New System.Drawing.Size(74, 20)
        Me.txtCp.TabIndex = 5
        Me.txtCp.TabStop = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(36, 554)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(182, 13)
        Me.Label22.TabIndex = 141
        Me.Label22.Text = "cs = Contact Stress PSI Actual"
        '
        'txtPSIActual
        '
        Me.txtPSIActual.Location = New System.Drawing.Point(298, 551)
        Me.txtPSIActual.Name = "txtPSIActual"
        Me.txtPSIActual.ReadOnly = True
        Me.txtPSIActual.Size = New System.Drawing.Size(74, 20)
        Me.txtPSIActual.TabIndex = 21
        Me.txtPSIActual.TabStop = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(36, 528)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(242, 13)
        Me.Label23.TabIndex = 139
        Me.Label23.Text = "Kac = Allowable Contact Load Factor PSI"
        '
        'txtKac
        '
        Me.txtKac.Location = New System.Drawing.Point(298, 525)
        Me.txtKac.Name = "txtKac"
        Me.txtKac.ReadOnly = True
        Me.txtKac.Size = New System.Drawing.Size(74, 20)
        Me.txtKac.TabIndex = 20
        Me.txtKac.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(36, 502)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(203, 13)
        Me.Label17.TabIndex = 132
        Me.Label17.Text = "I = Geometry Factor for Pitting Resistance"
        '
        'txtI
        '
        Me.txtI.Location = New System.Drawing.Point(298, 499)
        Me.txtI.Name = "txtI"
        Me.txtI.ReadOnly = True
        Me.txtI.Size = New System.Drawing.Size(74, 20)
        Me.txtI.TabIndex = 20
        Me.txtI.TabStop = False
        '
        'ckbShowParabolic
        '
        Me.ckbShowParabolic.AutoSize = True
        Me.ckbShowParabolic.Checked = True
        Me.ckbShowParabolic.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbShowParabolic.Location = New System.Drawing.Point(216, 736)
        Me.ckbShowParabolic.Name = "ckbShowParabolic"
        Me.ckbShowParabolic.Size = New System.Drawing.Size(98, 17)
        Me.ckbShowParabolic.TabIndex = 151
        Me.ckbShowParabolic.TabStop = False
        Me.ckbShowParabolic.Text = "Show Parabola"
        Me.ckbShowParabolic.UseVisualStyleBackColor = True
        '
        'btnClipboard
        '
        Me.btnClipboard.Image = CType(resources.GetObject("btnClipboard.Image"), System.Drawing.Image)
        Me.btnClipboard.Location = New System.Drawing.Point(417, 726)
        Me.btnClipboard.Margin = New System.Windows.Forms.Padding(10)
        Me.btnClipboard.Name = "btnClipboard"
        Me.btnClipboard.Size = New System.Drawing.Size(45, 35)
        Me.btnClipboard.TabIndex = 150
        Me.btnClipboard.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnClipboard, "Copy the Sizing window to clipboard")
        Me.btnClipboard.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.Location = New System.Drawing.Point(475, 726)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(45, 35)
        Me.btnClose.TabIndex = 149
        Me.ToolTip1.SetToolTip(Me.btnClose, "Close the Sizing window")
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(560, 24)
        Me.MenuStrip1.TabIndex = 152
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsCreateDataSheet})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'mnuToolsCreateDataSheet
        '
        Me.mnuToolsCreateDataSheet.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsDataExcellFile, Me.mnuToolsDataTextFile, Me.mnuToolsDataCSV})
        Me.mnuToolsCreateDataSheet.Name = "mnuToolsCreateDataSheet"
        Me.mnuToolsCreateDataSheet.Size = New System.Drawing.Size(167, 22)
        Me.mnuToolsCreateDataSheet.Text = "Create Data Sheet"
        '
        'mnuToolsDataExcellFile
        '
        Me.mnuToolsDataExcellFile.Name = "mnuToolsDataExcellFile"
        Me.mnuToolsDataExcellFile.Size = New System.Drawing.Size(261, 22)
        Me.mnuToolsDataExcellFile.Text = "Excel File"
        '
        'mnuToolsDataTextFile
        '
        Me.mnuToolsDataTextFile.Name = "mnuToolsDataTextFile"
        Me.mnuToolsDataTextFile.Size = New System.Drawing.Size(261, 22)
        Me.mnuToolsDataTextFile.Text = "Text File"
        '
        'mnuToolsDataCSV
        '
        Me.mnuToolsDataCSV.Name = "mnuToolsDataCSV"
        Me.mnuToolsDataCSV.Size = New System.Drawing.Size(261, 22)
        Me.mnuToolsDataCSV.Text = "Comma Separated Values (CSV) File"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpPDF})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mnuHelpPDF
        '
        Me.mnuHelpPDF.Name = "mnuHelpPDF"
        Me.mnuHelpPDF.Size = New System.Drawing.Size(180, 22)
        Me.mnuHelpPDF.Text = "Sizing Manual (PDF)"
        '
        'AssyPosition
        '
        Me.AssyPosition.Controls.Add(Me.GroupBox4)
        Me.AssyPosition.Location = New System.Drawing.Point(4, 22)
        Me.AssyPosition.Name = "AssyPosition"
        Me.AssyPosition.Size = New System.Drawing.Size(552, 670)
        Me.AssyPosition.TabIndex = 3
        Me.AssyPosition.Text = "Assembly Position"
        Me.AssyPosition.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(29, 53)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(223, 13)
        Me.Label52.TabIndex = 0
        Me.Label52.Text = "Select an assembly possition with a gear mate"
        '
        'cboAssyPositions
        '
        Me.cboAssyPositions.FormattingEnabled = True
        Me.cboAssyPositions.Location = New System.Drawing.Point(32, 69)
        Me.cboAssyPositions.Name = "cboAssyPositions"
        Me.cboAssyPositions.Size = New System.Drawing.Size(284, 21)
        Me.cboAssyPositions.TabIndex = 1
        '
        'txtNumTeethg2
        '
        Me.txtNumTeethg2.Location = New System.Drawing.Point(342, 133)
        Me.txtNumTeethg2.Name = "txtNumTeethg2"
        Me.txtNumTeethg2.ReadOnly = True
        Me.txtNumTeethg2.Size = New System.Drawing.Size(74, 20)
        Me.txtNumTeethg2.TabIndex = 93
        Me.txtNumTeethg2.TabStop = False
        '
        'txtNumTeethp2
        '
        Me.txtNumTeethp2.Location = New System.Drawing.Point(253, 133)
        Me.txtNumTeethp2.Name = "txtNumTeethp2"
        Me.txtNumTeethp2.ReadOnly = True
        Me.txtNumTeethp2.Size = New System.Drawing.Size(74, 20)
        Me.txtNumTeethp2.TabIndex = 92
        Me.txtNumTeethp2.TabStop = False
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(27, 136)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(87, 13)
        Me.Label53.TabIndex = 91
        Me.Label53.Text = "Number of Teeth"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(27, 162)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(86, 13)
        Me.Label54.TabIndex = 107
        Me.Label54.Text = "Center Distance:"
        '
        'txtCenterDistance2
        '
        Me.txtCenterDistance2.Location = New System.Drawing.Point(253, 159)
        Me.txtCenterDistance2.Name = "txtCenterDistance2"
        Me.txtCenterDistance2.ReadOnly = True
        Me.txtCenterDistance2.Size = New System.Drawing.Size(163, 20)
        Me.txtCenterDistance2.TabIndex = 106
        Me.txtCenterDistance2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cboAssyPositions)
        Me.GroupBox4.Controls.Add(Me.Label54)
        Me.GroupBox4.Controls.Add(Me.Label52)
        Me.GroupBox4.Controls.Add(Me.txtCenterDistance2)
        Me.GroupBox4.Controls.Add(Me.Label53)
        Me.GroupBox4.Controls.Add(Me.txtNumTeethg2)
        Me.GroupBox4.Controls.Add(Me.txtNumTeethp2)
        Me.GroupBox4.Location = New System.Drawing.Point(24, 31)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(492, 256)
        Me.GroupBox4.TabIndex = 108
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Assembly Position"
        '
        'frmSizing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 773)
        Me.Controls.Add(Me.ckbShowParabolic)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnClipboard)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSizing"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "External Spur Sizing - Beta 1 - AGMA 908-B89 & 2001-D04"
        Me.boxMeasurementBetweenPins.ResumeLayout(False)
        Me.boxMeasurementBetweenPins.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.Beam.ResumeLayout(False)
        Me.Bending.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Pitting.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.AssyPosition.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
