''' <summary>
''' Shows a gear diagram with labels holding the dimensions of the active component, and can copy
''' the diagram to the clipboard as a bitmap. UpdatePic fills and places the labels when the form
''' loads, and it is public so other code can refresh an open form. The copy command grabs the
''' on-screen pixels of the picture box into m_Image. The previous capture is disposed only after
''' the new one is on the clipboard.
''' </summary>
Public Class frmSchematic
    ''' <summary>
    ''' Holds the latest capture. It is replaced on every copy and stays in use as the clipboard's
    ''' data object.
    ''' </summary>
    Private m_Image As Bitmap

    Private Sub frmSchematic_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        UpdatePic()
    End Sub
    Private Sub CopyToClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileCopy.Click
        ' The old bitmap is disposed only after the field points at the new one and that one is on
        ' the clipboard.
        Dim oldImage As Bitmap = m_Image
        CaptureForm1()
        Clipboard.SetDataObject(m_Image)
        If oldImage IsNot Nothing Then oldImage.Dispose()
        MessageBox.Show("The image was saved to the clipboard.", "NorlaTo - Capture to clipboard")
    End Sub
    Private Sub CaptureForm1()
        Formulas.exitFlag = False
        ' The capture copies screen pixels, so anything drawn over the picture box at that moment
        ' ends up in the image.
        Formulas.Pause(500) '.5 second pause
        Dim g1 As Graphics = picSchematic.CreateGraphics()
        ' The bitmap takes the picture box's size and the resolution of its screen graphics, so
        ' the copy is pixel for pixel.
        m_Image = New Bitmap(Me.picSchematic.Width, Me.picSchematic.Height, g1)
        Dim g2 As Graphics = Graphics.FromImage(m_Image)
        Dim dc1 As IntPtr = g1.GetHdc()
        Dim dc2 As IntPtr = g2.GetHdc()
        GDI32.BitBlt(dc2, 0, 0, Me.picSchematic.Width, Me.picSchematic.Height, dc1, 0, 0, &HCC0020) 'SRCCOPY
        ' Each handle must be released before its Graphics is disposed, and a Graphics cannot be
        ' drawn on while its handle is held.
        g1.ReleaseHdc(dc1)
        g2.ReleaseHdc(dc2)
        g1.Dispose()
        g2.Dispose()
    End Sub
    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub

    Public Sub UpdatePic()
        ' Resets the label backgrounds on every refresh.
        schAddendum.BackColor = Color.White
        schBD.BackColor = Color.White
        schCP.BackColor = Color.White
        schDedendum.BackColor = Color.White
        schOD.BackColor = Color.White
        schPA.BackColor = Color.White
        schPD.BackColor = Color.White
        schRD.BackColor = Color.White
        schWD.BackColor = Color.White

        ' Only spur components are handled. For any other type, the title, labels and image keep
        ' their previous contents.
        If TypeOf objActiveComponent Is Spur Then
            'the component is a spur, get the data from obj and put into windows form
            Me.Text = "Schematic - " + objActiveComponent.strname 'update schematic form title
            Dim objSpur As Spur = objActiveComponent

            Select Case objSpur.External_Internal_Rack
                Case Spur.ExternalInternalRack.External, Spur.ExternalInternalRack.Internal
                    Me.schAddendum.Text = objSpur.Addendum
                    Me.schBD.Text = objSpur.Diameter_Base
                    Me.schCP.Text = objSpur.Circular_Pitch
                    Me.schDedendum.Text = objSpur.Dedendum
                    Me.schOD.Text = objSpur.Diameter_Major
                    Me.schPA.Text = objSpur.Pressure_Angle_Normal
                    Me.schPD.Text = objSpur.Diameter_Pitch
                    Me.schRD.Text = objSpur.Diameter_Minor
                    Me.schWD.Text = objSpur.Whole_Depth
                ' Rack spurs get "n/a" labels. The next Select has no rack case, so the image and
                ' label positions stay as they were.
                Case Else
                    Me.schAddendum.Text = "n/a"
                    Me.schBD.Text = "n/a"
                    Me.schCP.Text = "n/a"
                    Me.schDedendum.Text = "n/a"
                    Me.schOD.Text = "n/a"
                    Me.schPA.Text = "n/a"
                    Me.schPD.Text = "n/a"
                    Me.schRD.Text = "n/a"
                    Me.schWD.Text = "n/a"
            End Select
            'Lets also position the various values for the spurs
            Select Case objSpur.External_Internal_Rack
                Case Spur.ExternalInternalRack.External
                    picSchematic.Image = picSpur.Image
                    ' These pixel positions line up each label with its dimension on the external
                    ' spur drawing. The internal spur set differs, except for pressure angle.
                    schAddendum.Location = New Point(475, 151)
                    schCP.Location = New Point(325, 100)
                    schDedendum.Location = New Point(490, 180)
                    schOD.Location = New Point(575, 240)
                    schPA.Location = New Point(34, 244)
                    schPD.Location = New Point(603, 284)
                    schRD.Location = New Point(617, 355)
                    schWD.Location = New Point(524, 215)
                    schBD.Location = New Point(612, 318)
                Case Spur.ExternalInternalRack.Internal
                    picSchematic.Image = picSpurInt.Image
                    schAddendum.Location = New Point(400, 127)
                    schCP.Location = New Point(290, 81)
                    schDedendum.Location = New Point(445, 149)
                    schOD.Location = New Point(551, 210)
                    schPA.Location = New Point(34, 244)
                    schPD.Location = New Point(570, 254)
                    schRD.Location = New Point(589, 294)
                    schWD.Location = New Point(483, 178)
                    schBD.Location = New Point(606, 333)
            End Select
        End If
    End Sub

End Class
