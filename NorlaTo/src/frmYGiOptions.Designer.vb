<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYGiOptions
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
        Me.cboLayoutStyle = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.nudTextBoxMargin = New System.Windows.Forms.NumericUpDown()
        Me.nudTextBoxWidth = New System.Windows.Forms.NumericUpDown()
        Me.btnFontTextbox = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnLabelColor = New System.Windows.Forms.Button()
        Me.nudLabelMargin = New System.Windows.Forms.NumericUpDown()
        Me.nudLabelWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnFontLabel = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkIncludeAssembly = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudTextBoxMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTextBoxWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudLabelMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLabelWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboLayoutStyle
        '
        Me.cboLayoutStyle.FormattingEnabled = True
        Me.cboLayoutStyle.Items.AddRange(New Object() {"Horizontal", "FreeForm"})
        Me.cboLayoutStyle.Location = New System.Drawing.Point(26, 32)
        Me.cboLayoutStyle.Name = "cboLayoutStyle"
        Me.cboLayoutStyle.Size = New System.Drawing.Size(156, 21)
        Me.cboLayoutStyle.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.nudTextBoxMargin)
        Me.GroupBox1.Controls.Add(Me.nudTextBoxWidth)
        Me.GroupBox1.Controls.Add(Me.btnFontTextbox)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 152)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(269, 141)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Property Box Options"
        '
        'nudTextBoxMargin
        '
        Me.nudTextBoxMargin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudTextBoxMargin.Location = New System.Drawing.Point(136, 57)
        Me.nudTextBoxMargin.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudTextBoxMargin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTextBoxMargin.Name = "nudTextBoxMargin"
        Me.nudTextBoxMargin.Size = New System.Drawing.Size(65, 22)
        Me.nudTextBoxMargin.TabIndex = 8
        Me.nudTextBoxMargin.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudTextBoxWidth
        '
        Me.nudTextBoxWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudTextBoxWidth.Location = New System.Drawing.Point(136, 31)
        Me.nudTextBoxWidth.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.nudTextBoxWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTextBoxWidth.Name = "nudTextBoxWidth"
        Me.nudTextBoxWidth.Size = New System.Drawing.Size(65, 22)
        Me.nudTextBoxWidth.TabIndex = 7
        Me.nudTextBoxWidth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnFontTextbox
        '
        Me.btnFontTextbox.Location = New System.Drawing.Point(86, 93)
        Me.btnFontTextbox.Name = "btnFontTextbox"
        Me.btnFontTextbox.Size = New System.Drawing.Size(80, 28)
        Me.btnFontTextbox.TabIndex = 6
        Me.btnFontTextbox.Text = "Font"
        Me.btnFontTextbox.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Mulitple Box Margin:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Width:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnLabelColor)
        Me.GroupBox2.Controls.Add(Me.nudLabelMargin)
        Me.GroupBox2.Controls.Add(Me.nudLabelWidth)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.btnFontLabel)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(21, 299)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(269, 147)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Label Options"
        '
        'btnLabelColor
        '
        Me.btnLabelColor.Location = New System.Drawing.Point(26, 100)
        Me.btnLabelColor.Name = "btnLabelColor"
        Me.btnLabelColor.Size = New System.Drawing.Size(80, 28)
        Me.btnLabelColor.TabIndex = 10
        Me.btnLabelColor.Text = "Color"
        Me.ToolTip1.SetToolTip(Me.btnLabelColor, "Background Color")
        Me.btnLabelColor.UseVisualStyleBackColor = True
        '
        'nudLabelMargin
        '
        Me.nudLabelMargin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLabelMargin.Location = New System.Drawing.Point(136, 57)
        Me.nudLabelMargin.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudLabelMargin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLabelMargin.Name = "nudLabelMargin"
        Me.nudLabelMargin.Size = New System.Drawing.Size(65, 22)
        Me.nudLabelMargin.TabIndex = 9
        Me.nudLabelMargin.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudLabelWidth
        '
        Me.nudLabelWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLabelWidth.Location = New System.Drawing.Point(136, 31)
        Me.nudLabelWidth.Maximum = New Decimal(New Integer() {250, 0, 0, 0})
        Me.nudLabelWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLabelWidth.Name = "nudLabelWidth"
        Me.nudLabelWidth.Size = New System.Drawing.Size(65, 22)
        Me.nudLabelWidth.TabIndex = 8
        Me.nudLabelWidth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Margin to Text Box:"
        '
        'btnFontLabel
        '
        Me.btnFontLabel.Location = New System.Drawing.Point(122, 100)
        Me.btnFontLabel.Name = "btnFontLabel"
        Me.btnFontLabel.Size = New System.Drawing.Size(80, 28)
        Me.btnFontLabel.TabIndex = 6
        Me.btnFontLabel.Text = "Font"
        Me.btnFontLabel.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Width:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkIncludeAssembly)
        Me.GroupBox3.Controls.Add(Me.cboLayoutStyle)
        Me.GroupBox3.Location = New System.Drawing.Point(21, 21)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(268, 125)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Layout Style"
        '
        'chkIncludeAssembly
        '
        Me.chkIncludeAssembly.AutoSize = True
        Me.chkIncludeAssembly.Checked = True
        Me.chkIncludeAssembly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeAssembly.Location = New System.Drawing.Point(26, 70)
        Me.chkIncludeAssembly.Name = "chkIncludeAssembly"
        Me.chkIncludeAssembly.Size = New System.Drawing.Size(148, 17)
        Me.chkIncludeAssembly.TabIndex = 10
        Me.chkIncludeAssembly.Text = "Include Assembly Position"
        Me.chkIncludeAssembly.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(107, 452)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(79, 27)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmYGiOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(309, 494)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmYGiOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "YourGear Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudTextBoxMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTextBoxWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.nudLabelMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLabelWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboLayoutStyle As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnFontTextbox As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnFontLabel As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents nudTextBoxMargin As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudTextBoxWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudLabelMargin As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudLabelWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkIncludeAssembly As System.Windows.Forms.CheckBox
    Friend WithEvents btnLabelColor As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
End Class
