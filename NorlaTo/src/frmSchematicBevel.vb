''' <summary>
''' Shows the dimensions of a bevel gear pair as text on a schematic picture, and can copy that
''' picture to the clipboard. On load, UpdatePic reads the global active assembly position. If its
''' parent is also a bevel, the one with fewer teeth fills the pinion fields and the other fills the
''' gear fields; otherwise only the gear fields are filled. The copy command captures the picture
''' box's on-screen pixels into m_Image, puts it on the clipboard, then disposes of the earlier
''' capture.
''' </summary>
Public Class frmSchematicBevel
    ''' <summary>
    ''' Holds the latest capture, which each copy replaces.
    ''' </summary>
    Private m_Image As Bitmap

    Private Sub mnuFileExit_Click(sender As Object, e As EventArgs) Handles mnuFileExit.Click
        Close()
    End Sub
    Private Sub CaptureForm1()
        Dim g1 As Graphics, g2 As Graphics
        Dim hDC1 As IntPtr, hDC2 As IntPtr

        exitFlag = False
        Pause(500)
        'Take a snapshot of the picture
        g1 = picSchematic.CreateGraphics
        ' The bitmap matches the picture box size, so the block copy below fills it exactly.
        m_Image = New Bitmap(picSchematic.Width, picSchematic.Height, g1)
        g2 = Graphics.FromImage(m_Image)
        hDC1 = g1.GetHdc
        hDC2 = g2.GetHdc
        GDI32.BitBlt(hDC2, 0, 0, picSchematic.Width, picSchematic.Height, hDC1, 0, 0, &HCC0020)
        ' Both device context handles are released before their Graphics objects are disposed.
        g1.ReleaseHdc(hDC1)
        g2.ReleaseHdc(hDC2)
        g1.Dispose()
        g2.Dispose()

    End Sub

    Private Sub mnuFileCopy_Click(sender As Object, e As EventArgs) Handles mnuFileCopy.Click
        ' The old bitmap is kept so it is disposed only after the new capture is on the clipboard.
        Dim oldImage As Bitmap = m_Image
        CaptureForm1()

        ' Add the image into the clipboard
        Clipboard.SetDataObject(m_Image)
        If oldImage IsNot Nothing Then oldImage.Dispose()

        'Notify the user that the image was saved to the clipboard.
        MessageBox.Show("The image was saved to the clipboard.", "NorlaTo - Capture to clipboard")
    End Sub

    Private Sub frmSchematicBevel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdatePic()

    End Sub

    Sub UpdatePic()
        ' All field backgrounds are reset before any early exit below.
        schBorep.BackColor = Color.White
        schHDp.BackColor = Color.White
        schHPp.BackColor = Color.White
        schMDp.BackColor = Color.White
        schPDp.BackColor = Color.White
        schBoreg.BackColor = Color.White
        schFWg.BackColor = Color.White
        schHDg.BackColor = Color.White
        schHPg.BackColor = Color.White
        schMDg.BackColor = Color.White
        schPDg.BackColor = Color.White
        schWebg.BackColor = Color.White

        Dim objBevelP As Bevel = Nothing
        Dim objBevelG As Bevel = Nothing

        objBevelP = objActiveComponent
        Dim objParent As AssyPosition = objActivePosition.objParentAssyPosition
        ' A non-bevel active component stops here, leaving the title and texts unchanged.
        If Not TypeOf objActivePosition.objComponent Is Bevel Then
            Exit Sub
        End If

        Text = "Schematic - " & objActiveComponent.strname
        If objParent Is Nothing Then Exit Sub

        If TypeOf objParent.objComponent Is Bevel Then
            Dim objBevel1 As Bevel
            objBevel1 = objActivePosition.objComponent
            ' For example, an active 40-tooth bevel under a 12-tooth parent makes the parent the
            ' pinion; equal counts make the active one the pinion.
            If objActivePosition.objComponent.intnumberofteeth > objParent.objComponent.intnumberofteeth Then
                objBevelP = objParent.objComponent
                objBevelG = objActivePosition.objComponent
            Else
                objBevelG = objParent.objComponent
                objBevelP = objActivePosition.objComponent
            End If

            schBorep.Text = objBevelP.Bore

            schHDp.Text = objBevelP.Hub_1st_Side_Diameter
            schHPp.Text = objBevelP.Hub_1st_Side_Projection
            schMDp.Text = objBevelP.Mounting_Distance
            schPDp.Text = objBevelP.Diameter_Pitch

        Else
            ' With a non-bevel parent, only the gear fields are filled.
            objBevelG = objActivePosition.objComponent
        End If

        schBoreg.Text = objBevelG.Bore
        schFWg.Text = objBevelG.Face_Width
        schHDg.Text = objBevelG.Hub_1st_Side_Diameter
        schHPg.Text = objBevelG.Hub_1st_Side_Projection
        schMDg.Text = objBevelG.Mounting_Distance
        schPDg.Text = objBevelG.Diameter_Pitch

        schWebg.Text = objBevelG.Web_Thickness
    End Sub

End Class
