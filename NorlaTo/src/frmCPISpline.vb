' Shows and edits the two mating halves of a spline joint, taken from the main form's active
' position: an external spline held in SE and an internal one held in SI. LoadValues finds
' whichever half is active and looks up its mate. It then copies both objects' properties into the
' controls, and writes "n/a" into the side-specific boxes of a missing half. Each edit handler
' writes a control's text or selection back into SE, SI or both, and most then call LoadValues, so
' the controls show what the spline objects now report. The m_blnLoaded flag stops the first fill
' of the controls from being written back, and CaptureForm1 grabs the form as a bitmap for the
' clipboard or printer.
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters
Imports System.Math
Imports System.Drawing.Printing

Public Class frmCPISpline

    ''' <summary>
    ''' Holds the last capture made by CaptureForm1. Both the clipboard and the print paths read it,
    ''' and each new capture disposes the previous bitmap before replacing it.
    ''' </summary>
    Private m_Image As Bitmap
    ''' <summary>
    ''' False until the first LoadValues has finished. Every edit handler checks it, so change
    ''' events raised while the controls are filled for the first time are not written back into the
    ''' splines. It is set in Load and at the end of LoadValues, and nothing here sets it back to
    ''' False.
    ''' </summary>
    Private m_blnLoaded As Boolean = False
    ''' <summary>
    ''' Internal half of the pair being shown, or Nothing when none has been found. Only LoadValues
    ''' assigns it and nothing here clears it, so a load that finds no internal spline leaves any
    ''' earlier value in place.
    ''' </summary>
    Private SI As SplineInternal = Nothing
    ''' <summary>
    ''' External half of the pair. It is assigned and kept by the same rules as SI.
    ''' </summary>
    Private SE As SplineExternal = Nothing
    ''' <summary>
    ''' This holds the window title as it was before the first LoadValues added spline names.
    ''' </summary>
    Private m_strBaseTitle As String = Nothing

    ''' <summary>
    ''' Undoes the disabling done in Load, so the main form's part selector and step button work
    ''' again when this form closes.
    ''' </summary>
    Private Sub frmCPISpline_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        objDraleLor.cboActivePart.Enabled = True
        objDraleLor.btnStepNext.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills the controls first and only then sets m_blnLoaded, so events fired by the initial fill
    ''' are ignored. It then disables the main form's active-part combo and step button, so the
    ''' position that LoadValues read can't be switched through those controls while this form is
    ''' open.
    ''' </summary>
    Private Sub frmSIWorm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadValues()

        m_blnLoaded = True

        objDraleLor.cboActivePart.Enabled = False
        objDraleLor.btnStepNext.Enabled = False

    End Sub

    ''' <summary>
    ''' Works out the spline pair from the main form's active position, then copies every displayed
    ''' property of SE and SI into the controls. Edit handlers call it after each write, so derived
    ''' fields such as pitch and base diameter show what the spline objects return after the change.
    ''' It ends by refreshing the main form's picture and grid, so it must run on the UI thread like
    ''' any WinForms control access.
    ''' </summary>
    Public Sub LoadValues()

        Dim objMate As Object = Nothing

        'Are we viewing from external?
        If TypeOf objActivePosition.objComponent Is SplineExternal Then
            SE = CType(objActiveComponent, SplineExternal)
            'Get the mate. Could be part of AssyPosition or Feature of Component
            If Not objActivePosition.objParentAssyPosition Is Nothing Then
                ' A parent assembly position supplies the mate only when its component is an
                ' internal spline; otherwise SI keeps whatever it held before.
                If TypeOf objActivePosition.objParentAssyPosition.objComponent Is SplineInternal Then
                    SI = CType(objActivePosition.objParentAssyPosition.objComponent, SplineInternal)
                End If
            Else
                ' With no parent position, the mate is looked up among the position's children by
                ' GetChildSplineMates. CType passes Nothing through unchanged, and throws
                ' InvalidCastException if the result is some other type.
                SI = CType(GetChildSplineMates(objActivePosition), SplineInternal)
            End If

            'Are we viewing from internal?
        ElseIf TypeOf objActiveComponent Is SplineInternal Then
            ' Mirror of the external case: the active component becomes SI, and the mate search
            ' below fills SE.
            SI = CType(objActiveComponent, SplineInternal)
            'Get the mate. Could be part of AssyPosition or Feature of Component
            If Not objActivePosition.objParentAssyPosition Is Nothing Then
                ' Only an external spline on the parent position is accepted as the mate; any
                ' other component leaves SE as it was.
                If TypeOf objActivePosition.objParentAssyPosition.objComponent Is SplineExternal Then
                    SE = CType(objActivePosition.objParentAssyPosition.objComponent, SplineExternal)
                End If
            Else
                ' Same child lookup as the external case, cast to SplineExternal this time.
                SE = CType(GetChildSplineMates(objActivePosition), SplineExternal)
            End If

        End If


        ' The base title is captured only on the first call. Every later call starts again from
        ' it, so ten reloads still show each spline name once instead of appending it ten times.
        If m_strBaseTitle Is Nothing Then m_strBaseTitle = Me.Text
        Me.Text = m_strBaseTitle

        'Load SE
        If Not SE Is Nothing Then
            With SE

                ' The external name is appended with no separator and the internal one with a
                ' leading space. With both present, the title reads base text, external name, a
                ' space, then internal name.
                Me.Text = Me.Text & SE.strName

                ' The controls from cboStandard through txtBaseDiameter are shared by both halves.
                ' When SI is also present, its block below overwrites them, so the shared controls
                ' end up showing the internal spline's values.
                Me.cboStandard.Text = .Standard.ToString
                Me.cboRootandFit.Text = .Root_and_Fit.ToString
                Me.cboManufacturingMethodDIN_SE.Text = .Manufacturing_Method_DIN.ToString
                Me.txtDP.Text = .Pitch_Diametral
                Me.txtModule.Text = .Modular
                Me.txtPA.Text = .Pressure_Angle
                ' NumericUpDown.Value throws ArgumentOutOfRangeException when intNumberOfTeeth
                ' lies outside the control's Minimum to Maximum range.
                Me.nudTeeth.Value = .intNumberOfTeeth
                Me.txtPitchDiameter.Text = .Diameter_Pitch
                Me.txtBaseDiameter.Text = .Diameter_Base

                'Deviation
                Me.cboToleranceClassANSI_SE.Text = .Tolerance_Class.ToString
                Me.cboFitClassANSI_SE.Text = .intClassFitANSI.ToString
                Me.cboToleranceGradeDIN_SE.Text = .Tolerance_Grade.ToString
                Me.cboDeviationDIN_SE.Text = .Deviation.ToString

                ' These boxes feed the focus-loss handlers, which accept typed values only while
                ' the tolerance setting for the spline's standard is No_Class. Otherwise the value
                ' written here is what the user sees again after each edit.
                Me.txtMajorDiaMin_SE.Text = .Diameter_Major_Minimum
                Me.txtMajorDiaMax_SE.Text = .Diameter_Major_Maximum
                Me.txtMinorDiaMin_SE.Text = .Diameter_Minor_Minimum
                Me.txtMinorDiaMax_SE.Text = .Diameter_Minor_Maximum
                Me.txtAddendum_SE.Text = .Addendum
                Me.txtDedendum_SE.Text = .Dedendum
                Me.txtAddModCoef_SE.Text = .Addendum_Modification_Coefficient
                Me.txtAddendumModification_SE.Text = .Addendum_Modification
                Me.txtFilletRadius_SE.Text = .Fillet_Radius
                Me.txtToothThickness_SE.Text = .Tooth_Thickness_Basic
            End With
        Else
            ' Without an external spline, only the external-only boxes are set to n/a. The shared
            ' controls and the external manufacturing method keep what they showed before, and the
            ' SI block below may still fill the shared ones.
            Me.cboToleranceClassANSI_SE.Text = "n/a"
            Me.cboFitClassANSI_SE.Text = "n/a"
            Me.cboToleranceGradeDIN_SE.Text = "n/a"
            Me.cboDeviationDIN_SE.Text = "n/a"
            Me.txtMajorDiaMin_SE.Text = "n/a"
            Me.txtMajorDiaMax_SE.Text = "n/a"
            Me.txtMinorDiaMin_SE.Text = "n/a"
            Me.txtMinorDiaMax_SE.Text = "n/a"
            Me.txtAddendum_SE.Text = "n/a"
            Me.txtDedendum_SE.Text = "n/a"
            Me.txtAddModCoef_SE.Text = "n/a"
            Me.txtAddendumModification_SE.Text = "n/a"
            Me.txtFilletRadius_SE.Text = "n/a"
            Me.txtToothThickness_SE.Text = "n/a"
        End If


        'Load SI
        If Not SI Is Nothing Then

            With SI
                ' Adds a space and the internal name after whatever the title already holds: the
                ' base text, plus the external name if one was added.
                Me.Text = Me.Text & " " & SI.strName

                Me.cboStandard.Text = .Standard.ToString
                Me.cboRootandFit.Text = .Root_and_Fit.ToString
                Me.cboManufacturingMethodDIN_SI.Text = .Manufacturing_Method_DIN.ToString
                Me.txtDP.Text = .Pitch_Diametral
                Me.txtModule.Text = .Modular
                Me.txtPA.Text = .Pressure_Angle
                Me.nudTeeth.Value = .intNumberOfTeeth
                Me.txtPitchDiameter.Text = .Diameter_Pitch
                Me.txtBaseDiameter.Text = .Diameter_Base
                ' The internal side has no fit class box; only tolerance class, grade and
                ' deviation are shown here.
                Me.cboToleranceClassANSI_SI.Text = .Tolerance_Class.ToString
                Me.cboToleranceGradeDIN_SI.Text = .Tolerance_Grade.ToString
                Me.cboDeviationDIN_SI.Text = .Deviation.ToString

                Me.txtMajorDiaMin_SI.Text = .Diameter_Major_Minimum
                Me.txtMajorDiaMax_SI.Text = .Diameter_Major_Maximum
                Me.txtMinorDiaMin_SI.Text = .Diameter_Minor_Minimum
                Me.txtMinorDiaMax_SI.Text = .Diameter_Minor_Maximum
                Me.txtAddendum_SI.Text = .Addendum
                Me.txtDedendum_SI.Text = .Dedendum
                Me.txtAddModCoef_SI.Text = .Addendum_Modification_Coefficient
                Me.txtAddendumModification_SI.Text = .Addendum_Modification
                Me.txtFilletRadius_SI.Text = .Fillet_Radius
                ' The internal side shows Space_Width_Basic where the external side shows
                ' Tooth_Thickness_Basic.
                Me.txtSpaceWidth_SI.Text = .Space_Width_Basic
            End With
        Else
            ' As on the external side, only the internal-only boxes get n/a. The internal
            ' manufacturing method box is left untouched.
            Me.cboToleranceClassANSI_SI.Text = "n/a"
            Me.cboToleranceGradeDIN_SI.Text = "n/a"
            Me.cboDeviationDIN_SI.Text = "n/a"
            Me.txtMajorDiaMin_SI.Text = "n/a"
            Me.txtMajorDiaMax_SI.Text = "n/a"
            Me.txtMinorDiaMin_SI.Text = "n/a"
            Me.txtMinorDiaMax_SI.Text = "n/a"
            Me.txtAddendum_SI.Text = "n/a"
            Me.txtDedendum_SI.Text = "n/a"
            Me.txtAddModCoef_SI.Text = "n/a"
            Me.txtAddendumModification_SI.Text = "n/a"
            Me.txtFilletRadius_SI.Text = "n/a"
            Me.txtSpaceWidth_SI.Text = "n/a"
        End If

        ' Asks the main form's picture box to repaint and its grid to refresh after every load,
        ' including each reload that follows an edit here.
        If Not frmDraleLor.picScreen Is Nothing Then objDraleLor.picScreen.Refresh()
        objDraleLor.grdData.Refresh()

        ' Set here as well as in Load, so a LoadValues call made from elsewhere before the Load
        ' event still arms the edit handlers afterward.
        m_blnLoaded = True
    End Sub

    ''' <summary>
    ''' Enter commits the diametral pitch at once by running the focus-loss handler, passing the
    ''' KeyPressEventArgs as its EventArgs. The box keeps focus, so the real LostFocus later stores
    ''' the same text again.
    ''' </summary>
    Private Sub txtDPn_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDP.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then txtDP_LostFocus(sender, e)
    End Sub

    ''' <summary>
    ''' The same text goes into both halves, so the pair shares one diametral pitch. The text is
    ''' read from sender by late binding. LoadValues then refills all controls, replacing the typed
    ''' text with whatever SE or SI report.
    ''' </summary>
    Private Sub txtDP_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDP.LostFocus

        If m_blnLoaded Then

            If Not SE Is Nothing Then
                SE.Pitch_Diametral = sender.text
            End If

            If Not SI Is Nothing Then
                SI.Pitch_Diametral = sender.text
            End If

            LoadValues()
        End If

    End Sub

    ''' <summary>
    ''' The call runs the form's OnMouseWheel override below, which marks this control's wheel event
    ''' as handled; it does not raise any event on the form.
    ''' </summary>
    Private Sub nudTeeth_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nudTeeth.MouseWheel
        'This will disable the mouse wheel control on this field. This avoids inadvertently changing the number of teeth.
        OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' Wheel events from controls arrive as HandledMouseEventArgs, and a handled wheel event is not
    ''' passed on to the control's default wheel behaviour. The base OnMouseWheel is never called,
    ''' so the form raises no MouseWheel event of its own. CType throws InvalidCastException if a
    ''' plain MouseEventArgs is passed in.
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim rme As HandledMouseEventArgs = CType(e, HandledMouseEventArgs)
        rme.Handled = True
    End Sub

    ''' <summary>
    ''' Writes the new tooth count to every spline present as the string form of the decimal Value,
    ''' so 24 becomes "24". Both halves thus get the same number of teeth. It clears the shared
    ''' blnDoNotRecalculate flag before reloading.
    ''' </summary>
    Private Sub nudTeeth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudTeeth.ValueChanged
        If m_blnLoaded Then

            Dim objValue As String
            objValue = sender.value.ToString

            If Not SE Is Nothing Then SE.Number_of_teeth = objValue
            If Not SI Is Nothing Then SI.Number_of_teeth = objValue

            blnDoNotRecalculate = False

            LoadValues()

        End If

    End Sub

    ''' <summary>
    ''' Enter runs the focus-loss handler at once, as for diametral pitch.
    ''' </summary>
    Private Sub txtPA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPA.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then txtPA_LostFocus(sender, e)
    End Sub

    ''' <summary>
    ''' Accepts a new pressure angle only when ExtractDegreeValue leaves blnRtnMsgVal True and
    ''' dblValue lies strictly between 12 and 50. For example, 14.5 is stored, but exactly 12 or
    ''' exactly 50 is not. The text is handed back to the box before the check, and the box's text,
    ''' not dblValue, is what gets stored. LoadValues runs whether or not the angle was accepted, so
    ''' while a spline is loaded a rejected entry is replaced by the current angle.
    ''' </summary>
    Private Sub txtPA_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPA.LostFocus

        If m_blnLoaded Then
            Dim objBox = sender
            Dim strText As String = objBox.text
            Dim dblValue As Double
            Dim blnRtnMsgVal As Boolean

            ExtractDegreeValue(strText, dblValue, 3, blnRtnMsgVal)
            objBox.text = strText

            If blnRtnMsgVal Then
                'Validate the range of pressure angles
                If dblValue > 12 And dblValue < 50 Then
                    If Not SE Is Nothing Then SE.Pressure_Angle = sender.text
                    If Not SI Is Nothing Then SI.Pressure_Angle = sender.text
                End If
            End If

            LoadValues()

        End If

    End Sub

    ''' <summary>
    ''' Edits on this form commit on Enter or focus loss, not on each keystroke, so text changes
    ''' need no action here.
    ''' </summary>
    Private Sub txtPA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPA.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Enter stores the typed external addendum directly and reloads. It skips the No_Class check
    ''' that the focus-loss handler applies.
    ''' </summary>
    Private Sub txtAddendum_SE_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddendum_SE.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If m_blnLoaded Then
                If Not SE Is Nothing Then
                    SE.Addendum = sender.text
                    LoadValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On focus loss, the addendum is taken from the box only when the setting that applies to the
    ''' external spline's standard is No_Class. Under DIN_5480 that is Deviation; under any other
    ''' standard it is Tolerance_Class. For example, a DIN_5480 spline with deviation h drops the
    ''' typed value, and LoadValues puts the stored addendum back. LoadValues runs even when SE is
    ''' Nothing.
    ''' </summary>
    Private Sub txtAddendum_SE_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddendum_SE.LostFocus
        If m_blnLoaded Then

            If Not SE Is Nothing Then
                Select Case SE.Standard
                    Case SplineInherit.InternationalStandard.DIN_5480
                        If SE.Deviation = SplineExternal.enmTolerance_Position.No_Class Then
                            SE.Addendum = sender.TEXT
                        End If
                    Case Else
                        If SE.Tolerance_Class = SplineExternal.enumTolerance_Class.No_Class Then
                            SE.Addendum = sender.TEXT
                        End If
                End Select
            End If

            LoadValues()
        End If
    End Sub

    Private Sub txtAddendum_SE_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddendum_SE.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Enter path for the internal addendum: stored without the No_Class check, then reloaded.
    ''' </summary>
    Private Sub txtAddendum_SI_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddendum_SI.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If m_blnLoaded Then
                If Not SI Is Nothing Then
                    SI.Addendum = sender.text
                    LoadValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same gate as the external addendum, using the SplineInternal enums: Deviation under
    ''' DIN_5480, Tolerance_Class otherwise.
    ''' </summary>
    Private Sub txtAddendum_SI_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddendum_SI.LostFocus
        If m_blnLoaded Then

            If Not SI Is Nothing Then
                Select Case SI.Standard
                    Case SplineInherit.InternationalStandard.DIN_5480
                        If SI.Deviation = SplineInternal.enmTolerance_Position.No_Class Then
                            SI.Addendum = sender.TEXT
                        End If
                    Case Else
                        If SI.Tolerance_Class = SplineInternal.enumTolerance_Class.No_Class Then
                            SI.Addendum = sender.TEXT
                        End If
                End Select
            End If

            LoadValues()

        End If
    End Sub

    Private Sub txtAddendum_SI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddendum_SI.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Enter runs the focus-loss handler at once.
    ''' </summary>
    Private Sub txtAddModCoef_SI_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddModCoef_SI.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then txtAddModCoef_SI_LostFocus(sender, e)
    End Sub

    ''' <summary>
    ''' The internal addendum modification coefficient is stored with no tolerance check. The form
    ''' reloads only when an internal spline exists; otherwise the box keeps the typed text.
    ''' </summary>
    Private Sub txtAddModCoef_SI_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddModCoef_SI.LostFocus
        If m_blnLoaded Then

            If Not SI Is Nothing Then
                SI.Addendum_Modification_Coefficient = sender.text
                LoadValues()
            End If

        End If
    End Sub

    Private Sub txtAddModCoef_SI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddModCoef_SI.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Enter runs the focus-loss handler at once.
    ''' </summary>
    Private Sub txtAddendumModification_SI_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddendumModification_SI.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then txtAddendumModification_SI_LostFocus(sender, e)
    End Sub

    ''' <summary>
    ''' Like the coefficient, the internal addendum modification is stored unconditionally and
    ''' followed by a reload only when SI exists.
    ''' </summary>
    Private Sub txtAddendumModification_SI_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddendumModification_SI.LostFocus
        If m_blnLoaded Then

            If Not SI Is Nothing Then
                SI.Addendum_Modification = sender.Text
                LoadValues()
            End If

        End If
    End Sub

    Private Sub txtAddendumModification_SI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddendumModification_SI.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' SetDataObject with copy set to True places a copy of the image on the clipboard, which
    ''' stays after this application exits.
    ''' </summary>
    Private Sub btnCopyToClipBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyToClipBoard.Click

        ' The capture comes first, so m_Image holds the form as it looks now before it goes on the
        ' clipboard.
        CaptureForm1()

        Clipboard.SetDataObject(m_Image, True)

        MessageBox.Show("The image was saved to the clipboard.", "NorlaTo - Capture to clipboard")

    End Sub

    ''' <summary>
    ''' Declared WithEvents so that pd_PrintPage is attached to whatever document is assigned to pd.
    ''' btnPrint_Click assigns it only after the user confirms the page setup.
    ''' </summary>
    Private WithEvents pd As PrintDocument

    ''' <summary>
    ''' Draws the last capture once at the page graphics origin. HasMorePages is left False, so each
    ''' print job is a single page, and any part of the image beyond the page is clipped.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pd.PrintPage
        e.Graphics.DrawImage(m_Image, 0, 0)
    End Sub

    ''' <summary>
    ''' The capture runs before the dialog opens, so the printed image shows the form without the
    ''' page setup dialog over it.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        'First, capture the form.
        CaptureForm1()

        Dim pdialog As New PageSetupDialog
        With pdialog
            .AllowMargins = True
            .AllowOrientation = True
            .AllowPaper = True
            .AllowPrinter = True
            .ShowHelp = True
            .ShowNetwork = True
        End With

        ' A fresh PrintDocument is made on every click; the dialog edits its default page settings
        ' and its printer settings.
        Dim objDoc As New PrintDocument
        pdialog.Document = objDoc
        pdialog.Document.DocumentName = "DraleLor"

        Try
            With pdialog.Document.DefaultPageSettings
                ' PrintDocument margins are in hundredths of an inch, so 10 gives 0.1 inch on each
                ' side. Together with Landscape, these are the starting values the dialog shows.
                .Margins.Top = 10
                .Margins.Left = 10
                .Margins.Right = 10
                .Margins.Bottom = 10
                .Landscape = True
            End With
            ' Only on OK is the document assigned to pd, which attaches pd_PrintPage. Print raises
            ' PrintPage before it returns, so disposing right after it is safe for this job.
            If pdialog.ShowDialog = DialogResult.OK Then
                pd = objDoc
                pd.PrinterSettings = pdialog.PrinterSettings
                pd.Print()
                pd.Dispose()
            End If
        Catch ex As Exception
            ' Any failure while setting up or printing, such as having no printer installed, is
            ' shown as a message instead of propagating.
            MessageBox.Show(ex.Message(), "NorlaTo - Print Form")
        End Try

    End Sub

    'GDI32 Bitblt function
    Private Sub CaptureForm1()

        'Allow refelshing of screen update
        exitFlag = False
        ' exitFlag and Pause are shared outside this form. The pause comes before any device
        ' context is taken, so the copy reads the window as it is after Pause returns.
        Call Pause(500)

        Dim g1, g2 As Graphics

        'First create two graphics objects. The first is from the 
        'form directly, the second is from the created bitmap image
        g1 = Me.CreateGraphics()

        'The size of the image to be captured here is the 
        'width and height of the Form
        If Not m_Image Is Nothing Then m_Image.Dispose()
        ' Form.Width and Height cover the whole window, including border and title bar, and the
        ' bitmap takes its resolution from the form's Graphics. Disposing the old bitmap first
        ' keeps only one capture alive at a time.
        m_Image = New Bitmap(Me.Width, Me.Height, g1)

        g2 = Graphics.FromImage(m_Image)

        'Get the device context of both graphics objects. These will be the source and destination
        Dim dc1, dc2 As IntPtr

        ' CreateGraphics draws on the client area, so the origin of this source device context is
        ' the client area's top-left corner.
        dc1 = g1.GetHdc

        ' The BitBlt below reads from source point (-3, -21), so client pixel (0, 0) lands at
        ' bitmap pixel (3, 21). The copied block is the window's full width and height, and
        ' SRCCOPY copies the pixels unchanged.
        dc2 = g2.GetHdc

        'Perform the BitBlt (bit-block transfer) of the 
        'Form's device context to the bmp device context.
        GDI32.BitBlt(dc2, 0, 0, Me.Width, Me.Height, dc1, -3, -21, GDI32.TernaryRasterOperations.SRCCOPY)

        'Release the device context from both objects
        g1.ReleaseHdc(dc1)

        ' Each GetHdc must be matched by ReleaseHdc before that Graphics is used again or
        ' disposed; while the handle is held, other Graphics calls fail.
        g2.ReleaseHdc(dc2)

        ' Disposing the Graphics objects leaves m_Image intact for the clipboard or print step
        ' that follows.
        g1.Dispose()
        g2.Dispose()

    End Sub

    ''' <summary>
    ''' Rebuilds the display from the current active position, which may yield a different pair than
    ''' the last load. Here blnDoNotRecalculate is cleared after the reload, whereas the tooth-count
    ''' handler clears it before.
    ''' </summary>
    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReload.Click
        'Reload form data.
        LoadValues()
        blnDoNotRecalculate = False
    End Sub

    ''' <summary>
    ''' Enter runs the focus-loss handler at once.
    ''' </summary>
    Private Sub txtPitchDiameter_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPitchDiameter.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then txtPitchDiameter_LostFocus(sender, e)
    End Sub

    ''' <summary>
    ''' As with diametral pitch, one pitch diameter is written to every spline present before the
    ''' reload.
    ''' </summary>
    Private Sub txtPitchDiameter_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPitchDiameter.LostFocus

        If m_blnLoaded Then

            If Not SE Is Nothing Then
                SE.Diameter_Pitch = sender.text
            End If

            If Not SI Is Nothing Then
                SI.Diameter_Pitch = sender.text
            End If
            LoadValues()
        End If


    End Sub

    Private Sub txtPitchDiameter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPitchDiameter.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Without this, a wheel turn would change the selection and, through SelectedIndexChanged, the
    ''' standard of both splines.
    ''' </summary>
    Private Sub cboStandard_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboStandard.MouseWheel
        OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' Maps the combo text back to the enum by comparing it with each member's ToString name. For
    ''' example, the text "DIN_5480" sets Standard to DIN_5480 on both halves. Text that matches
    ''' none of the five listed members changes nothing, but LoadValues still runs and shows the
    ''' stored standard again.
    ''' </summary>
    Private Sub cboStandard_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStandard.SelectedIndexChanged

        If m_blnLoaded Then
            Select Case cboStandard.Text
                Case SplineInherit.InternationalStandard.ANSI_Diametral_B92_1_1996.ToString
                    If Not SE Is Nothing Then SE.Standard = SplineInherit.InternationalStandard.ANSI_Diametral_B92_1_1996
                    If Not SI Is Nothing Then SI.Standard = SplineInherit.InternationalStandard.ANSI_Diametral_B92_1_1996

                Case SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989.ToString
                    If Not SE Is Nothing Then SE.Standard = SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989
                    If Not SI Is Nothing Then SI.Standard = SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989

                Case SplineInherit.InternationalStandard.DIN_5480.ToString
                    If Not SE Is Nothing Then SE.Standard = SplineInherit.InternationalStandard.DIN_5480
                    If Not SI Is Nothing Then SI.Standard = SplineInherit.InternationalStandard.DIN_5480

                Case SplineInherit.InternationalStandard.JIS_B_1603.ToString
                    If Not SE Is Nothing Then SE.Standard = SplineInherit.InternationalStandard.JIS_B_1603
                    If Not SI Is Nothing Then SI.Standard = SplineInherit.InternationalStandard.JIS_B_1603

                Case SplineInherit.InternationalStandard.SAE.ToString
                    If Not SE Is Nothing Then SE.Standard = SplineInherit.InternationalStandard.SAE
                    If Not SI Is Nothing Then SI.Standard = SplineInherit.InternationalStandard.SAE

            End Select
            LoadValues()
        End If
    End Sub

    ''' <summary>
    ''' Wheel changes are blocked here for the same reason as on the standard combo.
    ''' </summary>
    Private Sub cboRootandFit_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboRootandFit.MouseWheel
        OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' Uses the same name-matching scheme for the root and fit type over six members. Both halves
    ''' present receive the same value, then the form reloads.
    ''' </summary>
    Private Sub cboRootandFit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRootandFit.SelectedIndexChanged
        If m_blnLoaded Then
            Select Case cboRootandFit.Text
                Case SplineInherit.RootAndFit.Fillet_Root_Side_Fit.ToString
                    If Not SE Is Nothing Then SE.Root_and_Fit = SplineInherit.RootAndFit.Fillet_Root_Side_Fit
                    If Not SI Is Nothing Then SI.Root_and_Fit = SplineInherit.RootAndFit.Fillet_Root_Side_Fit

                Case SplineInherit.RootAndFit.Flat_Root_Major_Diameter_Fit.ToString
                    If Not SE Is Nothing Then SE.Root_and_Fit = SplineInherit.RootAndFit.Flat_Root_Major_Diameter_Fit
                    If Not SI Is Nothing Then SI.Root_and_Fit = SplineInherit.RootAndFit.Flat_Root_Major_Diameter_Fit

                Case SplineInherit.RootAndFit.Flat_Root_Side_Fit.ToString
                    If Not SE Is Nothing Then SE.Root_and_Fit = SplineInherit.RootAndFit.Flat_Root_Side_Fit
                    If Not SI Is Nothing Then SI.Root_and_Fit = SplineInherit.RootAndFit.Flat_Root_Side_Fit

                Case SplineInherit.RootAndFit.SAE_Permanent.ToString
                    If Not SE Is Nothing Then SE.Root_and_Fit = SplineInherit.RootAndFit.SAE_Permanent
                    If Not SI Is Nothing Then SI.Root_and_Fit = SplineInherit.RootAndFit.SAE_Permanent

                Case SplineInherit.RootAndFit.SAE_To_Slide_No_Load.ToString
                    If Not SE Is Nothing Then SE.Root_and_Fit = SplineInherit.RootAndFit.SAE_To_Slide_No_Load
                    If Not SI Is Nothing Then SI.Root_and_Fit = SplineInherit.RootAndFit.SAE_To_Slide_No_Load

                Case SplineInherit.RootAndFit.SAE_To_Slide_Under_Load.ToString
                    If Not SE Is Nothing Then SE.Root_and_Fit = SplineInherit.RootAndFit.SAE_To_Slide_Under_Load
                    If Not SI Is Nothing Then SI.Root_and_Fit = SplineInherit.RootAndFit.SAE_To_Slide_Under_Load

            End Select

            LoadValues()
        End If
    End Sub

    Private Sub cboManufacturingMethodDIN_SE_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboManufacturingMethodDIN_SE.MouseWheel
        OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' Only the external list includes Cold_Rolling. The chosen method goes to SE alone, and
    ''' LoadValues runs even when SE is Nothing.
    ''' </summary>
    Private Sub cboManufacturingMethodDIN_SE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboManufacturingMethodDIN_SE.SelectedIndexChanged
        If m_blnLoaded Then
            If Not SE Is Nothing Then
                Select Case cboManufacturingMethodDIN_SE.Text
                    Case SplineExternal.ManufacturingMethod.Broaching.ToString
                        SE.Manufacturing_Method_DIN = SplineExternal.ManufacturingMethod.Broaching
                    Case SplineExternal.ManufacturingMethod.Cold_Rolling.ToString
                        SE.Manufacturing_Method_DIN = SplineExternal.ManufacturingMethod.Cold_Rolling
                    Case SplineExternal.ManufacturingMethod.Hobbing.ToString
                        SE.Manufacturing_Method_DIN = SplineExternal.ManufacturingMethod.Hobbing
                    Case SplineExternal.ManufacturingMethod.Shaping.ToString
                        SE.Manufacturing_Method_DIN = SplineExternal.ManufacturingMethod.Shaping
                End Select
            End If
            LoadValues()
        End If
    End Sub

    Private Sub cboManufacturingMethodDIN_SI_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboManufacturingMethodDIN_SI.MouseWheel
        OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' The internal list accepts only Broaching, Hobbing or Shaping. Any other text, Cold_Rolling
    ''' included, leaves SI unchanged before the reload.
    ''' </summary>
    Private Sub cboManufacturingMethodDIN_SI_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboManufacturingMethodDIN_SI.SelectedIndexChanged
        If m_blnLoaded Then
            If Not SI Is Nothing Then
                Select Case cboManufacturingMethodDIN_SI.Text
                    Case SplineInternal.ManufacturingMethod.Broaching.ToString
                        SI.Manufacturing_Method_DIN = SplineInternal.ManufacturingMethod.Broaching
                    Case SplineInternal.ManufacturingMethod.Hobbing.ToString
                        SI.Manufacturing_Method_DIN = SplineInternal.ManufacturingMethod.Hobbing
                    Case SplineInternal.ManufacturingMethod.Shaping.ToString
                        SI.Manufacturing_Method_DIN = SplineInternal.ManufacturingMethod.Shaping
                End Select
            End If
            LoadValues()
        End If
    End Sub

    Private Sub txtDP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDP.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Enter runs the focus-loss handler at once.
    ''' </summary>
    Private Sub txtModule_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModule.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then txtModule_LostFocus(sender, e)
    End Sub

    ''' <summary>
    ''' One module value is written to every spline present, as for diametral pitch, and the reload
    ''' then shows what the splines report.
    ''' </summary>
    Private Sub txtModule_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModule.LostFocus

        If m_blnLoaded Then

            If Not SE Is Nothing Then
                SE.Modular = sender.text
            End If

            If Not SI Is Nothing Then
                SI.Modular = sender.text
            End If

            LoadValues()
        End If


    End Sub

    Private Sub txtModule_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModule.TextChanged
        'Leave blank
    End Sub

    Private Sub cboToleranceClassANSI_SE_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboToleranceClassANSI_SE.MouseWheel
        OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' Matches five external tolerance classes by name: Class_4 to Class_7 and No_Class. Choosing
    ''' No_Class is what lets the external diameter, addendum and dedendum boxes accept typed values
    ''' on focus loss under standards other than DIN_5480.
    ''' </summary>
    Private Sub cboToleranceClassANSI_SE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboToleranceClassANSI_SE.SelectedIndexChanged
        If m_blnLoaded Then
            If Not SE Is Nothing Then
                Select Case cboToleranceClassANSI_SE.Text
                    Case SplineExternal.enumTolerance_Class.Class_4.ToString
                        SE.Tolerance_Class = SplineExternal.enumTolerance_Class.Class_4
                    Case SplineExternal.enumTolerance_Class.Class_5.ToString
                        SE.Tolerance_Class = SplineExternal.enumTolerance_Class.Class_5
                    Case SplineExternal.enumTolerance_Class.Class_6.ToString
                        SE.Tolerance_Class = SplineExternal.enumTolerance_Class.Class_6
                    Case SplineExternal.enumTolerance_Class.Class_7.ToString
                        SE.Tolerance_Class = SplineExternal.enumTolerance_Class.Class_7
                    Case SplineExternal.enumTolerance_Class.No_Class.ToString
                        SE.Tolerance_Class = SplineExternal.enumTolerance_Class.No_Class
                End Select
            End If
            LoadValues()
        End If
    End Sub

    Private Sub cboToleranceClassANSI_SI_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboToleranceClassANSI_SI.MouseWheel
        OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' Internal counterpart of the tolerance class handler. Picking No_Class here unlocks typed
    ''' internal diameters, addenda and dedenda outside DIN_5480.
    ''' </summary>
    Private Sub cboToleranceClassANSI_SI_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboToleranceClassANSI_SI.SelectedIndexChanged
        If m_blnLoaded Then
            If Not SI Is Nothing Then
                Select Case cboToleranceClassANSI_SI.Text
                    Case SplineInternal.enumTolerance_Class.Class_4.ToString
                        SI.Tolerance_Class = SplineInternal.enumTolerance_Class.Class_4
                    Case SplineInternal.enumTolerance_Class.Class_5.ToString
                        SI.Tolerance_Class = SplineInternal.enumTolerance_Class.Class_5
                    Case SplineInternal.enumTolerance_Class.Class_6.ToString
                        SI.Tolerance_Class = SplineInternal.enumTolerance_Class.Class_6
                    Case SplineInternal.enumTolerance_Class.Class_7.ToString
                        SI.Tolerance_Class = SplineInternal.enumTolerance_Class.Class_7
                    Case SplineInternal.enumTolerance_Class.No_Class.ToString
                        SI.Tolerance_Class = SplineInternal.enumTolerance_Class.No_Class
                End Select
            End If
            LoadValues()
        End If
    End Sub

    Private Sub cboFitClassANSI_SE_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboFitClassANSI_SE.MouseWheel
        OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' Translates the chosen fit class into a tolerance class on SE: H_d gives Class_4, H_e
    ''' Class_5, H_f Class_6 and H_h Class_7. Text such as "n/a" matches none of these and changes
    ''' nothing before the reload.
    ''' </summary>
    Private Sub cboFitClassANSI_SE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFitClassANSI_SE.SelectedIndexChanged
        If m_blnLoaded Then
            If Not SE Is Nothing Then
                Select Case cboFitClassANSI_SE.Text
                    Case SplineExternal.enmSplineFitClass.H_d.ToString
                        SE.Tolerance_Class = SplineExternal.enumTolerance_Class.Class_4
                    Case SplineExternal.enmSplineFitClass.H_e.ToString
                        SE.Tolerance_Class = SplineExternal.enumTolerance_Class.Class_5
                    Case SplineExternal.enmSplineFitClass.H_f.ToString
                        SE.Tolerance_Class = SplineExternal.enumTolerance_Class.Class_6
                    Case SplineExternal.enmSplineFitClass.H_h.ToString
                        SE.Tolerance_Class = SplineExternal.enumTolerance_Class.Class_7
                End Select
            End If
            LoadValues()
        End If
    End Sub

    ''' <summary>
    ''' This runs on every keystroke, not on Enter or focus loss. Text that is not numeric, such as
    ''' an empty box or a lone minus sign, is ignored. CShort throws OverflowException
    ''' outside -32768 to 32767. A decimal entry is rounded, so "6.5" becomes 6 and "7.5" becomes 8.
    ''' No reload follows, so dependent fields keep their old values until the next LoadValues.
    ''' </summary>
    Private Sub cboToleranceGradeDIN_SE_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboToleranceGradeDIN_SE.TextChanged
        If m_blnLoaded Then
            If Not SE Is Nothing AndAlso IsNumeric(sender.text) Then SE.Tolerance_Grade = CShort(sender.text)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the external grade handler for SI, with the same numeric check, CShort rounding and
    ''' lack of a reload.
    ''' </summary>
    Private Sub cboToleranceGradeDIN_SI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboToleranceGradeDIN_SI.TextChanged
        If m_blnLoaded Then
            If Not SI Is Nothing AndAlso IsNumeric(sender.text) Then SI.Tolerance_Grade = CShort(sender.text)
        End If
    End Sub

    Private Sub cboDeviationDIN_SE_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboDeviationDIN_SE.MouseWheel
        OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' Sets the external DIN deviation from lower-case letter entries or the "No_class" entry. Text
    ''' matching no case leaves Deviation as it was. No LoadValues follows, so fields that depend on
    ''' the deviation keep their old values until another edit or Reload. Choosing the No_Class
    ''' entry is what opens the external diameter, addendum and dedendum boxes to typed values under
    ''' DIN_5480.
    ''' </summary>
    Private Sub cboDeviationDIN_SE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDeviationDIN_SE.SelectedIndexChanged
        If m_blnLoaded Then
            If Not SE Is Nothing Then

                Select Case CStr(sender.TEXT)
                    Case "a"
                        SE.Deviation = SplineExternal.enmTolerance_Position.a
                    Case "b"
                        SE.Deviation = SplineExternal.enmTolerance_Position.b
                    Case "c"
                        SE.Deviation = SplineExternal.enmTolerance_Position.c
                    Case "d"
                        SE.Deviation = SplineExternal.enmTolerance_Position.d
                    Case "e"
                        SE.Deviation = SplineExternal.enmTolerance_Position.e
                    Case "f"
                        SE.Deviation = SplineExternal.enmTolerance_Position.f
                    Case "g"
                        SE.Deviation = SplineExternal.enmTolerance_Position.g
                    Case "h"
                        SE.Deviation = SplineExternal.enmTolerance_Position.h
                    Case "i"
                        SE.Deviation = SplineExternal.enmTolerance_Position.i
                    Case "k"
                        SE.Deviation = SplineExternal.enmTolerance_Position.k
                    Case "m"
                        SE.Deviation = SplineExternal.enmTolerance_Position.m
                    Case "n"
                        SE.Deviation = SplineExternal.enmTolerance_Position.n
                    Case "No_class"
                        SE.Deviation = SplineExternal.enmTolerance_Position.No_Class
                    Case "p"
                        SE.Deviation = SplineExternal.enmTolerance_Position.p
                    Case "r"
                        SE.Deviation = SplineExternal.enmTolerance_Position.r
                    Case "s"
                        SE.Deviation = SplineExternal.enmTolerance_Position.s
                    Case "t"
                        SE.Deviation = SplineExternal.enmTolerance_Position.t
                    Case "u"
                        SE.Deviation = SplineExternal.enmTolerance_Position.u
                    Case "v"
                        SE.Deviation = SplineExternal.enmTolerance_Position.v
                End Select
            End If
        End If
    End Sub

    Private Sub cboDeviationDIN_SI_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboDeviationDIN_SI.MouseWheel
        OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' Internal deviations use the upper-case letters F, G, H, J, K and M, plus "No_class". As on
    ''' the external side, no reload follows.
    ''' </summary>
    Private Sub cboDeviationDIN_SI_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDeviationDIN_SI.SelectedIndexChanged
        If m_blnLoaded Then
            If Not SI Is Nothing Then

                Select Case CStr(sender.TEXT)
                    Case "F"
                        SI.Deviation = SplineInternal.enmTolerance_Position.F
                    Case "G"
                        SI.Deviation = SplineInternal.enmTolerance_Position.G
                    Case "H"
                        SI.Deviation = SplineInternal.enmTolerance_Position.H
                    Case "J"
                        SI.Deviation = SplineInternal.enmTolerance_Position.J
                    Case "K"
                        SI.Deviation = SplineInternal.enmTolerance_Position.K
                    Case "M"
                        SI.Deviation = SplineInternal.enmTolerance_Position.M
                    Case "No_class"
                        SI.Deviation = SplineInternal.enmTolerance_Position.No_Class
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter stores the minimum major diameter directly, without the No_Class gate used on focus
    ''' loss.
    ''' </summary>
    Private Sub txtMajorDiaMin_SE_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMajorDiaMin_SE.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If m_blnLoaded Then
                If Not SE Is Nothing Then
                    SE.Diameter_Major_Minimum = sender.text
                    LoadValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same gate as the addendum: Deviation must be No_Class under DIN_5480, and
    ''' Tolerance_Class must be No_Class under any other standard. Otherwise the typed value is
    ''' dropped, and the reload restores the stored one.
    ''' </summary>
    Private Sub txtMajorDiaMin_SE_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMajorDiaMin_SE.LostFocus

        If m_blnLoaded Then

            If Not SE Is Nothing Then
                Select Case SE.Standard
                    Case SplineInherit.InternationalStandard.DIN_5480
                        If SE.Deviation = SplineExternal.enmTolerance_Position.No_Class Then
                            SE.Diameter_Major_Minimum = sender.TEXT
                        End If
                    Case Else
                        If SE.Tolerance_Class = SplineExternal.enumTolerance_Class.No_Class Then
                            SE.Diameter_Major_Minimum = sender.TEXT
                        End If
                End Select
            End If

            LoadValues()
        End If
    End Sub

    Private Sub txtMajorDiaMin_SE_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMajorDiaMin_SE.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Enter stores the internal minimum major diameter without the focus-loss gate.
    ''' </summary>
    Private Sub txtMajorDiaMin_SI_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMajorDiaMin_SI.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If m_blnLoaded Then
                If Not SI Is Nothing Then
                    SI.Diameter_Major_Minimum = sender.text
                    LoadValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' For the internal spline, the reload sits inside the Nothing check, so with no SI the box
    ''' keeps whatever was typed.
    ''' </summary>
    Private Sub txtMajorDiaMin_SI_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMajorDiaMin_SI.LostFocus
        If m_blnLoaded Then

            If Not SI Is Nothing Then
                Select Case SI.Standard
                    Case SplineInherit.InternationalStandard.DIN_5480
                        If SI.Deviation = SplineInternal.enmTolerance_Position.No_Class Then
                            SI.Diameter_Major_Minimum = sender.TEXT
                        End If
                    Case Else
                        If SI.Tolerance_Class = SplineInternal.enumTolerance_Class.No_Class Then
                            SI.Diameter_Major_Minimum = sender.TEXT
                        End If
                End Select

                LoadValues()
            End If

        End If
    End Sub

    Private Sub txtMajorDiaMin_SI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMajorDiaMin_SI.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Enter stores the external maximum major diameter without the focus-loss gate.
    ''' </summary>
    Private Sub txtMajorDiaMax_SE_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMajorDiaMax_SE.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If m_blnLoaded Then
                If Not SE Is Nothing Then
                    SE.Diameter_Major_Maximum = sender.text
                    LoadValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gated like the minimum, with the reload inside the SE check, so nothing is refreshed when SE
    ''' is Nothing.
    ''' </summary>
    Private Sub txtMajorDiaMax_SE_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMajorDiaMax_SE.LostFocus
        If m_blnLoaded Then

            If Not SE Is Nothing Then
                Select Case SE.Standard
                    Case SplineInherit.InternationalStandard.DIN_5480
                        If SE.Deviation = SplineExternal.enmTolerance_Position.No_Class Then
                            SE.Diameter_Major_Maximum = sender.TEXT
                        End If
                    Case Else
                        If SE.Tolerance_Class = SplineExternal.enumTolerance_Class.No_Class Then
                            SE.Diameter_Major_Maximum = sender.TEXT
                        End If
                End Select

                LoadValues()
            End If

        End If
    End Sub

    Private Sub txtMajorDiaMax_SE_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMajorDiaMax_SE.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Enter stores the internal maximum major diameter directly.
    ''' </summary>
    Private Sub txtMajorDiaMax_SI_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMajorDiaMax_SI.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If m_blnLoaded Then
                If Not SI Is Nothing Then
                    SI.Diameter_Major_Maximum = sender.text
                    LoadValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Internal maximum major diameter: typed value kept only when the setting for SI's standard is
    ''' No_Class.
    ''' </summary>
    Private Sub txtMajorDiaMax_SI_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMajorDiaMax_SI.LostFocus
        If m_blnLoaded Then

            If Not SI Is Nothing Then
                Select Case SI.Standard
                    Case SplineInherit.InternationalStandard.DIN_5480
                        If SI.Deviation = SplineInternal.enmTolerance_Position.No_Class Then
                            SI.Diameter_Major_Maximum = sender.TEXT
                        End If
                    Case Else
                        If SI.Tolerance_Class = SplineInternal.enumTolerance_Class.No_Class Then
                            SI.Diameter_Major_Maximum = sender.TEXT
                        End If
                End Select

                LoadValues()
            End If

        End If
    End Sub

    Private Sub txtMajorDiaMax_SI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMajorDiaMax_SI.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Enter stores the external minimum minor diameter directly.
    ''' </summary>
    Private Sub txtMinorDiaMin_SE_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMinorDiaMin_SE.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If m_blnLoaded Then
                If Not SE Is Nothing Then
                    SE.Diameter_Minor_Minimum = sender.text
                    LoadValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Minor diameters follow the same gate: DIN_5480 checks Deviation, other standards check
    ''' Tolerance_Class.
    ''' </summary>
    Private Sub txtMinorDiaMin_SE_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinorDiaMin_SE.LostFocus
        If m_blnLoaded Then

            If Not SE Is Nothing Then
                Select Case SE.Standard
                    Case SplineInherit.InternationalStandard.DIN_5480
                        If SE.Deviation = SplineExternal.enmTolerance_Position.No_Class Then
                            SE.Diameter_Minor_Minimum = sender.TEXT
                        End If
                    Case Else
                        If SE.Tolerance_Class = SplineExternal.enumTolerance_Class.No_Class Then
                            SE.Diameter_Minor_Minimum = sender.TEXT
                        End If
                End Select

                LoadValues()
            End If

        End If
    End Sub

    Private Sub txtMinorDiaMin_SE_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinorDiaMin_SE.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Enter stores the internal minimum minor diameter directly.
    ''' </summary>
    Private Sub txtMinorDiaMin_SI_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMinorDiaMin_SI.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If m_blnLoaded Then
                If Not SI Is Nothing Then
                    SI.Diameter_Minor_Minimum = sender.text
                    LoadValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Internal minimum minor diameter: same gate, reload only when SI exists.
    ''' </summary>
    Private Sub txtMinorDiaMin_SI_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinorDiaMin_SI.LostFocus
        If m_blnLoaded Then

            If Not SI Is Nothing Then
                Select Case SI.Standard
                    Case SplineInherit.InternationalStandard.DIN_5480
                        If SI.Deviation = SplineInternal.enmTolerance_Position.No_Class Then
                            SI.Diameter_Minor_Minimum = sender.TEXT
                        End If
                    Case Else
                        If SI.Tolerance_Class = SplineInternal.enumTolerance_Class.No_Class Then
                            SI.Diameter_Minor_Minimum = sender.TEXT
                        End If
                End Select

                LoadValues()
            End If

        End If
    End Sub

    Private Sub txtMinorDiaMin_SI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinorDiaMin_SI.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Enter stores the external maximum minor diameter directly.
    ''' </summary>
    Private Sub txtMinorDiaMax_SE_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMinorDiaMax_SE.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If m_blnLoaded Then
                If Not SE Is Nothing Then
                    SE.Diameter_Minor_Maximum = sender.text
                    LoadValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' External maximum minor diameter, gated on the No_Class setting for SE's standard.
    ''' </summary>
    Private Sub txtMinorDiaMax_SE_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinorDiaMax_SE.LostFocus
        If m_blnLoaded Then

            If Not SE Is Nothing Then
                Select Case SE.Standard
                    Case SplineInherit.InternationalStandard.DIN_5480
                        If SE.Deviation = SplineExternal.enmTolerance_Position.No_Class Then
                            SE.Diameter_Minor_Maximum = sender.TEXT
                        End If
                    Case Else
                        If SE.Tolerance_Class = SplineExternal.enumTolerance_Class.No_Class Then
                            SE.Diameter_Minor_Maximum = sender.TEXT
                        End If
                End Select

                LoadValues()
            End If

        End If
    End Sub

    Private Sub txtMinorDiaMax_SE_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinorDiaMax_SE.TextChanged
        'Leave blank
    End Sub

    ''' <summary>
    ''' Enter stores the internal maximum minor diameter directly.
    ''' </summary>
    Private Sub txtMinorDiaMax_SI_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMinorDiaMax_SI.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If m_blnLoaded Then
                If Not SI Is Nothing Then
                    SI.Diameter_Minor_Maximum = sender.text
                    LoadValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Internal maximum minor diameter, gated like the others on SI's standard.
    ''' </summary>
    Private Sub txtMinorDiaMax_SI_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinorDiaMax_SI.LostFocus
        If m_blnLoaded Then

            If Not SI Is Nothing Then
                Select Case SI.Standard
                    Case SplineInherit.InternationalStandard.DIN_5480
                        If SI.Deviation = SplineInternal.enmTolerance_Position.No_Class Then
                            SI.Diameter_Minor_Maximum = sender.TEXT
                        End If
                    Case Else
                        If SI.Tolerance_Class = SplineInternal.enumTolerance_Class.No_Class Then
                            SI.Diameter_Minor_Maximum = sender.TEXT
                        End If
                End Select

                LoadValues()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter stores the external dedendum without the No_Class gate.
    ''' </summary>
    Private Sub txtDedendum_SE_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDedendum_SE.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If m_blnLoaded Then
                If Not SE Is Nothing Then
                    SE.Dedendum = sender.text
                    LoadValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The dedendum uses the same gate as the addendum; a value typed while a tolerance is set is
    ''' discarded by the reload.
    ''' </summary>
    Private Sub txtDedendum_SE_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDedendum_SE.LostFocus
        If m_blnLoaded Then

            If Not SE Is Nothing Then
                Select Case SE.Standard
                    Case SplineInherit.InternationalStandard.DIN_5480
                        If SE.Deviation = SplineExternal.enmTolerance_Position.No_Class Then
                            SE.Dedendum = sender.TEXT
                        End If
                    Case Else
                        If SE.Tolerance_Class = SplineExternal.enumTolerance_Class.No_Class Then
                            SE.Dedendum = sender.TEXT
                        End If
                End Select

                LoadValues()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter stores the internal dedendum without the No_Class gate.
    ''' </summary>
    Private Sub txtDedendum_SI_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDedendum_SI.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If m_blnLoaded Then
                If Not SI Is Nothing Then
                    SI.Dedendum = sender.text
                    LoadValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Internal dedendum, gated on Deviation under DIN_5480 and on Tolerance_Class otherwise.
    ''' </summary>
    Private Sub txtDedendum_SI_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDedendum_SI.LostFocus
        If m_blnLoaded Then

            If Not SI Is Nothing Then
                Select Case SI.Standard
                    Case SplineInherit.InternationalStandard.DIN_5480
                        If SI.Deviation = SplineInternal.enmTolerance_Position.No_Class Then
                            SI.Dedendum = sender.TEXT
                        End If
                    Case Else
                        If SI.Tolerance_Class = SplineInternal.enumTolerance_Class.No_Class Then
                            SI.Dedendum = sender.TEXT
                        End If
                End Select

                LoadValues()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter runs the focus-loss handler at once.
    ''' </summary>
    Private Sub txtAddModCoef_SE_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddModCoef_SE.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then txtAddModCoef_SE_LostFocus(sender, e)
    End Sub

    ''' <summary>
    ''' The external coefficient, like the internal one, is stored with no tolerance check. The
    ''' reload happens only when SE exists.
    ''' </summary>
    Private Sub txtAddModCoef_SE_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddModCoef_SE.LostFocus
        If m_blnLoaded Then
            If Not SE Is Nothing Then
                SE.Addendum_Modification_Coefficient = sender.text
                LoadValues()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter runs the focus-loss handler at once.
    ''' </summary>
    Private Sub txtAddendumModification_SE_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddendumModification_SE.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then txtAddendumModification_SE_LostFocus(sender, e)
    End Sub

    ''' <summary>
    ''' The external addendum modification is stored unconditionally, and the form reloads only when
    ''' an external spline is present.
    ''' </summary>
    Private Sub txtAddendumModification_SE_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddendumModification_SE.LostFocus
        If m_blnLoaded Then
            If Not SE Is Nothing Then
                SE.Addendum_Modification = sender.text
                LoadValues()
            End If
        End If
    End Sub

End Class
