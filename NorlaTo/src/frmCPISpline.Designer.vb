<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCPISpline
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCPISpline))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboManufacturingMethodDIN_SI = New System.Windows.Forms.ComboBox()
        Me.cboDeviationDIN_SE = New System.Windows.Forms.ComboBox()
        Me.cboDeviationDIN_SI = New System.Windows.Forms.ComboBox()
        Me.cboFitClassANSI_SE = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtPitchDiameter = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboToleranceClassANSI_SE = New System.Windows.Forms.ComboBox()
        Me.txtBaseDiameter = New System.Windows.Forms.TextBox()
        Me.cboToleranceClassANSI_SI = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboToleranceGradeDIN_SI = New System.Windows.Forms.TextBox()
        Me.cboToleranceGradeDIN_SE = New System.Windows.Forms.TextBox()
        Me.txtFitClassANSI_SI = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtAddendumModification_SE = New System.Windows.Forms.TextBox()
        Me.txtAddModCoef_SE = New System.Windows.Forms.TextBox()
        Me.txtMinorDiaMax_SE = New System.Windows.Forms.TextBox()
        Me.txtMinorDiaMax_SI = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtMinorDiaMin_SE = New System.Windows.Forms.TextBox()
        Me.txtMinorDiaMin_SI = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtMajorDiaMax_SE = New System.Windows.Forms.TextBox()
        Me.txtMajorDiaMax_SI = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtMajorDiaMin_SE = New System.Windows.Forms.TextBox()
        Me.txtMajorDiaMin_SI = New System.Windows.Forms.TextBox()
        Me.cboManufacturingMethodDIN_SE = New System.Windows.Forms.ComboBox()
        Me.cboRootandFit = New System.Windows.Forms.ComboBox()
        Me.cboStandard = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtModule = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblGear1 = New System.Windows.Forms.Label()
        Me.lblPinion = New System.Windows.Forms.Label()
        Me.nudTeeth = New System.Windows.Forms.NumericUpDown()
        Me.txtSpaceWidth_SI = New System.Windows.Forms.TextBox()
        Me.txtFilletRadius_SI = New System.Windows.Forms.TextBox()
        Me.txtAddendumModification_SI = New System.Windows.Forms.TextBox()
        Me.txtAddModCoef_SI = New System.Windows.Forms.TextBox()
        Me.txtDedendum_SI = New System.Windows.Forms.TextBox()
        Me.txtAddendum_SI = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDP = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtToothThickness_SE = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFilletRadius_SE = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtPA = New System.Windows.Forms.TextBox()
        Me.txtDedendum_SE = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtAddendum_SE = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnReload = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCopyToClipBoard = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.nudTeeth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cboManufacturingMethodDIN_SI)
        Me.Panel1.Controls.Add(Me.cboDeviationDIN_SE)
        Me.Panel1.Controls.Add(Me.cboDeviationDIN_SI)
        Me.Panel1.Controls.Add(Me.cboFitClassANSI_SE)
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.txtPitchDiameter)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cboToleranceClassANSI_SE)
        Me.Panel1.Controls.Add(Me.txtBaseDiameter)
        Me.Panel1.Controls.Add(Me.cboToleranceClassANSI_SI)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cboToleranceGradeDIN_SI)
        Me.Panel1.Controls.Add(Me.cboToleranceGradeDIN_SE)
        Me.Panel1.Controls.Add(Me.txtFitClassANSI_SI)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.txtAddendumModification_SE)
        Me.Panel1.Controls.Add(Me.txtAddModCoef_SE)
        Me.Panel1.Controls.Add(Me.txtMinorDiaMax_SE)
        Me.Panel1.Controls.Add(Me.txtMinorDiaMax_SI)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.txtMinorDiaMin_SE)
        Me.Panel1.Controls.Add(Me.txtMinorDiaMin_SI)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.txtMajorDiaMax_SE)
        Me.Panel1.Controls.Add(Me.txtMajorDiaMax_SI)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.txtMajorDiaMin_SE)
        Me.Panel1.Controls.Add(Me.txtMajorDiaMin_SI)
        Me.Panel1.Controls.Add(Me.cboManufacturingMethodDIN_SE)
        Me.Panel1.Controls.Add(Me.cboRootandFit)
        Me.Panel1.Controls.Add(Me.cboStandard)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.txtModule)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.lblGear1)
        Me.Panel1.Controls.Add(Me.lblPinion)
        Me.Panel1.Controls.Add(Me.nudTeeth)
        Me.Panel1.Controls.Add(Me.txtSpaceWidth_SI)
        Me.Panel1.Controls.Add(Me.txtFilletRadius_SI)
        Me.Panel1.Controls.Add(Me.txtAddendumModification_SI)
        Me.Panel1.Controls.Add(Me.txtAddModCoef_SI)
        Me.Panel1.Controls.Add(Me.txtDedendum_SI)
        Me.Panel1.Controls.Add(Me.txtAddendum_SI)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtDP)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtToothThickness_SE)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtFilletRadius_SE)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtPA)
        Me.Panel1.Controls.Add(Me.txtDedendum_SE)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.txtAddendum_SE)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Location = New System.Drawing.Point(10, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(391, 666)
        Me.Panel1.TabIndex = 39
        '
        'cboManufacturingMethodDIN_SI
        '
        Me.cboManufacturingMethodDIN_SI.FormattingEnabled = True
        Me.cboManufacturingMethodDIN_SI.Items.AddRange(New Object() {"Broaching", "Hobbing", "Shaping"})
        Me.cboManufacturingMethodDIN_SI.Location = New System.Drawing.Point(272, 62)
        Me.cboManufacturingMethodDIN_SI.Name = "cboManufacturingMethodDIN_SI"
        Me.cboManufacturingMethodDIN_SI.Size = New System.Drawing.Size(95, 21)
        Me.cboManufacturingMethodDIN_SI.TabIndex = 3
        '
        'cboDeviationDIN_SE
        '
        Me.cboDeviationDIN_SE.FormattingEnabled = True
        Me.cboDeviationDIN_SE.Items.AddRange(New Object() {"a", "b", "c", "d", "e", "f", "g", "h", "i", "k", "m", "n", "p", "r", "s", "t", "u", "v", "No_class", ""})
        Me.cboDeviationDIN_SE.Location = New System.Drawing.Point(172, 333)
        Me.cboDeviationDIN_SE.Name = "cboDeviationDIN_SE"
        Me.cboDeviationDIN_SE.Size = New System.Drawing.Size(95, 21)
        Me.cboDeviationDIN_SE.TabIndex = 14
        '
        'cboDeviationDIN_SI
        '
        Me.cboDeviationDIN_SI.FormattingEnabled = True
        Me.cboDeviationDIN_SI.Items.AddRange(New Object() {"M", "K", "J", "H", "G", "F", "No_class"})
        Me.cboDeviationDIN_SI.Location = New System.Drawing.Point(273, 333)
        Me.cboDeviationDIN_SI.Name = "cboDeviationDIN_SI"
        Me.cboDeviationDIN_SI.Size = New System.Drawing.Size(95, 21)
        Me.cboDeviationDIN_SI.TabIndex = 15
        '
        'cboFitClassANSI_SE
        '
        Me.cboFitClassANSI_SE.FormattingEnabled = True
        Me.cboFitClassANSI_SE.Items.AddRange(New Object() {"H_d", "H_e", "H_f", "H_h"})
        Me.cboFitClassANSI_SE.Location = New System.Drawing.Point(172, 286)
        Me.cboFitClassANSI_SE.Name = "cboFitClassANSI_SE"
        Me.cboFitClassANSI_SE.Size = New System.Drawing.Size(95, 21)
        Me.cboFitClassANSI_SE.TabIndex = 11
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(3, 357)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(376, 13)
        Me.Label28.TabIndex = 107
        Me.Label28.Text = "---------------------------------------------------------------------------------------------------------------------------"
        '
        'txtPitchDiameter
        '
        Me.txtPitchDiameter.Location = New System.Drawing.Point(219, 165)
        Me.txtPitchDiameter.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtPitchDiameter.Name = "txtPitchDiameter"
        Me.txtPitchDiameter.Size = New System.Drawing.Size(95, 20)
        Me.txtPitchDiameter.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(9, 168)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(154, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Pitch diameter:"
        '
        'cboToleranceClassANSI_SE
        '
        Me.cboToleranceClassANSI_SE.FormattingEnabled = True
        Me.cboToleranceClassANSI_SE.Items.AddRange(New Object() {"No_Class", "Class_4", "Class_5", "Class_6", "Class_7"})
        Me.cboToleranceClassANSI_SE.Location = New System.Drawing.Point(172, 262)
        Me.cboToleranceClassANSI_SE.Name = "cboToleranceClassANSI_SE"
        Me.cboToleranceClassANSI_SE.Size = New System.Drawing.Size(95, 21)
        Me.cboToleranceClassANSI_SE.TabIndex = 9
        '
        'txtBaseDiameter
        '
        Me.txtBaseDiameter.Location = New System.Drawing.Point(219, 185)
        Me.txtBaseDiameter.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtBaseDiameter.Name = "txtBaseDiameter"
        Me.txtBaseDiameter.ReadOnly = True
        Me.txtBaseDiameter.Size = New System.Drawing.Size(95, 20)
        Me.txtBaseDiameter.TabIndex = 99
        Me.txtBaseDiameter.TabStop = False
        '
        'cboToleranceClassANSI_SI
        '
        Me.cboToleranceClassANSI_SI.FormattingEnabled = True
        Me.cboToleranceClassANSI_SI.Items.AddRange(New Object() {"No_Class", "Class_4", "Class_5", "Class_6", "Class_7"})
        Me.cboToleranceClassANSI_SI.Location = New System.Drawing.Point(272, 262)
        Me.cboToleranceClassANSI_SI.Name = "cboToleranceClassANSI_SI"
        Me.cboToleranceClassANSI_SI.Size = New System.Drawing.Size(95, 21)
        Me.cboToleranceClassANSI_SI.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 188)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(154, 13)
        Me.Label4.TabIndex = 90
        Me.Label4.Text = "Base diameter:"
        '
        'cboToleranceGradeDIN_SI
        '
        Me.cboToleranceGradeDIN_SI.Location = New System.Drawing.Point(273, 310)
        Me.cboToleranceGradeDIN_SI.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cboToleranceGradeDIN_SI.Name = "cboToleranceGradeDIN_SI"
        Me.cboToleranceGradeDIN_SI.Size = New System.Drawing.Size(95, 20)
        Me.cboToleranceGradeDIN_SI.TabIndex = 13
        '
        'cboToleranceGradeDIN_SE
        '
        Me.cboToleranceGradeDIN_SE.Location = New System.Drawing.Point(172, 310)
        Me.cboToleranceGradeDIN_SE.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cboToleranceGradeDIN_SE.Name = "cboToleranceGradeDIN_SE"
        Me.cboToleranceGradeDIN_SE.Size = New System.Drawing.Size(95, 20)
        Me.cboToleranceGradeDIN_SE.TabIndex = 12
        '
        'txtFitClassANSI_SI
        '
        Me.txtFitClassANSI_SI.Location = New System.Drawing.Point(273, 286)
        Me.txtFitClassANSI_SI.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtFitClassANSI_SI.Name = "txtFitClassANSI_SI"
        Me.txtFitClassANSI_SI.ReadOnly = True
        Me.txtFitClassANSI_SI.Size = New System.Drawing.Size(95, 20)
        Me.txtFitClassANSI_SI.TabIndex = 100
        Me.txtFitClassANSI_SI.TabStop = False
        Me.txtFitClassANSI_SI.Text = "H"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(9, 336)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 13)
        Me.Label27.TabIndex = 96
        Me.Label27.Text = "Deviation, DIN:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(9, 313)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(113, 13)
        Me.Label17.TabIndex = 95
        Me.Label17.Text = "Tolerance grade, DIN:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 289)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 13)
        Me.Label15.TabIndex = 94
        Me.Label15.Text = "Fit class, ANSI:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 265)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 13)
        Me.Label5.TabIndex = 93
        Me.Label5.Text = "Tolerance class, ANSI:"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(9, 628)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(154, 13)
        Me.Label12.TabIndex = 92
        Me.Label12.Text = "Space width, basic:"
        '
        'txtAddendumModification_SE
        '
        Me.txtAddendumModification_SE.Location = New System.Drawing.Point(172, 541)
        Me.txtAddendumModification_SE.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAddendumModification_SE.Name = "txtAddendumModification_SE"
        Me.txtAddendumModification_SE.Size = New System.Drawing.Size(95, 20)
        Me.txtAddendumModification_SE.TabIndex = 30
        '
        'txtAddModCoef_SE
        '
        Me.txtAddModCoef_SE.Location = New System.Drawing.Point(172, 521)
        Me.txtAddModCoef_SE.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAddModCoef_SE.Name = "txtAddModCoef_SE"
        Me.txtAddModCoef_SE.Size = New System.Drawing.Size(95, 20)
        Me.txtAddModCoef_SE.TabIndex = 28
        '
        'txtMinorDiaMax_SE
        '
        Me.txtMinorDiaMax_SE.Location = New System.Drawing.Point(172, 439)
        Me.txtMinorDiaMax_SE.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtMinorDiaMax_SE.Name = "txtMinorDiaMax_SE"
        Me.txtMinorDiaMax_SE.Size = New System.Drawing.Size(95, 20)
        Me.txtMinorDiaMax_SE.TabIndex = 22
        '
        'txtMinorDiaMax_SI
        '
        Me.txtMinorDiaMax_SI.Location = New System.Drawing.Point(273, 439)
        Me.txtMinorDiaMax_SI.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtMinorDiaMax_SI.Name = "txtMinorDiaMax_SI"
        Me.txtMinorDiaMax_SI.Size = New System.Drawing.Size(95, 20)
        Me.txtMinorDiaMax_SI.TabIndex = 23
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(9, 442)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(154, 13)
        Me.Label26.TabIndex = 85
        Me.Label26.Text = "Minor diameter maximum:"
        '
        'txtMinorDiaMin_SE
        '
        Me.txtMinorDiaMin_SE.Location = New System.Drawing.Point(172, 419)
        Me.txtMinorDiaMin_SE.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtMinorDiaMin_SE.Name = "txtMinorDiaMin_SE"
        Me.txtMinorDiaMin_SE.Size = New System.Drawing.Size(95, 20)
        Me.txtMinorDiaMin_SE.TabIndex = 20
        '
        'txtMinorDiaMin_SI
        '
        Me.txtMinorDiaMin_SI.Location = New System.Drawing.Point(273, 419)
        Me.txtMinorDiaMin_SI.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtMinorDiaMin_SI.Name = "txtMinorDiaMin_SI"
        Me.txtMinorDiaMin_SI.Size = New System.Drawing.Size(95, 20)
        Me.txtMinorDiaMin_SI.TabIndex = 21
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(9, 422)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(154, 13)
        Me.Label19.TabIndex = 82
        Me.Label19.Text = "Minor diameter minimum:"
        '
        'txtMajorDiaMax_SE
        '
        Me.txtMajorDiaMax_SE.Location = New System.Drawing.Point(172, 399)
        Me.txtMajorDiaMax_SE.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtMajorDiaMax_SE.Name = "txtMajorDiaMax_SE"
        Me.txtMajorDiaMax_SE.Size = New System.Drawing.Size(95, 20)
        Me.txtMajorDiaMax_SE.TabIndex = 18
        '
        'txtMajorDiaMax_SI
        '
        Me.txtMajorDiaMax_SI.Location = New System.Drawing.Point(273, 399)
        Me.txtMajorDiaMax_SI.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtMajorDiaMax_SI.Name = "txtMajorDiaMax_SI"
        Me.txtMajorDiaMax_SI.Size = New System.Drawing.Size(95, 20)
        Me.txtMajorDiaMax_SI.TabIndex = 19
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(9, 402)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(154, 13)
        Me.Label13.TabIndex = 79
        Me.Label13.Text = "Major diameter maximum:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtMajorDiaMin_SE
        '
        Me.txtMajorDiaMin_SE.Location = New System.Drawing.Point(172, 379)
        Me.txtMajorDiaMin_SE.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtMajorDiaMin_SE.Name = "txtMajorDiaMin_SE"
        Me.txtMajorDiaMin_SE.Size = New System.Drawing.Size(95, 20)
        Me.txtMajorDiaMin_SE.TabIndex = 16
        '
        'txtMajorDiaMin_SI
        '
        Me.txtMajorDiaMin_SI.Location = New System.Drawing.Point(273, 379)
        Me.txtMajorDiaMin_SI.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtMajorDiaMin_SI.Name = "txtMajorDiaMin_SI"
        Me.txtMajorDiaMin_SI.Size = New System.Drawing.Size(95, 20)
        Me.txtMajorDiaMin_SI.TabIndex = 17
        '
        'cboManufacturingMethodDIN_SE
        '
        Me.cboManufacturingMethodDIN_SE.FormattingEnabled = True
        Me.cboManufacturingMethodDIN_SE.Items.AddRange(New Object() {"Broaching", "Hobbing", "Shaping", "Cold_Rolling"})
        Me.cboManufacturingMethodDIN_SE.Location = New System.Drawing.Point(172, 62)
        Me.cboManufacturingMethodDIN_SE.Name = "cboManufacturingMethodDIN_SE"
        Me.cboManufacturingMethodDIN_SE.Size = New System.Drawing.Size(95, 21)
        Me.cboManufacturingMethodDIN_SE.TabIndex = 2
        '
        'cboRootandFit
        '
        Me.cboRootandFit.FormattingEnabled = True
        Me.cboRootandFit.Items.AddRange(New Object() {"Fillet_Root_Side_Fit", "Flat_Root_Side_Fit", "Flat_Root_Major_Diameter_Fit", "SAE_Permanent", "SAE_To_Slide_No_Load", "SAE_To_Slide_Under_Load"})
        Me.cboRootandFit.Location = New System.Drawing.Point(172, 37)
        Me.cboRootandFit.Name = "cboRootandFit"
        Me.cboRootandFit.Size = New System.Drawing.Size(196, 21)
        Me.cboRootandFit.TabIndex = 1
        '
        'cboStandard
        '
        Me.cboStandard.FormattingEnabled = True
        Me.cboStandard.Items.AddRange(New Object() {"ANSI_Diametral_B92_1_1996", "ANSI_Module_B92_2M_1980_R1989", "DIN_5480", "JIS_B_1603", "SAE"})
        Me.cboStandard.Location = New System.Drawing.Point(172, 14)
        Me.cboStandard.Name = "cboStandard"
        Me.cboStandard.Size = New System.Drawing.Size(196, 21)
        Me.cboStandard.TabIndex = 0
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(9, 108)
        Me.Label25.Margin = New System.Windows.Forms.Padding(3)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(154, 13)
        Me.Label25.TabIndex = 72
        Me.Label25.Text = "Module:"
        '
        'txtModule
        '
        Me.txtModule.Location = New System.Drawing.Point(219, 105)
        Me.txtModule.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtModule.Name = "txtModule"
        Me.txtModule.Size = New System.Drawing.Size(95, 20)
        Me.txtModule.TabIndex = 5
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(9, 66)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(141, 13)
        Me.Label21.TabIndex = 71
        Me.Label21.Text = "Manufacturing method, DIN:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(9, 40)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(68, 13)
        Me.Label20.TabIndex = 70
        Me.Label20.Text = "Root and Fit:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 13)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "Standard:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(5, 587)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(376, 13)
        Me.Label24.TabIndex = 67
        Me.Label24.Text = "---------------------------------------------------------------------------------------------------------------------------"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(3, 459)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(376, 13)
        Me.Label23.TabIndex = 66
        Me.Label23.Text = "---------------------------------------------------------------------------------------------------------------------------"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(3, 215)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(376, 13)
        Me.Label22.TabIndex = 65
        Me.Label22.Text = "---------------------------------------------------------------------------------------------------------------------------"
        '
        'lblGear1
        '
        Me.lblGear1.AutoSize = True
        Me.lblGear1.Location = New System.Drawing.Point(269, 240)
        Me.lblGear1.Name = "lblGear1"
        Me.lblGear1.Size = New System.Drawing.Size(91, 13)
        Me.lblGear1.TabIndex = 58
        Me.lblGear1.Text = "---- INTERNAL ----"
        '
        'lblPinion
        '
        Me.lblPinion.AutoSize = True
        Me.lblPinion.Location = New System.Drawing.Point(169, 240)
        Me.lblPinion.Name = "lblPinion"
        Me.lblPinion.Size = New System.Drawing.Size(94, 13)
        Me.lblPinion.TabIndex = 57
        Me.lblPinion.Text = "---- EXTERNAL ----"
        '
        'nudTeeth
        '
        Me.nudTeeth.Location = New System.Drawing.Point(219, 125)
        Me.nudTeeth.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.nudTeeth.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudTeeth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTeeth.Name = "nudTeeth"
        Me.nudTeeth.Size = New System.Drawing.Size(95, 20)
        Me.nudTeeth.TabIndex = 6
        Me.nudTeeth.Value = New Decimal(New Integer() {16, 0, 0, 0})
        '
        'txtSpaceWidth_SI
        '
        Me.txtSpaceWidth_SI.Location = New System.Drawing.Point(273, 628)
        Me.txtSpaceWidth_SI.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtSpaceWidth_SI.Name = "txtSpaceWidth_SI"
        Me.txtSpaceWidth_SI.ReadOnly = True
        Me.txtSpaceWidth_SI.Size = New System.Drawing.Size(95, 20)
        Me.txtSpaceWidth_SI.TabIndex = 53
        Me.txtSpaceWidth_SI.TabStop = False
        '
        'txtFilletRadius_SI
        '
        Me.txtFilletRadius_SI.Location = New System.Drawing.Point(273, 561)
        Me.txtFilletRadius_SI.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtFilletRadius_SI.Name = "txtFilletRadius_SI"
        Me.txtFilletRadius_SI.ReadOnly = True
        Me.txtFilletRadius_SI.Size = New System.Drawing.Size(95, 20)
        Me.txtFilletRadius_SI.TabIndex = 51
        Me.txtFilletRadius_SI.TabStop = False
        '
        'txtAddendumModification_SI
        '
        Me.txtAddendumModification_SI.Location = New System.Drawing.Point(273, 541)
        Me.txtAddendumModification_SI.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAddendumModification_SI.Name = "txtAddendumModification_SI"
        Me.txtAddendumModification_SI.Size = New System.Drawing.Size(95, 20)
        Me.txtAddendumModification_SI.TabIndex = 31
        '
        'txtAddModCoef_SI
        '
        Me.txtAddModCoef_SI.Location = New System.Drawing.Point(273, 521)
        Me.txtAddModCoef_SI.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAddModCoef_SI.Name = "txtAddModCoef_SI"
        Me.txtAddModCoef_SI.Size = New System.Drawing.Size(95, 20)
        Me.txtAddModCoef_SI.TabIndex = 29
        '
        'txtDedendum_SI
        '
        Me.txtDedendum_SI.Location = New System.Drawing.Point(273, 501)
        Me.txtDedendum_SI.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtDedendum_SI.Name = "txtDedendum_SI"
        Me.txtDedendum_SI.Size = New System.Drawing.Size(95, 20)
        Me.txtDedendum_SI.TabIndex = 27
        '
        'txtAddendum_SI
        '
        Me.txtAddendum_SI.Location = New System.Drawing.Point(273, 481)
        Me.txtAddendum_SI.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAddendum_SI.Name = "txtAddendum_SI"
        Me.txtAddendum_SI.Size = New System.Drawing.Size(95, 20)
        Me.txtAddendum_SI.TabIndex = 25
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 89)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Diametral pitch:"
        '
        'txtDP
        '
        Me.txtDP.Location = New System.Drawing.Point(219, 86)
        Me.txtDP.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtDP.Name = "txtDP"
        Me.txtDP.Size = New System.Drawing.Size(95, 20)
        Me.txtDP.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(9, 382)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(154, 13)
        Me.Label18.TabIndex = 36
        Me.Label18.Text = "Major diameter minimum:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Number of teeth:"
        '
        'txtToothThickness_SE
        '
        Me.txtToothThickness_SE.Location = New System.Drawing.Point(172, 606)
        Me.txtToothThickness_SE.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtToothThickness_SE.Name = "txtToothThickness_SE"
        Me.txtToothThickness_SE.ReadOnly = True
        Me.txtToothThickness_SE.Size = New System.Drawing.Size(95, 20)
        Me.txtToothThickness_SE.TabIndex = 16
        Me.txtToothThickness_SE.TabStop = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(9, 484)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(154, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Addendum:"
        '
        'txtFilletRadius_SE
        '
        Me.txtFilletRadius_SE.Location = New System.Drawing.Point(172, 561)
        Me.txtFilletRadius_SE.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtFilletRadius_SE.Name = "txtFilletRadius_SE"
        Me.txtFilletRadius_SE.ReadOnly = True
        Me.txtFilletRadius_SE.Size = New System.Drawing.Size(95, 20)
        Me.txtFilletRadius_SE.TabIndex = 99
        Me.txtFilletRadius_SE.TabStop = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(9, 504)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(154, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Dedendum:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(9, 524)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(154, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Add. mod. coef. (x):"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(9, 544)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(154, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Addendum modification (x*m)"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(9, 148)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(154, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Pressure angle:"
        '
        'txtPA
        '
        Me.txtPA.Location = New System.Drawing.Point(219, 145)
        Me.txtPA.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtPA.Name = "txtPA"
        Me.txtPA.Size = New System.Drawing.Size(95, 20)
        Me.txtPA.TabIndex = 7
        '
        'txtDedendum_SE
        '
        Me.txtDedendum_SE.Location = New System.Drawing.Point(172, 501)
        Me.txtDedendum_SE.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtDedendum_SE.Name = "txtDedendum_SE"
        Me.txtDedendum_SE.Size = New System.Drawing.Size(95, 20)
        Me.txtDedendum_SE.TabIndex = 26
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(9, 564)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(154, 13)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Fillet radius:"
        '
        'txtAddendum_SE
        '
        Me.txtAddendum_SE.Location = New System.Drawing.Point(172, 481)
        Me.txtAddendum_SE.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAddendum_SE.Name = "txtAddendum_SE"
        Me.txtAddendum_SE.Size = New System.Drawing.Size(95, 20)
        Me.txtAddendum_SE.TabIndex = 24
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(9, 609)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(154, 13)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "Tooth thickness, basic:"
        '
        'btnReload
        '
        Me.btnReload.Location = New System.Drawing.Point(137, 694)
        Me.btnReload.Name = "btnReload"
        Me.btnReload.Size = New System.Drawing.Size(103, 26)
        Me.btnReload.TabIndex = 40
        Me.btnReload.TabStop = False
        Me.btnReload.Text = "Reload"
        Me.btnReload.UseVisualStyleBackColor = True
        '
        'btnCopyToClipBoard
        '
        Me.btnCopyToClipBoard.BackColor = System.Drawing.Color.White
        Me.btnCopyToClipBoard.Image = CType(resources.GetObject("btnCopyToClipBoard.Image"), System.Drawing.Image)
        Me.btnCopyToClipBoard.Location = New System.Drawing.Point(323, 689)
        Me.btnCopyToClipBoard.Name = "btnCopyToClipBoard"
        Me.btnCopyToClipBoard.Size = New System.Drawing.Size(27, 31)
        Me.btnCopyToClipBoard.TabIndex = 42
        Me.btnCopyToClipBoard.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnCopyToClipBoard, "Copy to Clipboard")
        Me.btnCopyToClipBoard.UseVisualStyleBackColor = False
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.Color.White
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.Location = New System.Drawing.Point(356, 689)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(27, 31)
        Me.btnPrint.TabIndex = 41
        Me.btnPrint.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnPrint, "Print the deviation window.")
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'frmCPISpline
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 731)
        Me.Controls.Add(Me.btnCopyToClipBoard)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnReload)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmCPISpline"
        Me.Text = "CPI-Spline Set"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.nudTeeth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDP As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtToothThickness_SE As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFilletRadius_SE As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtPA As System.Windows.Forms.TextBox
    Friend WithEvents txtDedendum_SE As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtAddendum_SE As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtPitchDiameter As System.Windows.Forms.TextBox
    Friend WithEvents btnReload As System.Windows.Forms.Button
    Friend WithEvents nudTeeth As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtSpaceWidth_SI As System.Windows.Forms.TextBox
    Friend WithEvents txtAddendumModification_SI As System.Windows.Forms.TextBox
    Friend WithEvents txtAddModCoef_SI As System.Windows.Forms.TextBox
    Friend WithEvents txtDedendum_SI As System.Windows.Forms.TextBox
    Friend WithEvents txtAddendum_SI As System.Windows.Forms.TextBox
    Friend WithEvents txtFilletRadius_SI As System.Windows.Forms.TextBox
    Friend WithEvents lblGear1 As System.Windows.Forms.Label
    Friend WithEvents lblPinion As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnCopyToClipBoard As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtModule As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtMinorDiaMax_SE As System.Windows.Forms.TextBox
    Friend WithEvents txtMinorDiaMax_SI As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtMinorDiaMin_SE As System.Windows.Forms.TextBox
    Friend WithEvents txtMinorDiaMin_SI As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtMajorDiaMax_SE As System.Windows.Forms.TextBox
    Friend WithEvents txtMajorDiaMax_SI As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtMajorDiaMin_SE As System.Windows.Forms.TextBox
    Friend WithEvents txtMajorDiaMin_SI As System.Windows.Forms.TextBox
    Friend WithEvents cboManufacturingMethodDIN_SE As System.Windows.Forms.ComboBox
    Friend WithEvents cboRootandFit As System.Windows.Forms.ComboBox
    Friend WithEvents cboStandard As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBaseDiameter As System.Windows.Forms.TextBox
    Friend WithEvents txtAddendumModification_SE As System.Windows.Forms.TextBox
    Friend WithEvents txtAddModCoef_SE As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboDeviationDIN_SE As System.Windows.Forms.ComboBox
    Friend WithEvents cboDeviationDIN_SI As System.Windows.Forms.ComboBox
    Friend WithEvents cboFitClassANSI_SE As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cboToleranceClassANSI_SE As System.Windows.Forms.ComboBox
    Friend WithEvents cboToleranceClassANSI_SI As System.Windows.Forms.ComboBox
    Friend WithEvents cboToleranceGradeDIN_SI As System.Windows.Forms.TextBox
    Friend WithEvents cboToleranceGradeDIN_SE As System.Windows.Forms.TextBox
    Friend WithEvents txtFitClassANSI_SI As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboManufacturingMethodDIN_SI As System.Windows.Forms.ComboBox
End Class
