<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSilentChain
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.cboChainPitch = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nupTeeth = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPitchDiameter = New System.Windows.Forms.TextBox()
        Me.txtOD = New System.Windows.Forms.TextBox()
        Me.txtMinorDiameter = New System.Windows.Forms.TextBox()
        Me.txtToothThickness = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPin = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtOPD = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.nupTeeth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnApply, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(80, 371)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(240, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnApply
        '
        Me.btnApply.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnApply.Location = New System.Drawing.Point(6, 3)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(67, 23)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "Apply"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(166, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(86, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'cboChainPitch
        '
        Me.cboChainPitch.FormattingEnabled = True
        Me.cboChainPitch.Items.AddRange(New Object() {"3/16 Pitch", "4.76mm Pitch", "0.375 Pitch", "9.52mm Pitch", "0.500 Pitch", "12.70mm Pitch", "0.625 Pitch", "15.88mm Pitch", "0.750 Pitch", "19.05mm Pitch", "1.000 Pitch", "25.40mm Pitch", "1.250 Pitch", "31.75mm Pitch", "1.500 Pitch", "38.10mm Pitch", "2.000 Pitch", "50.80mm Pitch"})
        Me.cboChainPitch.Location = New System.Drawing.Point(150, 25)
        Me.cboChainPitch.Name = "cboChainPitch"
        Me.cboChainPitch.Size = New System.Drawing.Size(131, 21)
        Me.cboChainPitch.TabIndex = 1
        Me.cboChainPitch.Text = "0.375 Pitch"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(43, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Chain Pitch:"
        '
        'nupTeeth
        '
        Me.nupTeeth.Location = New System.Drawing.Point(150, 53)
        Me.nupTeeth.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.nupTeeth.Minimum = New Decimal(New Integer() {17, 0, 0, 0})
        Me.nupTeeth.Name = "nupTeeth"
        Me.nupTeeth.Size = New System.Drawing.Size(131, 20)
        Me.nupTeeth.TabIndex = 3
        Me.nupTeeth.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(43, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Number of Teeth:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(43, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Pitch Diameter:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(43, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Outside Diameter:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(43, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Minor Diameter:"
        '
        'txtPitchDiameter
        '
        Me.txtPitchDiameter.Location = New System.Drawing.Point(150, 100)
        Me.txtPitchDiameter.Name = "txtPitchDiameter"
        Me.txtPitchDiameter.ReadOnly = True
        Me.txtPitchDiameter.Size = New System.Drawing.Size(131, 20)
        Me.txtPitchDiameter.TabIndex = 8
        '
        'txtOD
        '
        Me.txtOD.Location = New System.Drawing.Point(150, 126)
        Me.txtOD.Name = "txtOD"
        Me.txtOD.ReadOnly = True
        Me.txtOD.Size = New System.Drawing.Size(131, 20)
        Me.txtOD.TabIndex = 9
        '
        'txtMinorDiameter
        '
        Me.txtMinorDiameter.Location = New System.Drawing.Point(150, 152)
        Me.txtMinorDiameter.Name = "txtMinorDiameter"
        Me.txtMinorDiameter.ReadOnly = True
        Me.txtMinorDiameter.Size = New System.Drawing.Size(131, 20)
        Me.txtMinorDiameter.TabIndex = 10
        '
        'txtToothThickness
        '
        Me.txtToothThickness.Location = New System.Drawing.Point(150, 178)
        Me.txtToothThickness.Name = "txtToothThickness"
        Me.txtToothThickness.ReadOnly = True
        Me.txtToothThickness.Size = New System.Drawing.Size(131, 20)
        Me.txtToothThickness.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(43, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Tooth Thickness:"
        '
        'txtPin
        '
        Me.txtPin.Location = New System.Drawing.Point(150, 204)
        Me.txtPin.Name = "txtPin"
        Me.txtPin.ReadOnly = True
        Me.txtPin.Size = New System.Drawing.Size(131, 20)
        Me.txtPin.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(43, 206)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Pin Diameter:"
        '
        'txtOPD
        '
        Me.txtOPD.Location = New System.Drawing.Point(150, 230)
        Me.txtOPD.Name = "txtOPD"
        Me.txtOPD.ReadOnly = True
        Me.txtOPD.Size = New System.Drawing.Size(131, 20)
        Me.txtOPD.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(43, 232)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Over Pin Diameter:"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(12, 271)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(301, 78)
        Me.TextBox1.TabIndex = 17
        Me.TextBox1.Text = "Always use this utilty to change the pitch or the number of teeth if making any ch" &
    "anges in the future."
        '
        'frmSilentChain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(332, 412)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.txtOPD)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtPin)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtToothThickness)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtMinorDiameter)
        Me.Controls.Add(Me.txtOD)
        Me.Controls.Add(Me.txtPitchDiameter)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nupTeeth)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboChainPitch)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSilentChain"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Silent Chain ASME B29.2M-2007"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.nupTeeth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents cboChainPitch As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nupTeeth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPitchDiameter As System.Windows.Forms.TextBox
    Friend WithEvents txtOD As System.Windows.Forms.TextBox
    Friend WithEvents txtMinorDiameter As System.Windows.Forms.TextBox
    Friend WithEvents txtToothThickness As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPin As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtOPD As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

End Class
