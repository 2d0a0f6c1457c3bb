<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCenterDistance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCenterDistance))
        Me.rbKeep = New System.Windows.Forms.RadioButton()
        Me.rbBalance = New System.Windows.Forms.RadioButton()
        Me.rbAddModOnly = New System.Windows.Forms.RadioButton()
        Me.rbCDE = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rbKeep
        '
        Me.rbKeep.AutoSize = True
        Me.rbKeep.Checked = True
        Me.rbKeep.Location = New System.Drawing.Point(28, 37)
        Me.rbKeep.Name = "rbKeep"
        Me.rbKeep.Size = New System.Drawing.Size(118, 17)
        Me.rbKeep.TabIndex = 0
        Me.rbKeep.TabStop = True
        Me.rbKeep.Text = "Keep current value."
        Me.rbKeep.UseVisualStyleBackColor = True
        '
        'rbBalance
        '
        Me.rbBalance.AutoSize = True
        Me.rbBalance.Location = New System.Drawing.Point(28, 60)
        Me.rbBalance.Name = "rbBalance"
        Me.rbBalance.Size = New System.Drawing.Size(271, 17)
        Me.rbBalance.TabIndex = 1
        Me.rbBalance.Text = "Balance the addendum modification for the gear set."
        Me.rbBalance.UseVisualStyleBackColor = True
        '
        'rbAddModOnly
        '
        Me.rbAddModOnly.AutoSize = True
        Me.rbAddModOnly.Location = New System.Drawing.Point(28, 83)
        Me.rbAddModOnly.Name = "rbAddModOnly"
        Me.rbAddModOnly.Size = New System.Drawing.Size(298, 17)
        Me.rbAddModOnly.TabIndex = 2
        Me.rbAddModOnly.Text = "Adjust the addendum modification for the active gear only."
        Me.rbAddModOnly.UseVisualStyleBackColor = True
        '
        'rbCDE
        '
        Me.rbCDE.AutoSize = True
        Me.rbCDE.Location = New System.Drawing.Point(28, 106)
        Me.rbCDE.Name = "rbCDE"
        Me.rbCDE.Size = New System.Drawing.Size(199, 17)
        Me.rbCDE.TabIndex = 3
        Me.rbCDE.Text = "Adjust the center distance extension."
        Me.rbCDE.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(135, 143)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 25)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmCenterDistance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(354, 192)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.rbCDE)
        Me.Controls.Add(Me.rbAddModOnly)
        Me.Controls.Add(Me.rbBalance)
        Me.Controls.Add(Me.rbKeep)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCenterDistance"
        Me.Text = "Center Distance Actual Change"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbKeep As System.Windows.Forms.RadioButton
    Friend WithEvents rbBalance As System.Windows.Forms.RadioButton
    Friend WithEvents rbAddModOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rbCDE As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
