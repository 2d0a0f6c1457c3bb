Partial Public Class frmAddBase
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grdAddComponent As System.Windows.Forms.PropertyGrid
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddBase))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grdAddComponent = New System.Windows.Forms.PropertyGrid()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(48, 424)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 32)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "Cancel"
        '
        'grdAddComponent
        '
        Me.grdAddComponent.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.grdAddComponent.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdAddComponent.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.grdAddComponent.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.grdAddComponent.LineColor = System.Drawing.SystemColors.ControlLight
        Me.grdAddComponent.Location = New System.Drawing.Point(0, 0)
        Me.grdAddComponent.Name = "grdAddComponent"
        Me.grdAddComponent.Size = New System.Drawing.Size(292, 408)
        Me.grdAddComponent.TabIndex = 21
        '
        'frmAddBase
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(292, 473)
        Me.Controls.Add(Me.grdAddComponent)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddBase"
        Me.Text = "frmAddBase"
        Me.ResumeLayout(False)

    End Sub

End Class
