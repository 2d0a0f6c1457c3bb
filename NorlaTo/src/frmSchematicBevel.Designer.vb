<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSchematicBevel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSchematicBevel))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.picSchematic = New System.Windows.Forms.PictureBox()
        Me.schFWg = New System.Windows.Forms.TextBox()
        Me.schMDp = New System.Windows.Forms.TextBox()
        Me.schHPp = New System.Windows.Forms.TextBox()
        Me.schWebg = New System.Windows.Forms.TextBox()
        Me.schBorep = New System.Windows.Forms.TextBox()
        Me.schHDp = New System.Windows.Forms.TextBox()
        Me.schPDp = New System.Windows.Forms.TextBox()
        Me.schBoreg = New System.Windows.Forms.TextBox()
        Me.schHDg = New System.Windows.Forms.TextBox()
        Me.schPDg = New System.Windows.Forms.TextBox()
        Me.schMDg = New System.Windows.Forms.TextBox()
        Me.schHPg = New System.Windows.Forms.TextBox()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.picSchematic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(734, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileCopy, Me.mnuFileExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'mnuFileCopy
        '
        Me.mnuFileCopy.Name = "mnuFileCopy"
        Me.mnuFileCopy.Size = New System.Drawing.Size(171, 22)
        Me.mnuFileCopy.Text = "Copy to Clipboard"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(171, 22)
        Me.mnuFileExit.Text = "E&xit"
        '
        'picSchematic
        '
        Me.picSchematic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picSchematic.Image = CType(resources.GetObject("picSchematic.Image"), System.Drawing.Image)
        Me.picSchematic.Location = New System.Drawing.Point(0, 24)
        Me.picSchematic.Name = "picSchematic"
        Me.picSchematic.Size = New System.Drawing.Size(734, 463)
        Me.picSchematic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picSchematic.TabIndex = 1
        Me.picSchematic.TabStop = False
        '
        'schFWg
        '
        Me.schFWg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schFWg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schFWg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schFWg.Location = New System.Drawing.Point(177, 115)
        Me.schFWg.Name = "schFWg"
        Me.schFWg.ReadOnly = True
        Me.schFWg.Size = New System.Drawing.Size(100, 14)
        Me.schFWg.TabIndex = 4
        Me.schFWg.TabStop = False
        Me.schFWg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'schMDp
        '
        Me.schMDp.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schMDp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schMDp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schMDp.Location = New System.Drawing.Point(364, 41)
        Me.schMDp.Name = "schMDp"
        Me.schMDp.ReadOnly = True
        Me.schMDp.Size = New System.Drawing.Size(100, 14)
        Me.schMDp.TabIndex = 5
        Me.schMDp.TabStop = False
        Me.schMDp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'schHPp
        '
        Me.schHPp.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schHPp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schHPp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schHPp.Location = New System.Drawing.Point(544, 67)
        Me.schHPp.Name = "schHPp"
        Me.schHPp.ReadOnly = True
        Me.schHPp.Size = New System.Drawing.Size(100, 14)
        Me.schHPp.TabIndex = 6
        Me.schHPp.TabStop = False
        '
        'schWebg
        '
        Me.schWebg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schWebg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schWebg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schWebg.Location = New System.Drawing.Point(606, 335)
        Me.schWebg.Name = "schWebg"
        Me.schWebg.ReadOnly = True
        Me.schWebg.Size = New System.Drawing.Size(100, 14)
        Me.schWebg.TabIndex = 7
        Me.schWebg.TabStop = False
        '
        'schBorep
        '
        Me.schBorep.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schBorep.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schBorep.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schBorep.Location = New System.Drawing.Point(509, 146)
        Me.schBorep.Name = "schBorep"
        Me.schBorep.ReadOnly = True
        Me.schBorep.Size = New System.Drawing.Size(100, 14)
        Me.schBorep.TabIndex = 8
        Me.schBorep.TabStop = False
        Me.schBorep.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'schHDp
        '
        Me.schHDp.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schHDp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schHDp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schHDp.Location = New System.Drawing.Point(577, 185)
        Me.schHDp.Name = "schHDp"
        Me.schHDp.ReadOnly = True
        Me.schHDp.Size = New System.Drawing.Size(100, 14)
        Me.schHDp.TabIndex = 9
        Me.schHDp.TabStop = False
        Me.schHDp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'schPDp
        '
        Me.schPDp.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schPDp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schPDp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schPDp.Location = New System.Drawing.Point(645, 218)
        Me.schPDp.Name = "schPDp"
        Me.schPDp.ReadOnly = True
        Me.schPDp.Size = New System.Drawing.Size(100, 14)
        Me.schPDp.TabIndex = 10
        Me.schPDp.TabStop = False
        Me.schPDp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'schBoreg
        '
        Me.schBoreg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schBoreg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schBoreg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schBoreg.Location = New System.Drawing.Point(394, 384)
        Me.schBoreg.Name = "schBoreg"
        Me.schBoreg.ReadOnly = True
        Me.schBoreg.Size = New System.Drawing.Size(100, 14)
        Me.schBoreg.TabIndex = 11
        Me.schBoreg.TabStop = False
        '
        'schHDg
        '
        Me.schHDg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schHDg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schHDg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schHDg.Location = New System.Drawing.Point(287, 410)
        Me.schHDg.Name = "schHDg"
        Me.schHDg.ReadOnly = True
        Me.schHDg.Size = New System.Drawing.Size(100, 14)
        Me.schHDg.TabIndex = 12
        Me.schHDg.TabStop = False
        Me.schHDg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'schPDg
        '
        Me.schPDg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schPDg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schPDg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schPDg.Location = New System.Drawing.Point(287, 449)
        Me.schPDg.Name = "schPDg"
        Me.schPDg.ReadOnly = True
        Me.schPDg.Size = New System.Drawing.Size(100, 14)
        Me.schPDg.TabIndex = 13
        Me.schPDg.TabStop = False
        Me.schPDg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'schMDg
        '
        Me.schMDg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schMDg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schMDg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schMDg.Location = New System.Drawing.Point(6, 243)
        Me.schMDg.Name = "schMDg"
        Me.schMDg.ReadOnly = True
        Me.schMDg.Size = New System.Drawing.Size(100, 14)
        Me.schMDg.TabIndex = 14
        Me.schMDg.TabStop = False
        Me.schMDg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'schHPg
        '
        Me.schHPg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schHPg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schHPg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schHPg.Location = New System.Drawing.Point(53, 322)
        Me.schHPg.Name = "schHPg"
        Me.schHPg.ReadOnly = True
        Me.schHPg.Size = New System.Drawing.Size(100, 14)
        Me.schHPg.TabIndex = 15
        Me.schHPg.TabStop = False
        Me.schHPg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmSchematicBevel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 487)
        Me.Controls.Add(Me.schHPg)
        Me.Controls.Add(Me.schMDg)
        Me.Controls.Add(Me.schPDg)
        Me.Controls.Add(Me.schHDg)
        Me.Controls.Add(Me.schBoreg)
        Me.Controls.Add(Me.schPDp)
        Me.Controls.Add(Me.schHDp)
        Me.Controls.Add(Me.schBorep)
        Me.Controls.Add(Me.schWebg)
        Me.Controls.Add(Me.schHPp)
        Me.Controls.Add(Me.schMDp)
        Me.Controls.Add(Me.schFWg)
        Me.Controls.Add(Me.picSchematic)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmSchematicBevel"
        Me.Text = "Schematic - Bevel"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.picSchematic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picSchematic As System.Windows.Forms.PictureBox
    Friend WithEvents schFWg As TextBox
    Friend WithEvents schMDp As TextBox
    Friend WithEvents schHPp As TextBox
    Friend WithEvents schWebg As TextBox
    Friend WithEvents schBorep As TextBox
    Friend WithEvents schHDp As TextBox
    Friend WithEvents schPDp As TextBox
    Friend WithEvents schBoreg As TextBox
    Friend WithEvents schHDg As TextBox
    Friend WithEvents schPDg As TextBox
    Friend WithEvents schMDg As TextBox
    Friend WithEvents schHPg As TextBox
End Class
