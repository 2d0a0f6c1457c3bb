''' <summary>
''' Shows and edits the dimensions of the worm gear set that is the application's active component,
''' and keeps the main form's part selector and step button disabled while it is open. LoadValues
''' copies the set's properties into the text boxes, spinners and hand combo, then refreshes the
''' main form's picture and grid. Each edit handler writes one value into WGS and calls LoadValues
''' again, so the whole form shows the set's state after that change. The m_blnLoaded flag is set
''' only after the first LoadValues, so change events raised while the controls are first filled
''' write nothing back. The copy and print buttons first capture the form's pixels into m_Image,
''' which the clipboard call and the print page handler then use.
''' </summary>
Public Class frmCPIWorm
    Inherits Form
    ''' <summary>
    ''' Snapshot made by CaptureForm1. The clipboard button and pd_PrintPage both use whatever this
    ''' holds, which is why each of their paths captures first.
    ''' </summary>
    Private m_Image As Bitmap
    ''' <summary>
    ''' Stays False while the first LoadValues fills the controls, so ValueChanged and
    ''' SelectedIndexChanged events raised by that filling do not write into the set. Once set,
    ''' nothing here clears it again.
    ''' </summary>
    Private m_blnLoaded As Boolean = False
    ''' <summary>
    ''' Set by LoadValues only when the active component is a WormGearSet. It stays Nothing if that
    ''' never happens, and it keeps the earlier set if a later reload finds a component of another
    ''' type.
    ''' </summary>
    Private WGS As WormGearSet
    ''' <summary>
    ''' Re-enables the two main form controls that the Load handler disabled, however the form is
    ''' closed.
    ''' </summary>
    Private Sub frmCPIWorm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Startup.objDraleLor.cboActivePart.Enabled = True
        Startup.objDraleLor.btnStepNext.Enabled = True
    End Sub
    ''' <summary>
    ''' Values are loaded before m_blnLoaded is set, so the events fired by filling the controls are
    ''' ignored. The main form's part selector and step button are then locked so the active part
    ''' cannot change while this form edits it.
    ''' </summary>
    Private Sub frmSIWorm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadValues()
        m_blnLoaded = True
        Startup.objDraleLor.cboActivePart.Enabled = False
        Startup.objDraleLor.btnStepNext.Enabled = False
    End Sub
    ''' <summary>
    ''' Called after every edit and by the reload button. When the active component is not a
    ''' WormGearSet, the controls keep their old contents but the main form still refreshes. Fillet
    ''' radius and whole depth each fill both a worm box and a wheel box from a single property.
    ''' </summary>
    Public Sub LoadValues()
        If TypeOf Default1.objActiveComponent Is WormGearSet Then
            WGS = Default1.objActiveComponent
            Me.Text = "CPI - " & WGS.strName
            With WGS
                txtDPn.Text = .Diametral_Pitch
                txtLeadAngle_worm.Text = .Lead_Worm_Angle
                txtPA.Text = .Pressure_Angle
                ' NumericUpDown raises ValueChanged only when the number differs from the one
                ' shown, so after an edit this re-enters no handler if the set stores the number
                ' that was picked. A count outside the spinner's Minimum..Maximum makes the Value
                ' setter throw.
                nudTeeth_worm.Value = .intThreads
                nudTeeth_wheel.Value = .intNumberOfTeeth
                txtAddendum_worm.Text = .Addendum_Worm
                txtAddendum_wheel.Text = .Addendum_Gear
                txtAddendumModification_wheel.Text = .Addendum_Modification_Wheel
                txtAddModCoef_wheel.Text = .Addendum_Modification_Coefficient_Wheel
                txtBacklash_worm.Text = .Backlash_Worm
                txtBacklash_wheel.Text = .Backlash_Gear
                txtDedendum_worm.Text = .Dedendum_Worm
                txtDedendum_wheel.Text = .Dedendum_Gear
                txtFaceWidth_wheel.Text = .Face_Width
                txtLength_worm.Text = .Length_Worm
                txtFilletRadius_worm.Text = .Fillet_Radius
                txtFilletRadius_wheel.Text = .Fillet_Radius
                txtOutsideDiameter_wheel.Text = .Gear_Outside_Diameter
                txtOutsideDiameter_worm.Text = .Worm_Outside_Diameter
                txtPitchDiameter_worm.Text = .Diameter_Pitch_Worm
                txtPitchDiameter_wheel.Text = .Diameter_Pitch_Gear
                txtToothThickness_worm.Text = .Tooth_Thickness_Worm
                txtToothThickness_wheel.Text = .Tooth_Thickness_Gear
                txtWholeDepth_wheel.Text = .Whole_Depth
                txtWholeDepth_worm.Text = .Whole_Depth
                txtLead_worm.Text = .Lead_Worm
                txtLead_wheel.Text = .Lead_Gear
                ' The enum member name is written as text, so its first letter is what the hand
                ' combo's SelectedIndexChanged handler tests. For example, Right_Hand shows as
                ' "Right_Hand", starts with R, and maps back to Right_Hand.
                cboHand_wheel.Text = .Direction_Gear.ToString
            End With
        End If
        ' These refreshes run whether or not a worm set was found, so the main form repaints after
        ' every edit made here.
        If Not frmDraleLor.picScreen Is Nothing Then Startup.objDraleLor.picScreen.Refresh()
        Startup.objDraleLor.grdData.Refresh()
    End Sub
    Private Sub txtDPn_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDPn.KeyPress
        ' Enter commits at once by running the same code as leaving the box. The KeyPressEventArgs
        ' is passed on as plain EventArgs, which the LostFocus handler does not read.
        If e.KeyChar = Chr(13) Then txtDPn_LostFocus(sender, e)
    End Sub
    ''' <summary>
    ''' sender is typed Object, so sender.Text is late bound and the string is converted to the
    ''' property's type on assignment. The reload that follows shows what the set holds afterwards,
    ''' including any value it works out from the new input.
    ''' </summary>
    Private Sub txtDPn_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDPn.LostFocus
        If m_blnLoaded Then
            WGS.Diametral_Pitch = sender.Text
            If WGS IsNot Nothing Then WGS.Diametral_Pitch = sender.Text
            LoadValues()
        End If
    End Sub
    Private Sub nudTeeth_worm_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nudTeeth_worm.MouseWheel
        ' Forwarded to the form's override, which marks the event handled so the wheel does not
        ' step the thread count.
        Me.OnMouseWheel(e)
    End Sub
    ''' <summary>
    ''' Shared by the three MouseWheel handlers. Setting HandledMouseEventArgs.Handled stops
    ''' NumericUpDown and ComboBox from acting on the wheel, so scrolling over the form cannot
    ''' quietly change a count or the hand. MyBase is not called, so the form's own MouseWheel event
    ''' is not raised either.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim mwevarg As HandledMouseEventArgs = CType(e, HandledMouseEventArgs)
        mwevarg.Handled = True
    End Sub
    Private Sub nudTeeth_worm_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudTeeth_worm.ValueChanged
        If m_blnLoaded Then
            ' The count is written through Number_of_Threads but read back from intThreads in
            ' LoadValues, so the spinner then shows whatever the set stores after this write.
            WGS.Number_of_Threads = nudTeeth_worm.Value
            LoadValues()
        End If
    End Sub
    Private Sub nudTeeth_wheel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nudTeeth_wheel.MouseWheel
        Me.OnMouseWheel(e)
    End Sub
    Private Sub nudTeeth_wheel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudTeeth_wheel.ValueChanged
        If WGS IsNot Nothing And m_blnLoaded Then
            ' sender.Value is late bound, and the Decimal from the spinner is converted to the
            ' property's type.
            WGS.Number_of_Teeth = sender.Value
            LoadValues()
        End If
    End Sub
    Private Sub txtPA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPA.KeyPress
        ' Enter commits the pressure angle the same way leaving the box does.
        If e.KeyChar = Chr(13) Then txtPA_LostFocus(sender, e)
    End Sub
    Private Sub txtPA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPA.LostFocus
        If m_blnLoaded Then
            WGS.Pressure_Angle = sender.Text
            LoadValues()
        End If
    End Sub
    Private Sub txtPA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPA.TextChanged
    End Sub
    Private Sub txtLeadAngle_worm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLeadAngle_worm.KeyPress
        If e.KeyChar = Chr(13) Then txtLeadAngle_worm_LostFocus(sender, e)
    End Sub
    Private Sub txtLeadAngle_worm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLeadAngle_worm.LostFocus
        If m_blnLoaded Then
            WGS.Lead_Worm_Angle = sender.Text
            LoadValues()
        End If
    End Sub
    Private Sub txtSpiralAngle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLeadAngle_worm.TextChanged
    End Sub
    Private Sub cboHand_wheel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboHand_wheel.MouseWheel
        Me.OnMouseWheel(e)
    End Sub
    Private Sub cboHand_wheel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHand_wheel.SelectedIndexChanged
        If m_blnLoaded Then
            ' Only the first character decides. Text that starts with "R" gives Right_Hand, and
            ' anything else, including empty text, gives Left_hand.
            If Microsoft.VisualBasic.Left(sender.Text, 1) = "R" Then
                WGS.Direction_Gear = WormGearSet.Direction.Right_Hand
            Else
                WGS.Direction_Gear = WormGearSet.Direction.Left_hand
            End If
            LoadValues()
        End If
    End Sub
    Private Sub txtAddendum_worm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddendum_worm.KeyPress
        If e.KeyChar = Chr(13) Then txtAddendum_worm_LostFocus(sender, e)
    End Sub
    Private Sub txtAddendum_worm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddendum_worm.LostFocus
        If m_blnLoaded Then
        End If
    End Sub
    Private Sub cboHand_wheel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddendum_worm.TextChanged
    End Sub
    Private Sub txtAddendum_wheel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddendum_wheel.KeyPress
        If e.KeyChar = Chr(13) Then txtAddendum_wheel_LostFocus(sender, e)
    End Sub
    Private Sub txtAddendum_wheel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddendum_wheel.LostFocus
        If WGS IsNot Nothing And m_blnLoaded Then
        End If
    End Sub
    Private Sub txtAddendum_wheel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddendum_wheel.TextChanged
    End Sub
    Private Sub txtAddModCoef_wheel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddModCoef_wheel.KeyPress
        If e.KeyChar = Chr(13) Then txtAddModCoef_wheel_LostFocus(sender, e)
    End Sub
    Private Sub txtAddModCoef_wheel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddModCoef_wheel.LostFocus
        If WGS IsNot Nothing And m_blnLoaded Then
            ' The wheel's modification coefficient is committed here, then the reload shows the
            ' set's other values as they stand after the change.
            WGS.Addendum_Modification_Coefficient_Wheel = sender.Text
            LoadValues()
        End If
    End Sub
    Private Sub txtAddModCoef_g_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddModCoef_wheel.TextChanged
    End Sub
    Private Sub txtAddendumModification_wheel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddendumModification_wheel.KeyPress
        If e.KeyChar = Chr(13) Then txtAddendumModification_wheel_LostFocus(sender, e)
    End Sub
    Private Sub txtAddendumModification_wheel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddendumModification_wheel.LostFocus
        If WGS IsNot Nothing And m_blnLoaded Then
            WGS.Addendum_Modification_Wheel = sender.Text
            LoadValues()
        End If
    End Sub
    Private Sub txtAddendumModification_wheel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddendumModification_wheel.TextChanged
    End Sub
    Private Sub txtLead_worm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLead_worm.KeyPress
        If e.KeyChar = Chr(13) Then txtLead_worm_LostFocus(sender, e)
    End Sub
    Private Sub txtLead_worm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLead_worm.LostFocus
        If m_blnLoaded Then
            WGS.Lead_Worm = sender.Text
            LoadValues()
        End If
    End Sub
    Private Sub txtLead_worm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLead_worm.TextChanged
    End Sub
    Private Sub txtLead_wheel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLead_wheel.KeyPress
        If e.KeyChar = Chr(13) Then txtLead_wheel_LostFocus(sender, e)
    End Sub
    Private Sub txtLead_wheel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLead_wheel.LostFocus
        If WGS IsNot Nothing And m_blnLoaded Then
            WGS.Lead_Gear = sender.Text
            LoadValues()
        End If
    End Sub
    Private Sub txtLead_wheel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLead_wheel.TextChanged
    End Sub
    Private Sub txtFilletRadius_worm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFilletRadius_worm.KeyPress
    End Sub
    Private Sub txtFilletRadius_worm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilletRadius_worm.LostFocus
    End Sub
    Private Sub txtFilletRadius_worm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilletRadius_worm.TextChanged
    End Sub
    Private Sub txtFilletRadius_wheel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFilletRadius_wheel.KeyPress
    End Sub
    Private Sub txtFilletRadius_wheel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilletRadius_wheel.LostFocus
    End Sub
    Private Sub txtFilletRadius_wheel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilletRadius_wheel.TextChanged
    End Sub
    Private Sub txtBacklash_worm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBacklash_worm.KeyPress
        If e.KeyChar = Chr(13) Then txtBacklash_worm_LostFocus(sender, e)
    End Sub
    ''' <summary>
    ''' Worm backlash is committed on leaving the box or on Enter, followed by a full reload.
    ''' </summary>
    Private Sub txtBacklash_worm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBacklash_worm.LostFocus
        If m_blnLoaded Then
            WGS.Backlash_Worm = sender.Text
            LoadValues()
        End If
    End Sub
    Private Sub txtBacklash_worm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBacklash_worm.TextChanged
    End Sub
    Private Sub txtBacklash_wheel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBacklash_wheel.KeyPress
        If e.KeyChar = Chr(13) Then txtBacklash_wheel_LostFocus(sender, e)
    End Sub
    Private Sub txtBacklash_wheel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBacklash_wheel.LostFocus
        If WGS IsNot Nothing And m_blnLoaded Then
            WGS.Backlash_Gear = sender.Text
            LoadValues()
        End If
    End Sub
    Private Sub txtBacklash_wheel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBacklash_wheel.TextChanged
    End Sub
    Private Sub txtToothThickness_worm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtToothThickness_worm.KeyPress
    End Sub
    Private Sub txtToothThickness_worm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtToothThickness_worm.LostFocus
    End Sub
    Private Sub txtToothThickness_worm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtToothThickness_worm.TextChanged
    End Sub
    Private Sub txtToothThickness_wheel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtToothThickness_wheel.KeyPress
    End Sub
    Private Sub txtToothThickness_wheel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtToothThickness_wheel.LostFocus
    End Sub
    Private Sub txtToothThickness_wheel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtToothThickness_wheel.TextChanged
    End Sub
    Private Sub txtLength_worm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLength_worm.KeyPress
        If e.KeyChar = Chr(13) Then txtLength_worm_LostFocus(sender, e)
    End Sub
    ''' <summary>
    ''' Worm length follows the same pattern: the box text goes into the set, then every control is
    ''' refreshed from it.
    ''' </summary>
    Private Sub txtLength_worm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLength_worm.LostFocus
        If m_blnLoaded Then
            WGS.Length_Worm = sender.Text
            LoadValues()
        End If
    End Sub
    Private Sub txtLength_worm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLength_worm.TextChanged
    End Sub
    Private Sub txtFaceWidth_wheel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFaceWidth_wheel.KeyPress
        If e.KeyChar = Chr(13) Then txtFaceWidth_wheel_LostFocus(sender, e)
    End Sub
    Private Sub txtFaceWidth_wheel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFaceWidth_wheel.LostFocus
        If WGS IsNot Nothing And m_blnLoaded Then
            WGS.Face_Width = sender.Text
            LoadValues()
        End If
    End Sub
    Private Sub txtFaceWidth_wheel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFaceWidth_wheel.TextChanged
    End Sub
    Private Sub btnCopyToClipBoard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopyToClipBoard.Click
        ' Captures first so the clipboard gets the form as it looks now, not an older snapshot.
        CaptureForm1()
        ' The bitmap itself goes on the clipboard, and the confirmation appears only after that
        ' call returns.
        Clipboard.SetDataObject(m_Image)
        MessageBox.Show("The image was saved to the clipboard.", "NorlaTo - Capture to clipboard")
    End Sub
    ''' <summary>
    ''' A new instance is created for each print job in btnPrint_Click. WithEvents wires each new
    ''' instance's PrintPage to pd_PrintPage.
    ''' </summary>
    Private WithEvents pd As Printing.PrintDocument
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pd.PrintPage
        ' Draws the captured form at the page origin. HasMorePages is left False, so each job
        ' prints a single page.
        e.Graphics.DrawImage(m_Image, 0, 0)
    End Sub
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' The capture is taken before the dialog opens, so the dialog does not appear in the
        ' image.
        CaptureForm1()
        'Create a new printsdialog and PrintDocument 
        Dim dlgsetup As New PageSetupDialog
        With dlgsetup
            .AllowMargins = True
            .AllowOrientation = True
            .AllowPaper = True
            .AllowPrinter = True
            .ShowHelp = True
            .ShowNetwork = True
        End With
        Dim doctoprint As New System.Drawing.Printing.PrintDocument
        dlgsetup.Document = doctoprint
        dlgsetup.Document.DocumentName = "DraleLor"

        Try
            ' These are the settings the page setup dialog opens with. PrintDocument margins are
            ' in hundredths of an inch, so 10 gives a tenth of an inch on each side.
            With dlgsetup.Document.DefaultPageSettings
                .Margins.Top = 10
                .Margins.Left = 10
                .Margins.Right = 10
                .Margins.Bottom = 10
                .Landscape = True
            End With
            'diaplsy the dialog 
            If dlgsetup.ShowDialog = DialogResult.OK Then
                ' A fresh document whose pages are drawn by pd_PrintPage. doctoprint only carries
                ' the starting settings into the dialog.
                pd = New Printing.PrintDocument
                ' The printer and page settings chosen in the dialog are handed to pd.
                pd.PrinterSettings = dlgsetup.PrinterSettings
                pd.DefaultPageSettings = dlgsetup.PageSettings
                'Sets the printer to print the document 
                pd.Print()
                'Starts the print job 
                pd.Dispose()
                'disposes the printDocument 

            End If
        Catch ex As Exception
            ' Any exception from the dialog or the print job is shown in a message box rather than
            ' leaving this handler.
            MessageBox.Show(ex.Message, "NorlaTo - Print Form")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the form's on-screen pixels into a new m_Image sized to the whole form. exitFlag is
    ''' cleared and Pause(500) is called before the copy starts.
    ''' </summary>
    Private Sub CaptureForm1()
        exitFlag = False
        Pause(500)
        Dim myGraphics As Graphics = Me.CreateGraphics()
        ' The bitmap takes its resolution from the window's Graphics and its size from the form's
        ' outer Width and Height.
        m_Image = New Bitmap(Me.Width, Me.Height, myGraphics)
        Dim memoryGraphics As Graphics = Graphics.FromImage(m_Image)
        Dim dc1 As IntPtr = myGraphics.GetHdc
        Dim dc2 As IntPtr = memoryGraphics.GetHdc
        ' SRCCOPY copies the source pixels unchanged from the window's device context into the
        ' bitmap's. The source origin is shifted by -3 horizontally and -21 vertically from the
        ' window DC's origin.
        GDI32.BitBlt(dc2, 0, 0, Me.Width, Me.Height, dc1, -3, -21, GDI32.SRCCOPY)
        ' Both handles are released because GetHdc locks each Graphics object until ReleaseHdc.
        ' Without this, later drawing on m_Image or the window Graphics would fail.
        myGraphics.ReleaseHdc(dc1)
        memoryGraphics.ReleaseHdc(dc2)
    End Sub
    Private Sub txtSumofPitchAngles_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub
    Private Sub txtSumofPitchAngles_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReload.Click
        ' Re-reads Default1.objActiveComponent, so WGS is rebound if it now refers to a different
        ' WormGearSet, and then the whole form refreshes.
        LoadValues()
    End Sub
    Private Sub txtPitchDiameter_wheel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPitchDiameter_wheel.KeyPress
        If e.KeyChar = Chr(13) Then txtPitchDiameter_wheel_LostFocus(sender, e)
    End Sub
    Private Sub txtPitchDiameter_wheel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPitchDiameter_wheel.LostFocus
        If m_blnLoaded Then
            ' The wheel pitch diameter typed here is stored in the set, and the reload then shows
            ' what the set holds after the change.
            WGS.Diameter_Pitch_Gear = sender.text
            LoadValues()
        End If
    End Sub
    Private Sub txtPitchDiameter_wheel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPitchDiameter_wheel.TextChanged
    End Sub
    Private Sub txtPitchDiameter_worm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPitchDiameter_worm.KeyPress
        If e.KeyChar = Chr(13) Then txtPitchDiameter_worm_LostFocus(sender, e)
    End Sub
    Private Sub txtPitchDiameter_worm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPitchDiameter_worm.LostFocus
        If m_blnLoaded Then
            ' The worm pitch diameter is committed the same way as the wheel's.
            WGS.Diameter_Pitch_Worm = sender.text
            LoadValues()
        End If
    End Sub
    Private Sub txtPitchDiameter_worm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPitchDiameter_worm.TextChanged
    End Sub
    Private Sub txtOutsideDiameter_worm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOutsideDiameter_worm.KeyPress
        If e.KeyChar = Chr(13) Then txtOutsideDiameter_worm_LostFocus(sender, e)
    End Sub
    Private Sub txtOutsideDiameter_worm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutsideDiameter_worm.LostFocus
        If m_blnLoaded Then
            ' The worm outside diameter is committed on leaving the box or on Enter, then every
            ' control is reloaded from the set.
            WGS.Worm_Outside_Diameter = sender.text
            LoadValues()
        End If
    End Sub
    Private Sub txtOutsideDiameter_worm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutsideDiameter_worm.TextChanged
    End Sub

End Class
