<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSchematicWorm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSchematicWorm))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.picSchematic = New System.Windows.Forms.PictureBox()
        Me.schLw = New System.Windows.Forms.TextBox()
        Me.schCD = New System.Windows.Forms.TextBox()
        Me.schPDw = New System.Windows.Forms.TextBox()
        Me.schFWg = New System.Windows.Forms.TextBox()
        Me.schPDg = New System.Windows.Forms.TextBox()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.picSchematic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileExit})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(728, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileCopy, Me.mnuExit})
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(37, 20)
        Me.mnuFileExit.Text = "File"
        '
        'mnuFileCopy
        '
        Me.mnuFileCopy.Name = "mnuFileCopy"
        Me.mnuFileCopy.Size = New System.Drawing.Size(171, 22)
        Me.mnuFileCopy.Text = "Copy to Clipboard"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(171, 22)
        Me.mnuExit.Text = "E&xit"
        '
        'picSchematic
        '
        Me.picSchematic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picSchematic.Image = CType(resources.GetObject("picSchematic.Image"), System.Drawing.Image)
        Me.picSchematic.Location = New System.Drawing.Point(0, 24)
        Me.picSchematic.Name = "picSchematic"
        Me.picSchematic.Size = New System.Drawing.Size(728, 457)
        Me.picSchematic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picSchematic.TabIndex = 1
        Me.picSchematic.TabStop = False
        '
        'schLw
        '
        Me.schLw.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schLw.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schLw.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schLw.Location = New System.Drawing.Point(195, 52)
        Me.schLw.Name = "schLw"
        Me.schLw.ReadOnly = True
        Me.schLw.Size = New System.Drawing.Size(70, 14)
        Me.schLw.TabIndex = 6
        Me.schLw.TabStop = False
        Me.schLw.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'schCD
        '
        Me.schCD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schCD.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schCD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schCD.Location = New System.Drawing.Point(375, 199)
        Me.schCD.Name = "schCD"
        Me.schCD.ReadOnly = True
        Me.schCD.Size = New System.Drawing.Size(70, 14)
        Me.schCD.TabIndex = 7
        Me.schCD.TabStop = False
        Me.schCD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'schPDw
        '
        Me.schPDw.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schPDw.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schPDw.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schPDw.Location = New System.Drawing.Point(597, 82)
        Me.schPDw.Name = "schPDw"
        Me.schPDw.ReadOnly = True
        Me.schPDw.Size = New System.Drawing.Size(70, 14)
        Me.schPDw.TabIndex = 8
        Me.schPDw.TabStop = False
        '
        'schFWg
        '
        Me.schFWg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schFWg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schFWg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schFWg.Location = New System.Drawing.Point(425, 430)
        Me.schFWg.Name = "schFWg"
        Me.schFWg.ReadOnly = True
        Me.schFWg.Size = New System.Drawing.Size(70, 14)
        Me.schFWg.TabIndex = 9
        Me.schFWg.TabStop = False
        Me.schFWg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'schPDg
        '
        Me.schPDg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schPDg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schPDg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schPDg.Location = New System.Drawing.Point(364, 95)
        Me.schPDg.Name = "schPDg"
        Me.schPDg.ReadOnly = True
        Me.schPDg.Size = New System.Drawing.Size(70, 14)
        Me.schPDg.TabIndex = 10
        Me.schPDg.TabStop = False
        '
        'frmSchematicWorm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(728, 481)
        Me.Controls.Add(Me.schPDg)
        Me.Controls.Add(Me.schFWg)
        Me.Controls.Add(Me.schPDw)
        Me.Controls.Add(Me.schCD)
        Me.Controls.Add(Me.schLw)
        Me.Controls.Add(Me.picSchematic)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSchematicWorm"
        Me.Text = "Schematic - Worm"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.picSchematic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picSchematic As System.Windows.Forms.PictureBox
    Friend WithEvents schLw As System.Windows.Forms.TextBox
    Friend WithEvents schCD As System.Windows.Forms.TextBox
    Friend WithEvents schPDw As System.Windows.Forms.TextBox
    Friend WithEvents schFWg As System.Windows.Forms.TextBox
    Friend WithEvents schPDg As System.Windows.Forms.TextBox
End Class
