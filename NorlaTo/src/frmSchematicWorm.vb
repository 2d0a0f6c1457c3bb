''' <summary>
''' Shows a worm gear schematic whose dimension labels are filled from the shared active component,
''' and can copy the drawn schematic to the clipboard. Loading the form calls UpdatePic, which is
''' public so other code can refresh the labels. The Copy menu calls CaptureForm1 to grab the
''' picture box's pixels into m_Image, then hands that bitmap to the clipboard.
''' </summary>
Public Class frmSchematicWorm

    Private m_Image As Bitmap

    Private Sub mnuFileCopy_Click(sender As Object, e As EventArgs) Handles mnuFileCopy.Click
        ' CaptureForm1 overwrites m_Image, so the previous capture is held here to be disposed
        ' once the new one replaces it.
        Dim oldImage As Bitmap = m_Image
        CaptureForm1()
        Clipboard.SetDataObject(m_Image)
        If oldImage IsNot Nothing Then oldImage.Dispose()
        MessageBox.Show("The image was saved to the clipboard.", "NorlaTo - Capture to clipboard")
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub CaptureForm1()
        exitFlag = False
        ' The pause happens before the screen pixels are read.
        Call Pause(500)
        Dim g As Graphics = picSchematic.CreateGraphics()
        m_Image = New Bitmap(Me.picSchematic.Width, Me.picSchematic.Height, g)
        Dim mg As Graphics = Graphics.FromImage(m_Image)
        Dim dc1 As IntPtr = g.GetHdc
        Dim dc2 As IntPtr = mg.GetHdc
        ' The copy reads from the picture box's screen surface, so anything covering it at this
        ' moment ends up in the image.
        GDI32.BitBlt(dc2, 0, 0, Me.picSchematic.Width, Me.picSchematic.Height, dc1, 0, 0, &HCC0020)
        ' Each handle from GetHdc is released before its Graphics is disposed.
        g.ReleaseHdc(dc1)
        mg.ReleaseHdc(dc2)
        g.Dispose()
        mg.Dispose()
    End Sub

    Private Sub frmSchematicWorm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call UpdatePic()

    End Sub

    Public Sub UpdatePic()
        schCD.BackColor = Color.White
        schFWg.BackColor = Color.White
        schLw.BackColor = Color.White
        schPDg.BackColor = Color.White
        schPDw.BackColor = Color.White

        Dim wsGs As WormGearSet = Nothing
        ' For any other component type, the title and label texts keep their previous values and
        ' only the white backgrounds are reset.
        If TypeOf (objActiveComponent) Is WormGearSet Then
            Text = "Schematic - " + objActiveComponent.strname
            wsGs = CType(objActiveComponent, WormGearSet)
            schCD.Text = wsGs.Center_Distance
            schFWg.Text = wsGs.Face_Width
            schLw.Text = wsGs.Length_Worm
            schPDg.Text = wsGs.Diameter_Pitch_Gear
            schPDw.Text = wsGs.Diameter_Pitch_Worm
        End If
    End Sub
End Class
