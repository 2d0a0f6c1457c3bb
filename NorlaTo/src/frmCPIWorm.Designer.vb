<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCPIWorm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCPIWorm))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblGear1 = New System.Windows.Forms.Label()
        Me.lblPinion = New System.Windows.Forms.Label()
        Me.nudTeeth_wheel = New System.Windows.Forms.NumericUpDown()
        Me.cboHand_wheel = New System.Windows.Forms.ComboBox()
        Me.txtFaceWidth_wheel = New System.Windows.Forms.TextBox()
        Me.txtToothThickness_wheel = New System.Windows.Forms.TextBox()
        Me.txtBacklash_wheel = New System.Windows.Forms.TextBox()
        Me.txtFilletRadius_wheel = New System.Windows.Forms.TextBox()
        Me.txtLead_wheel = New System.Windows.Forms.TextBox()
        Me.txtWholeDepth_wheel = New System.Windows.Forms.TextBox()
        Me.txtAddendumModification_wheel = New System.Windows.Forms.TextBox()
        Me.txtAddModCoef_wheel = New System.Windows.Forms.TextBox()
        Me.txtDedendum_wheel = New System.Windows.Forms.TextBox()
        Me.txtAddendum_wheel = New System.Windows.Forms.TextBox()
        Me.txtOutsideDiameter_wheel = New System.Windows.Forms.TextBox()
        Me.txtPitchDiameter_wheel = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtDPn = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.nudTeeth_worm = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLeadAngle_worm = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLength_worm = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtToothThickness_worm = New System.Windows.Forms.TextBox()
        Me.txtBacklash_worm = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFilletRadius_worm = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLead_worm = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtWholeDepth_worm = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtPA = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtDedendum_worm = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtAddendum_worm = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtOutsideDiameter_worm = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtPitchDiameter_worm = New System.Windows.Forms.TextBox()
        Me.btnReload = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCopyToClipBoard = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.nudTeeth_wheel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTeeth_worm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.lblGear1)
        Me.Panel1.Controls.Add(Me.lblPinion)
        Me.Panel1.Controls.Add(Me.nudTeeth_wheel)
        Me.Panel1.Controls.Add(Me.cboHand_wheel)
        Me.Panel1.Controls.Add(Me.txtFaceWidth_wheel)
        Me.Panel1.Controls.Add(Me.txtToothThickness_wheel)
        Me.Panel1.Controls.Add(Me.txtBacklash_wheel)
        Me.Panel1.Controls.Add(Me.txtFilletRadius_wheel)
        Me.Panel1.Controls.Add(Me.txtLead_wheel)
        Me.Panel1.Controls.Add(Me.txtWholeDepth_wheel)
        Me.Panel1.Controls.Add(Me.txtAddendumModification_wheel)
        Me.Panel1.Controls.Add(Me.txtAddModCoef_wheel)
        Me.Panel1.Controls.Add(Me.txtDedendum_wheel)
        Me.Panel1.Controls.Add(Me.txtAddendum_wheel)
        Me.Panel1.Controls.Add(Me.txtOutsideDiameter_wheel)
        Me.Panel1.Controls.Add(Me.txtPitchDiameter_wheel)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.txtDPn)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.nudTeeth_worm)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtLeadAngle_worm)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtLength_worm)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtToothThickness_worm)
        Me.Panel1.Controls.Add(Me.txtBacklash_worm)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtFilletRadius_worm)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtLead_worm)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtWholeDepth_worm)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtPA)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.txtDedendum_worm)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.txtAddendum_worm)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.txtOutsideDiameter_worm)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.txtPitchDiameter_worm)
        Me.Panel1.Location = New System.Drawing.Point(10, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(391, 574)
        Me.Panel1.TabIndex = 39
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(11, 458)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(154, 13)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "Face width of wheel:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(4, 480)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(376, 13)
        Me.Label24.TabIndex = 67
        Me.Label24.Text = "---------------------------------------------------------------------------------------------------------------------------"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(4, 348)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(376, 13)
        Me.Label23.TabIndex = 66
        Me.Label23.Text = "---------------------------------------------------------------------------------------------------------------------------"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(4, 189)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(376, 13)
        Me.Label22.TabIndex = 65
        Me.Label22.Text = "---------------------------------------------------------------------------------------------------------------------------"
        '
        'lblGear1
        '
        Me.lblGear1.AutoSize = True
        Me.lblGear1.Location = New System.Drawing.Point(290, 12)
        Me.lblGear1.Name = "lblGear1"
        Me.lblGear1.Size = New System.Drawing.Size(76, 13)
        Me.lblGear1.TabIndex = 58
        Me.lblGear1.Text = "---- WHEEL ----"
        '
        'lblPinion
        '
        Me.lblPinion.AutoSize = True
        Me.lblPinion.Location = New System.Drawing.Point(183, 12)
        Me.lblPinion.Name = "lblPinion"
        Me.lblPinion.Size = New System.Drawing.Size(73, 13)
        Me.lblPinion.TabIndex = 57
        Me.lblPinion.Text = "---- WORM ----"
        '
        'nudTeeth_wheel
        '
        Me.nudTeeth_wheel.Location = New System.Drawing.Point(276, 34)
        Me.nudTeeth_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.nudTeeth_wheel.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudTeeth_wheel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTeeth_wheel.Name = "nudTeeth_wheel"
        Me.nudTeeth_wheel.Size = New System.Drawing.Size(97, 20)
        Me.nudTeeth_wheel.TabIndex = 1
        Me.nudTeeth_wheel.Value = New Decimal(New Integer() {28, 0, 0, 0})
        '
        'cboHand_wheel
        '
        Me.cboHand_wheel.FormattingEnabled = True
        Me.cboHand_wheel.ItemHeight = 13
        Me.cboHand_wheel.Items.AddRange(New Object() {"Right Hand", "Left Hand"})
        Me.cboHand_wheel.Location = New System.Drawing.Point(276, 139)
        Me.cboHand_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cboHand_wheel.Name = "cboHand_wheel"
        Me.cboHand_wheel.Size = New System.Drawing.Size(97, 21)
        Me.cboHand_wheel.TabIndex = 6
        Me.cboHand_wheel.Text = "Left Hand"
        '
        'txtFaceWidth_wheel
        '
        Me.txtFaceWidth_wheel.Location = New System.Drawing.Point(274, 451)
        Me.txtFaceWidth_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtFaceWidth_wheel.Name = "txtFaceWidth_wheel"
        Me.txtFaceWidth_wheel.Size = New System.Drawing.Size(97, 20)
        Me.txtFaceWidth_wheel.TabIndex = 17
        '
        'txtToothThickness_wheel
        '
        Me.txtToothThickness_wheel.Location = New System.Drawing.Point(274, 412)
        Me.txtToothThickness_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtToothThickness_wheel.Name = "txtToothThickness_wheel"
        Me.txtToothThickness_wheel.ReadOnly = True
        Me.txtToothThickness_wheel.Size = New System.Drawing.Size(97, 20)
        Me.txtToothThickness_wheel.TabIndex = 53
        Me.txtToothThickness_wheel.TabStop = False
        '
        'txtBacklash_wheel
        '
        Me.txtBacklash_wheel.Location = New System.Drawing.Point(274, 391)
        Me.txtBacklash_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtBacklash_wheel.Name = "txtBacklash_wheel"
        Me.txtBacklash_wheel.Size = New System.Drawing.Size(97, 20)
        Me.txtBacklash_wheel.TabIndex = 15
        '
        'txtFilletRadius_wheel
        '
        Me.txtFilletRadius_wheel.Location = New System.Drawing.Point(274, 370)
        Me.txtFilletRadius_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtFilletRadius_wheel.Name = "txtFilletRadius_wheel"
        Me.txtFilletRadius_wheel.ReadOnly = True
        Me.txtFilletRadius_wheel.Size = New System.Drawing.Size(97, 20)
        Me.txtFilletRadius_wheel.TabIndex = 51
        Me.txtFilletRadius_wheel.TabStop = False
        '
        'txtLead_wheel
        '
        Me.txtLead_wheel.Location = New System.Drawing.Point(276, 160)
        Me.txtLead_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtLead_wheel.Name = "txtLead_wheel"
        Me.txtLead_wheel.Size = New System.Drawing.Size(97, 20)
        Me.txtLead_wheel.TabIndex = 8
        '
        'txtWholeDepth_wheel
        '
        Me.txtWholeDepth_wheel.Location = New System.Drawing.Point(274, 328)
        Me.txtWholeDepth_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtWholeDepth_wheel.Name = "txtWholeDepth_wheel"
        Me.txtWholeDepth_wheel.ReadOnly = True
        Me.txtWholeDepth_wheel.Size = New System.Drawing.Size(97, 20)
        Me.txtWholeDepth_wheel.TabIndex = 56
        Me.txtWholeDepth_wheel.TabStop = False
        '
        'txtAddendumModification_wheel
        '
        Me.txtAddendumModification_wheel.Location = New System.Drawing.Point(274, 308)
        Me.txtAddendumModification_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAddendumModification_wheel.Name = "txtAddendumModification_wheel"
        Me.txtAddendumModification_wheel.Size = New System.Drawing.Size(97, 20)
        Me.txtAddendumModification_wheel.TabIndex = 13
        '
        'txtAddModCoef_wheel
        '
        Me.txtAddModCoef_wheel.Location = New System.Drawing.Point(274, 288)
        Me.txtAddModCoef_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAddModCoef_wheel.Name = "txtAddModCoef_wheel"
        Me.txtAddModCoef_wheel.Size = New System.Drawing.Size(97, 20)
        Me.txtAddModCoef_wheel.TabIndex = 12
        '
        'txtDedendum_wheel
        '
        Me.txtDedendum_wheel.Location = New System.Drawing.Point(274, 268)
        Me.txtDedendum_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtDedendum_wheel.Name = "txtDedendum_wheel"
        Me.txtDedendum_wheel.ReadOnly = True
        Me.txtDedendum_wheel.Size = New System.Drawing.Size(97, 20)
        Me.txtDedendum_wheel.TabIndex = 44
        Me.txtDedendum_wheel.TabStop = False
        '
        'txtAddendum_wheel
        '
        Me.txtAddendum_wheel.Location = New System.Drawing.Point(274, 248)
        Me.txtAddendum_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAddendum_wheel.Name = "txtAddendum_wheel"
        Me.txtAddendum_wheel.ReadOnly = True
        Me.txtAddendum_wheel.Size = New System.Drawing.Size(97, 20)
        Me.txtAddendum_wheel.TabIndex = 43
        Me.txtAddendum_wheel.TabStop = False
        '
        'txtOutsideDiameter_wheel
        '
        Me.txtOutsideDiameter_wheel.Location = New System.Drawing.Point(274, 228)
        Me.txtOutsideDiameter_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtOutsideDiameter_wheel.Name = "txtOutsideDiameter_wheel"
        Me.txtOutsideDiameter_wheel.ReadOnly = True
        Me.txtOutsideDiameter_wheel.Size = New System.Drawing.Size(97, 20)
        Me.txtOutsideDiameter_wheel.TabIndex = 41
        Me.txtOutsideDiameter_wheel.TabStop = False
        '
        'txtPitchDiameter_wheel
        '
        Me.txtPitchDiameter_wheel.Location = New System.Drawing.Point(274, 208)
        Me.txtPitchDiameter_wheel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtPitchDiameter_wheel.Name = "txtPitchDiameter_wheel"
        Me.txtPitchDiameter_wheel.Size = New System.Drawing.Size(97, 20)
        Me.txtPitchDiameter_wheel.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 66)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Diametral pitch:"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(13, 142)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(154, 13)
        Me.Label19.TabIndex = 37
        Me.Label19.Text = "Direction:"
        '
        'txtDPn
        '
        Me.txtDPn.Location = New System.Drawing.Point(222, 63)
        Me.txtDPn.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtDPn.Name = "txtDPn"
        Me.txtDPn.Size = New System.Drawing.Size(97, 20)
        Me.txtDPn.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(13, 119)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(154, 13)
        Me.Label18.TabIndex = 36
        Me.Label18.Text = "Lead angle:"
        '
        'nudTeeth_worm
        '
        Me.nudTeeth_worm.Location = New System.Drawing.Point(173, 34)
        Me.nudTeeth_worm.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.nudTeeth_worm.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudTeeth_worm.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTeeth_worm.Name = "nudTeeth_worm"
        Me.nudTeeth_worm.Size = New System.Drawing.Size(97, 20)
        Me.nudTeeth_worm.TabIndex = 0
        Me.nudTeeth_worm.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Number of Threads / Teeth:"
        '
        'txtLeadAngle_worm
        '
        Me.txtLeadAngle_worm.Location = New System.Drawing.Point(173, 116)
        Me.txtLeadAngle_worm.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtLeadAngle_worm.Name = "txtLeadAngle_worm"
        Me.txtLeadAngle_worm.Size = New System.Drawing.Size(97, 20)
        Me.txtLeadAngle_worm.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(11, 215)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(154, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Pitch diameter:"
        '
        'txtLength_worm
        '
        Me.txtLength_worm.Location = New System.Drawing.Point(171, 433)
        Me.txtLength_worm.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtLength_worm.Name = "txtLength_worm"
        Me.txtLength_worm.Size = New System.Drawing.Size(97, 20)
        Me.txtLength_worm.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(11, 234)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(154, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Outside diameter:"
        '
        'txtToothThickness_worm
        '
        Me.txtToothThickness_worm.Location = New System.Drawing.Point(171, 412)
        Me.txtToothThickness_worm.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtToothThickness_worm.Name = "txtToothThickness_worm"
        Me.txtToothThickness_worm.ReadOnly = True
        Me.txtToothThickness_worm.Size = New System.Drawing.Size(97, 20)
        Me.txtToothThickness_worm.TabIndex = 16
        Me.txtToothThickness_worm.TabStop = False
        '
        'txtBacklash_worm
        '
        Me.txtBacklash_worm.Location = New System.Drawing.Point(171, 391)
        Me.txtBacklash_worm.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtBacklash_worm.Name = "txtBacklash_worm"
        Me.txtBacklash_worm.Size = New System.Drawing.Size(97, 20)
        Me.txtBacklash_worm.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(11, 253)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(154, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Addendum:"
        '
        'txtFilletRadius_worm
        '
        Me.txtFilletRadius_worm.Location = New System.Drawing.Point(171, 370)
        Me.txtFilletRadius_worm.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtFilletRadius_worm.Name = "txtFilletRadius_worm"
        Me.txtFilletRadius_worm.ReadOnly = True
        Me.txtFilletRadius_worm.Size = New System.Drawing.Size(97, 20)
        Me.txtFilletRadius_worm.TabIndex = 14
        Me.txtFilletRadius_worm.TabStop = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(11, 272)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(154, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Dedendum:"
        '
        'txtLead_worm
        '
        Me.txtLead_worm.Location = New System.Drawing.Point(173, 160)
        Me.txtLead_worm.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtLead_worm.Name = "txtLead_worm"
        Me.txtLead_worm.Size = New System.Drawing.Size(97, 20)
        Me.txtLead_worm.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(11, 291)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(154, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Add. mod. coef. (x):"
        '
        'txtWholeDepth_worm
        '
        Me.txtWholeDepth_worm.Location = New System.Drawing.Point(171, 328)
        Me.txtWholeDepth_worm.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtWholeDepth_worm.Name = "txtWholeDepth_worm"
        Me.txtWholeDepth_worm.ReadOnly = True
        Me.txtWholeDepth_worm.Size = New System.Drawing.Size(97, 20)
        Me.txtWholeDepth_worm.TabIndex = 28
        Me.txtWholeDepth_worm.TabStop = False
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(11, 310)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(154, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Addendum modification (x*m)"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(13, 91)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(154, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Pressure angle:"
        '
        'txtPA
        '
        Me.txtPA.Location = New System.Drawing.Point(222, 88)
        Me.txtPA.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtPA.Name = "txtPA"
        Me.txtPA.Size = New System.Drawing.Size(97, 20)
        Me.txtPA.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(11, 329)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(154, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Whole depth:"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(13, 163)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(154, 13)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Lead:"
        '
        'txtDedendum_worm
        '
        Me.txtDedendum_worm.Location = New System.Drawing.Point(171, 268)
        Me.txtDedendum_worm.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtDedendum_worm.Name = "txtDedendum_worm"
        Me.txtDedendum_worm.ReadOnly = True
        Me.txtDedendum_worm.Size = New System.Drawing.Size(97, 20)
        Me.txtDedendum_worm.TabIndex = 7
        Me.txtDedendum_worm.TabStop = False
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(11, 373)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(154, 13)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Fillet radius:"
        '
        'txtAddendum_worm
        '
        Me.txtAddendum_worm.Location = New System.Drawing.Point(171, 248)
        Me.txtAddendum_worm.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAddendum_worm.Name = "txtAddendum_worm"
        Me.txtAddendum_worm.ReadOnly = True
        Me.txtAddendum_worm.Size = New System.Drawing.Size(97, 20)
        Me.txtAddendum_worm.TabIndex = 6
        Me.txtAddendum_worm.TabStop = False
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(11, 394)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(154, 13)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Backlash:"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(11, 415)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(154, 13)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "Tooth thickness:"
        '
        'txtOutsideDiameter_worm
        '
        Me.txtOutsideDiameter_worm.Location = New System.Drawing.Point(171, 228)
        Me.txtOutsideDiameter_worm.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtOutsideDiameter_worm.Name = "txtOutsideDiameter_worm"
        Me.txtOutsideDiameter_worm.Size = New System.Drawing.Size(97, 20)
        Me.txtOutsideDiameter_worm.TabIndex = 11
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(11, 436)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(154, 13)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "Length of worm:"
        '
        'txtPitchDiameter_worm
        '
        Me.txtPitchDiameter_worm.Location = New System.Drawing.Point(171, 208)
        Me.txtPitchDiameter_worm.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtPitchDiameter_worm.Name = "txtPitchDiameter_worm"
        Me.txtPitchDiameter_worm.Size = New System.Drawing.Size(97, 20)
        Me.txtPitchDiameter_worm.TabIndex = 9
        '
        'btnReload
        '
        Me.btnReload.Location = New System.Drawing.Point(145, 602)
        Me.btnReload.Name = "btnReload"
        Me.btnReload.Size = New System.Drawing.Size(103, 26)
        Me.btnReload.TabIndex = 40
        Me.btnReload.Text = "Reload"
        Me.btnReload.UseVisualStyleBackColor = True
        '
        'btnCopyToClipBoard
        '
        Me.btnCopyToClipBoard.BackColor = System.Drawing.Color.White
        Me.btnCopyToClipBoard.Image = CType(resources.GetObject("btnCopyToClipBoard.Image"), System.Drawing.Image)
        Me.btnCopyToClipBoard.Location = New System.Drawing.Point(331, 597)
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
        Me.btnPrint.Location = New System.Drawing.Point(364, 597)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(27, 31)
        Me.btnPrint.TabIndex = 41
        Me.btnPrint.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnPrint, "Print the deviation window.")
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'frmCPIWorm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 636)
        Me.Controls.Add(Me.btnCopyToClipBoard)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnReload)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmCPIWorm"
        Me.Text = "CPI-Worm Gear Set"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.nudTeeth_wheel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTeeth_worm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtDPn As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents nudTeeth_worm As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLeadAngle_worm As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLength_worm As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtToothThickness_worm As System.Windows.Forms.TextBox
    Friend WithEvents txtBacklash_worm As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFilletRadius_worm As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtLead_worm As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtWholeDepth_worm As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtPA As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtDedendum_worm As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtAddendum_worm As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtOutsideDiameter_worm As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtPitchDiameter_worm As System.Windows.Forms.TextBox
    Friend WithEvents btnReload As System.Windows.Forms.Button
    Friend WithEvents nudTeeth_wheel As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboHand_wheel As System.Windows.Forms.ComboBox
    Friend WithEvents txtFaceWidth_wheel As System.Windows.Forms.TextBox
    Friend WithEvents txtToothThickness_wheel As System.Windows.Forms.TextBox
    Friend WithEvents txtBacklash_wheel As System.Windows.Forms.TextBox
    Friend WithEvents txtLead_wheel As System.Windows.Forms.TextBox
    Friend WithEvents txtWholeDepth_wheel As System.Windows.Forms.TextBox
    Friend WithEvents txtAddendumModification_wheel As System.Windows.Forms.TextBox
    Friend WithEvents txtAddModCoef_wheel As System.Windows.Forms.TextBox
    Friend WithEvents txtDedendum_wheel As System.Windows.Forms.TextBox
    Friend WithEvents txtAddendum_wheel As System.Windows.Forms.TextBox
    Friend WithEvents txtOutsideDiameter_wheel As System.Windows.Forms.TextBox
    Friend WithEvents txtPitchDiameter_wheel As System.Windows.Forms.TextBox
    Friend WithEvents txtFilletRadius_wheel As System.Windows.Forms.TextBox
    Friend WithEvents lblGear1 As System.Windows.Forms.Label
    Friend WithEvents lblPinion As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnCopyToClipBoard As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
