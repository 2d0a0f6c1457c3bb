Partial Public Class frmAddBevel
    Inherits frmAddBase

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
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddBevel))
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(168, 424)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(88, 32)
        Me.btnAccept.TabIndex = 15
        Me.btnAccept.Text = "Accept"
        '
        'frmAddBevel
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(294, 475)
        Me.Controls.Add(Me.btnAccept)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAddBevel"
        Me.Text = "Add Bevel Gear"
        Me.Controls.SetChildIndex(Me.btnAccept, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
