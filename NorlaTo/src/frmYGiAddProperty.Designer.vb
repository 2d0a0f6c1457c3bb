<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYGiAddProperty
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLabelText = New System.Windows.Forms.TextBox()
        Me.btnADD = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboLabelPosition = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkSingleLabel = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.chkCommonValue = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboCompType = New System.Windows.Forms.ComboBox()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(53, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select Name(s) of property to add:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(55, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Edit label name of property:"
        '
        'txtLabelText
        '
        Me.txtLabelText.Location = New System.Drawing.Point(58, 41)
        Me.txtLabelText.Name = "txtLabelText"
        Me.txtLabelText.Size = New System.Drawing.Size(239, 20)
        Me.txtLabelText.TabIndex = 3
        '
        'btnADD
        '
        Me.btnADD.Location = New System.Drawing.Point(195, 7)
        Me.btnADD.Name = "btnADD"
        Me.btnADD.Size = New System.Drawing.Size(113, 28)
        Me.btnADD.TabIndex = 4
        Me.btnADD.Text = "ADD"
        Me.btnADD.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(53, 7)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(113, 28)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(18, 5)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(90, 17)
        Me.CheckBox1.TabIndex = 6
        Me.CheckBox1.Text = "Include Label"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(56, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Label Position:"
        '
        'cboLabelPosition
        '
        Me.cboLabelPosition.FormattingEnabled = True
        Me.cboLabelPosition.Items.AddRange(New Object() {"Left", "Above", "Right"})
        Me.cboLabelPosition.Location = New System.Drawing.Point(58, 114)
        Me.cboLabelPosition.Name = "cboLabelPosition"
        Me.cboLabelPosition.Size = New System.Drawing.Size(131, 21)
        Me.cboLabelPosition.TabIndex = 9
        Me.cboLabelPosition.Text = "Left"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkSingleLabel)
        Me.Panel1.Controls.Add(Me.cboLabelPosition)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtLabelText)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(464, 181)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(335, 140)
        Me.Panel1.TabIndex = 10
        '
        'chkSingleLabel
        '
        Me.chkSingleLabel.AutoSize = True
        Me.chkSingleLabel.Checked = True
        Me.chkSingleLabel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSingleLabel.Location = New System.Drawing.Point(59, 67)
        Me.chkSingleLabel.Name = "chkSingleLabel"
        Me.chkSingleLabel.Size = New System.Drawing.Size(198, 17)
        Me.chkSingleLabel.TabIndex = 10
        Me.chkSingleLabel.Text = "Single Label for multiple components"
        Me.chkSingleLabel.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.btnADD)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 510)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(371, 47)
        Me.Panel2.TabIndex = 11
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(513, 351)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(113, 28)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Add and Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'chkCommonValue
        '
        Me.chkCommonValue.AutoSize = True
        Me.chkCommonValue.Location = New System.Drawing.Point(464, 149)
        Me.chkCommonValue.Name = "chkCommonValue"
        Me.chkCommonValue.Size = New System.Drawing.Size(185, 17)
        Me.chkCommonValue.TabIndex = 12
        Me.chkCommonValue.Text = "Common value for all components"
        Me.chkCommonValue.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(55, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Type of Component"
        '
        'cboCompType
        '
        Me.cboCompType.FormattingEnabled = True
        Me.cboCompType.Items.AddRange(New Object() {"Spur/Helical", "Bevel", "Sprocket", "Gear Belt Pulley", "V Belt", "Worm Gear", "External Spline", "Internal Spline"})
        Me.cboCompType.Location = New System.Drawing.Point(53, 50)
        Me.cboCompType.Name = "cboCompType"
        Me.cboCompType.Size = New System.Drawing.Size(137, 21)
        Me.cboCompType.TabIndex = 14
        Me.cboCompType.Text = "Please select"
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(53, 109)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(255, 379)
        Me.CheckedListBox1.Sorted = True
        Me.CheckedListBox1.TabIndex = 15
        '
        'frmYGiAddProperty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(371, 557)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.CheckedListBox1)
        Me.Controls.Add(Me.cboCompType)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkCommonValue)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmYGiAddProperty"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Property"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLabelText As System.Windows.Forms.TextBox
    Friend WithEvents btnADD As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboLabelPosition As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkSingleLabel As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkCommonValue As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboCompType As System.Windows.Forms.ComboBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents CheckedListBox1 As CheckedListBox
End Class
