<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSchematic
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSchematic))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFileCopyToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.picSchematic = New System.Windows.Forms.PictureBox()
        Me.schPA = New System.Windows.Forms.TextBox()
        Me.schCP = New System.Windows.Forms.TextBox()
        Me.schAddendum = New System.Windows.Forms.TextBox()
        Me.schDedendum = New System.Windows.Forms.TextBox()
        Me.schWD = New System.Windows.Forms.TextBox()
        Me.schOD = New System.Windows.Forms.TextBox()
        Me.schPD = New System.Windows.Forms.TextBox()
        Me.schBD = New System.Windows.Forms.TextBox()
        Me.schRD = New System.Windows.Forms.TextBox()
        Me.picSpur = New System.Windows.Forms.PictureBox()
        Me.picSpurInt = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.picSchematic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSpur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSpurInt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileCopyToClipboard})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(740, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFileCopyToClipboard
        '
        Me.mnuFileCopyToClipboard.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileCopy, Me.mnuFileExit})
        Me.mnuFileCopyToClipboard.Name = "mnuFileCopyToClipboard"
        Me.mnuFileCopyToClipboard.Size = New System.Drawing.Size(37, 20)
        Me.mnuFileCopyToClipboard.Text = "File"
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
        Me.picSchematic.Size = New System.Drawing.Size(740, 469)
        Me.picSchematic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picSchematic.TabIndex = 1
        Me.picSchematic.TabStop = False
        '
        'schPA
        '
        Me.schPA.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schPA.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schPA.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schPA.Location = New System.Drawing.Point(23, 245)
        Me.schPA.Name = "schPA"
        Me.schPA.ReadOnly = True
        Me.schPA.Size = New System.Drawing.Size(100, 14)
        Me.schPA.TabIndex = 2
        Me.schPA.TabStop = False
        Me.schPA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'schCP
        '
        Me.schCP.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schCP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schCP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schCP.Location = New System.Drawing.Point(297, 81)
        Me.schCP.Name = "schCP"
        Me.schCP.ReadOnly = True
        Me.schCP.Size = New System.Drawing.Size(100, 14)
        Me.schCP.TabIndex = 3
        Me.schCP.TabStop = False
        Me.schCP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'schAddendum
        '
        Me.schAddendum.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schAddendum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schAddendum.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schAddendum.Location = New System.Drawing.Point(400, 125)
        Me.schAddendum.Name = "schAddendum"
        Me.schAddendum.ReadOnly = True
        Me.schAddendum.Size = New System.Drawing.Size(100, 14)
        Me.schAddendum.TabIndex = 4
        Me.schAddendum.TabStop = False
        '
        'schDedendum
        '
        Me.schDedendum.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schDedendum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schDedendum.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schDedendum.Location = New System.Drawing.Point(445, 150)
        Me.schDedendum.Name = "schDedendum"
        Me.schDedendum.ReadOnly = True
        Me.schDedendum.Size = New System.Drawing.Size(100, 14)
        Me.schDedendum.TabIndex = 5
        Me.schDedendum.TabStop = False
        '
        'schWD
        '
        Me.schWD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schWD.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schWD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schWD.Location = New System.Drawing.Point(483, 179)
        Me.schWD.Name = "schWD"
        Me.schWD.ReadOnly = True
        Me.schWD.Size = New System.Drawing.Size(100, 14)
        Me.schWD.TabIndex = 6
        Me.schWD.TabStop = False
        '
        'schOD
        '
        Me.schOD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schOD.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schOD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schOD.Location = New System.Drawing.Point(551, 210)
        Me.schOD.Name = "schOD"
        Me.schOD.ReadOnly = True
        Me.schOD.Size = New System.Drawing.Size(100, 14)
        Me.schOD.TabIndex = 7
        Me.schOD.TabStop = False
        '
        'schPD
        '
        Me.schPD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schPD.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schPD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schPD.Location = New System.Drawing.Point(570, 256)
        Me.schPD.Name = "schPD"
        Me.schPD.ReadOnly = True
        Me.schPD.Size = New System.Drawing.Size(100, 14)
        Me.schPD.TabIndex = 8
        Me.schPD.TabStop = False
        '
        'schBD
        '
        Me.schBD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schBD.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schBD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schBD.Location = New System.Drawing.Point(606, 336)
        Me.schBD.Name = "schBD"
        Me.schBD.ReadOnly = True
        Me.schBD.Size = New System.Drawing.Size(100, 14)
        Me.schBD.TabIndex = 9
        Me.schBD.TabStop = False
        '
        'schRD
        '
        Me.schRD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.schRD.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.schRD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.schRD.Location = New System.Drawing.Point(589, 295)
        Me.schRD.Name = "schRD"
        Me.schRD.ReadOnly = True
        Me.schRD.Size = New System.Drawing.Size(100, 14)
        Me.schRD.TabIndex = 10
        Me.schRD.TabStop = False
        '
        'picSpur
        '
        Me.picSpur.Image = CType(resources.GetObject("picSpur.Image"), System.Drawing.Image)
        Me.picSpur.Location = New System.Drawing.Point(23, 426)
        Me.picSpur.Name = "picSpur"
        Me.picSpur.Size = New System.Drawing.Size(47, 40)
        Me.picSpur.TabIndex = 11
        Me.picSpur.TabStop = False
        '
        'picSpurInt
        '
        Me.picSpurInt.Image = CType(resources.GetObject("picSpurInt.Image"), System.Drawing.Image)
        Me.picSpurInt.Location = New System.Drawing.Point(24, 369)
        Me.picSpurInt.Name = "picSpurInt"
        Me.picSpurInt.Size = New System.Drawing.Size(45, 42)
        Me.picSpurInt.TabIndex = 12
        Me.picSpurInt.TabStop = False
        '
        'frmSchematic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(740, 493)
        Me.Controls.Add(Me.picSpurInt)
        Me.Controls.Add(Me.picSpur)
        Me.Controls.Add(Me.schRD)
        Me.Controls.Add(Me.schBD)
        Me.Controls.Add(Me.schPD)
        Me.Controls.Add(Me.schOD)
        Me.Controls.Add(Me.schWD)
        Me.Controls.Add(Me.schDedendum)
        Me.Controls.Add(Me.schAddendum)
        Me.Controls.Add(Me.schCP)
        Me.Controls.Add(Me.schPA)
        Me.Controls.Add(Me.picSchematic)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSchematic"
        Me.Text = "Schematic"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.picSchematic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSpur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSpurInt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFileCopyToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picSchematic As System.Windows.Forms.PictureBox
    Friend WithEvents schPA As System.Windows.Forms.TextBox
    Friend WithEvents schCP As System.Windows.Forms.TextBox
    Friend WithEvents schAddendum As System.Windows.Forms.TextBox
    Friend WithEvents schDedendum As System.Windows.Forms.TextBox
    Friend WithEvents schWD As System.Windows.Forms.TextBox
    Friend WithEvents schOD As System.Windows.Forms.TextBox
    Friend WithEvents schPD As System.Windows.Forms.TextBox
    Friend WithEvents schBD As System.Windows.Forms.TextBox
    Friend WithEvents schRD As System.Windows.Forms.TextBox
    Friend WithEvents mnuFileCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picSpur As System.Windows.Forms.PictureBox
    Friend WithEvents picSpurInt As System.Windows.Forms.PictureBox
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
End Class
