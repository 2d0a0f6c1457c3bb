' Shows the tolerance zones of the active spline and its mate as bars against a zero line in
' picChart. UpdatePic reads the shared objActivePosition and objActiveComponent, finds the mating
' spline, fills the value and label boxes, and sizes the shaft and hub bars. Clicks, Enter in a
' value box and form load all call UpdatePic, which rebuilds everything from those objects. Print
' and clipboard both call CaptureForm1 first, which copies the form into m_Image; the print page
' handler then draws that image.
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing

Public Class frmDeviations
#Region "Randomly assigned code"

    Private Sub picChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picChart.Click
        UpdatePic()
    End Sub

#End Region

#Region "User Defined Code"
    ''' <summary>
    ''' Leaves every control as it was when there is no active position or component, or when the
    ''' component is neither SplineExternal nor SplineInternal. Either kind can be the active one,
    ''' and the other side becomes the mate.
    ''' </summary>
    Public Sub UpdatePic()

        If objActivePosition Is Nothing Then Exit Sub
        If objActiveComponent Is Nothing Then Exit Sub
        ' The exit above means the component is never Nothing here, so the If below always copies
        ' it into x.
        Dim x As New Object
        If objActiveComponent Is Nothing = False Then
            x = objActiveComponent
        End If

        Dim objExternal As SplineExternal = Nothing
        Dim objInternal As SplineInternal = Nothing

        Dim objAssyParent As AssyPosition = objActivePosition.objParentAssyPosition
        ' The parent component is used as the mate only when it is the opposite spline kind;
        ' otherwise GetChildSplineMates is asked. A Nothing result leaves that side Nothing, and
        ' the later checks handle that.
        Dim objComponentMate As Object = objActivePosition.objComponentParent


        If TypeOf x Is SplineExternal Then
            objExternal = DirectCast(x, SplineExternal)

            ' DIN 5480 and DIN 5482 share the picDIN image and ANSI uses picANSIM; any other
            ' standard keeps the image from the previous call.
            If objExternal.Standard = SplineInherit.InternationalStandard.DIN_5480 Or _
                objExternal.Standard = SplineInherit.InternationalStandard.DIN_5482 Then
                picChart.Image = picDIN.Image
            ElseIf objExternal.Standard = SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                picChart.Image = picANSIM.Image
            End If

            If TypeOf objComponentMate Is SplineInternal Then
                objInternal = CType(objComponentMate, SplineInternal)
            Else
                'Find a hub so the 
                objInternal = CType(GetChildSplineMates(objActivePosition), SplineInternal)
            End If
        ElseIf TypeOf x Is SplineInternal Then
            objInternal = CType(x, SplineInternal)

            If objInternal.Standard = SplineInherit.InternationalStandard.DIN_5480 Or _
                objInternal.Standard = SplineInherit.InternationalStandard.DIN_5482 Then
                picChart.Image = picDIN.Image
            ElseIf objInternal.Standard = SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                picChart.Image = picANSIM.Image
            End If

            If TypeOf objComponentMate Is SplineExternal Then
                objExternal = CType(objComponentMate, SplineExternal)
            Else
                objExternal = CType(GetChildSplineMates(objActivePosition), SplineExternal)
            End If
        Else
            Exit Sub
        End If

        ' The warning is written only when both sides exist, so a lone spline keeps whatever
        ' warning text was there before.
        If Not objInternal Is Nothing And Not objExternal Is Nothing Then
            If objInternal.Standard = SplineInherit.InternationalStandard.DIN_5480 And objExternal.Standard = SplineInherit.InternationalStandard.DIN_5480 Then
                lblWarning.Text = ""
            ElseIf objInternal.Standard = SplineInherit.InternationalStandard.DIN_5482 And objExternal.Standard = SplineInherit.InternationalStandard.DIN_5482 Then
                lblWarning.Text = ""
            ElseIf objInternal.Standard = SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989 And objExternal.Standard = SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                lblWarning.Text = ""
            Else
                lblWarning.Text = "Warning: The standard for the splines do not match."
            End If
        End If

        ' DIN values are multiplied by 1000 and converted to Integer, which rounds to the nearest
        ' whole number (halves go to the even one), e.g. 0.037 becomes 37. For ANSI, intAee is
        ' never assigned and stays 0.
        Dim intAee, intAeiE, intAei As Integer
        If Not objInternal Is Nothing Then
            If objInternal.Standard = SplineInherit.InternationalStandard.DIN_5480 Or _
                objInternal.Standard = SplineInherit.InternationalStandard.DIN_5482 Then
                intAee = objInternal.dblDINAee * 1000
                intAeiE = objInternal.dblDINAeiE * 1000
                intAei = objInternal.dblDinAei * 1000
            ElseIf objInternal.Standard = SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                ' The ANSI total tolerance is stored as it comes, without the 1000 factor used for
                ' DIN.
                intAeiE = objInternal.dblTotalToleranceModule(objInternal.intClass)
                intAei = 0
            End If
        End If

        Dim intAsi, intAseE, intAse As Integer
        If Not objExternal Is Nothing Then
            If objExternal.Standard = SplineInherit.InternationalStandard.DIN_5480 Or _
                objExternal.Standard = SplineInherit.InternationalStandard.DIN_5482 Then
                intAsi = objExternal.dblDinAsi * 1000
                intAseE = objExternal.dblDinAseE * 1000
                intAse = objExternal.dblDINAse * 1000
            ElseIf objExternal.Standard = SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                ' For ANSI, intAseE is likewise unscaled, intAsi is the minimum effective
                ' clearance times 1000, and intAse stays 0.
                intAseE = objExternal.dblTotalToleranceModule(objExternal.intClassANSI)
                intAsi = objExternal.dblMinEffectiveClearance * 1000
            End If
        End If

        If Not objInternal Is Nothing And Not objExternal Is Nothing Then
            ' The branches below write txtModule again, so the same comparison is repeated at the
            ' end.
            If objInternal.dblModule() <> objExternal.dblModule Then
                txtModule.Text = "Invalid set"
            End If
        End If

        ' With no hub side, nothing below runs, so even a known shaft leaves the boxes and bars
        ' unchanged.
        If objInternal Is Nothing Then Exit Sub
        'Update text boxes
        txtAee.Text = Math.Round(objInternal.dblDINTE * 1000, 0).ToString
        txtAeiE.Text = intAeiE.ToString
        txtAei.Text = intAei.ToString

        If Not objExternal Is Nothing Then
            txtAsi.Text = Math.Round(objExternal.dblDINTE * 1000, 0).ToString
            ' The effective shaft value shown is (T − TE) × 1000, rounded to a whole number.
            txtAseE.Text = Math.Round((objExternal.dblDINT - objExternal.dblDINTE) * 1000, 0).ToString
        End If
        txtAse.Text = intAse.ToString

        Dim dblMagnifyFactor As Double = 1
        ' Height / 2 is a Double, and the sum is rounded when stored. For example, Top 20 and
        ' Height 201 give 122.5, which becomes 122. A deviation v is drawn at y = zero line − v ×
        ' factor, since screen y grows downward.
        Dim intGaugeZeroLine As Integer = picChart.Top + picChart.Height / 2 + 2

        If Not objExternal Is Nothing Then
            If objExternal.Standard = SplineInherit.InternationalStandard.DIN_5480 Or _
                objExternal.Standard = SplineInherit.InternationalStandard.DIN_5482 Then
                lblShaftFit.Text = "Fit"
                lblAsi.Text = "Tact"
                lblAseE.Text = "Teff"
                lblAse.Text = "As"
                txtShaftFit.Text = " " & objExternal.Deviation.ToString & " " & objExternal.Tolerance_Grade.ToString
                txtReferenceDiameter.Text = Format(objExternal.dblDINReferenceDiameter, objExternal.strDecimals) & objExternal.LengthUnits
                txtModule.Text = Format(objExternal.dblModule, objExternal.strDecimals)

                ' Bars are drawn one pixel per unit unless the hub top exceeds +100 or the shaft
                ' bottom goes below −100. In that case the larger magnitude is scaled to 100
                ' pixels: intAee 250 and intAsi −80 give a factor of 100 / 250 = 0.4.
                If intAee > 100 Or intAsi < -100 Then
                    If Math.Abs(intAee) > Math.Abs(intAsi) Then
                        dblMagnifyFactor = 100 / Math.Abs(intAee)

                    Else
                        dblMagnifyFactor = 100 / Math.Abs(intAsi)
                    End If
                End If

                intGaugeZeroLine -= 1

                Shaft1.Height = (-intAsi - -intAseE) * dblMagnifyFactor
                Shaft1.Top = intGaugeZeroLine + (-intAsi) * dblMagnifyFactor - Shaft1.Height

                ' Shaft2 covers intAseE up to intAse. Its top is at −intAse and its bottom meets
                ' Shaft1's top.
                Shaft2.Height = (-intAseE - -intAse) * dblMagnifyFactor
                Shaft2.Visible = True
                Shaft2.Top = intGaugeZeroLine - (intAse) * dblMagnifyFactor

                ' LineShaft marks −100 units below zero. lbl100p follows LineHub's current Top
                ' here, and the hub branch sets it again after it moves LineHub.
                LineShaft.Top = intGaugeZeroLine + (100 * dblMagnifyFactor)
                lbl100p.Top = LineHub.Top - 8
                lbl100n.Top = LineShaft.Top - 8

            ElseIf objExternal.Standard = SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                lblShaftFit.Text = "Fit/Tol"
                lblAsi.Text = "Cv"
                lblAseE.Text = "T+λ"
                lblAse.Text = "n/a"
                txtAsi.Text = intAsi.ToString
                txtAseE.Text = intAseE.ToString
                ' Only the last character of each class value's text is shown.
                txtShaftFit.Text = " " & Strings.Right(objExternal.intClassFitANSI.ToString, 1) & " " & Strings.Right(objExternal.intClassANSI.ToString, 1)

                'Setup proper vertical scaling
                If intAee + intAeiE > 100 Or intAsi + intAseE > 100 Then
                    If Math.Abs(intAee + intAeiE) > Math.Abs(intAsi + intAseE) Then
                        dblMagnifyFactor = 100 / Math.Abs(intAee + intAeiE)

                    Else
                        dblMagnifyFactor = 100 / Math.Abs(intAsi + intAseE)
                    End If
                End If

                intGaugeZeroLine -= 1
                ' This is a single bar for ANSI. It starts intAsi below zero and is intAseE tall,
                ' and the second bar is hidden: under Mono a zero-height bar puts the chart above the
                ' other bars, so none of them paints.
                Shaft1.Height = (intAseE) * dblMagnifyFactor
                Shaft1.Top = intGaugeZeroLine + (intAsi) * dblMagnifyFactor
                Shaft2.Visible = False
                Shaft2.Top = 0

                LineShaft.Top = intGaugeZeroLine + (100 * dblMagnifyFactor)
                lbl100p.Top = LineHub.Top - 8
                lbl100n.Top = LineShaft.Top - 8

            End If
        Else
            ' With no shaft, the shaft bars collapse to zero size so no bar from an earlier call
            ' stays on the chart.
            Shaft1.Height = 0
            Shaft1.Top = 0
            Shaft2.Height = 0
            Shaft2.Top = 0
        End If

        If Not objInternal Is Nothing Then
            If objInternal.Standard = SplineInherit.InternationalStandard.DIN_5480 Or _
                objInternal.Standard = SplineInherit.InternationalStandard.DIN_5482 Then
                lblHubFit.Text = "Fit"
                lblAee.Text = "Tact"
                lblAeiE.Text = "Teff"
                lblAei.Text = "Ae"
                txtHubFit.Text = " " & objInternal.Deviation.ToString & " " & objInternal.Tolerance_Grade.ToString
                txtReferenceDiameter.Text = Format(objInternal.dblDINReferenceDiameter, objInternal.strDecimals) & objInternal.LengthUnits
                txtModule.Text = Format(objInternal.dblModule, objInternal.strDecimals)

                ' dblMagnifyFactor is not reset, so when this condition is false the factor chosen
                ' in the shaft branch is kept.
                If intAee > 100 Or intAsi < -100 Then
                    If Math.Abs(intAee) > Math.Abs(intAsi) Then
                        dblMagnifyFactor = 100 / Math.Abs(intAee)

                    Else
                        dblMagnifyFactor = 100 / Math.Abs(intAsi)
                    End If
                End If

                Hub1.Top = intGaugeZeroLine - (intAee * dblMagnifyFactor)
                Hub1.Height = (intAee - intAeiE) * dblMagnifyFactor

                Hub2.Top = intGaugeZeroLine - (intAeiE * dblMagnifyFactor)
                Hub2.Height = (intAeiE - intAei) * dblMagnifyFactor
                Hub2.Visible = True

                ' This second decrement puts LineHub at +100 units, one pixel above the zero line
                ' the hub bars used. After a DIN shaft, that is two pixels above the starting
                ' value.
                intGaugeZeroLine -= 1
                LineHub.Top = intGaugeZeroLine - (100 * dblMagnifyFactor)
                lbl100p.Top = LineHub.Top - 8

            ElseIf objInternal.Standard = SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                lblHubFit.Text = "Fit/Tol"
                lblAee.Text = "Cv"
                lblAeiE.Text = "T+λ"
                lblAei.Text = "n/a"
                ' The hub fit always starts with "H", followed by the last character of the class
                ' value.
                txtHubFit.Text = " " & "H " & Strings.Right(objInternal.intClass.ToString, 1)
                txtModule.Text = Format(objInternal.dblModule, objInternal.strDecimals)
                ' For an ANSI hub, "n/a" replaces any reference diameter the shaft branch wrote.
                txtReferenceDiameter.Text = "n/a"

                'Setup proper vertical scaling
                If intAee + intAeiE > 100 Or intAsi + intAseE > 100 Then
                    If Math.Abs(intAee + intAeiE) > Math.Abs(intAsi + intAseE) Then
                        dblMagnifyFactor = 100 / Math.Abs(intAee + intAeiE)

                    Else
                        dblMagnifyFactor = 100 / Math.Abs(intAsi + intAseE)
                    End If
                End If

                ' The ANSI hub is one bar from intAei (0) up to intAeiE; Hub2 is hidden the same
                ' way as Shaft2.
                Hub1.Top = intGaugeZeroLine - (intAeiE * dblMagnifyFactor)
                Hub1.Height = (intAeiE - intAei) * dblMagnifyFactor
                Hub2.Top = 0
                Hub2.Visible = False
                intGaugeZeroLine -= 1
                LineHub.Top = intGaugeZeroLine - (100 * dblMagnifyFactor)
                lbl100p.Top = LineHub.Top - 8
            End If
        Else
            Hub1.Top = 0
            Hub1.Height = 0
            Hub2.Top = 0
            Hub2.Height = 0
        End If

        ' This runs after every branch above has written txtModule, so a module mismatch is what
        ' stays shown.
        If Not objExternal Is Nothing AndAlso objInternal.dblModule() <> objExternal.dblModule Then
            txtModule.Text = "Invalid set"
        End If

    End Sub

    ''' <summary>
    ''' Enter (character 13) redraws the chart. UpdatePic then overwrites this box from the spline
    ''' objects, so typed text is not used as input.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAee.KeyPress
        If e.KeyChar = ChrW(13) Then
            UpdatePic()
        End If
    End Sub

    Private Sub txtAeiE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAeiE.KeyPress
        If e.KeyChar = ChrW(13) Then
            UpdatePic()
        End If
    End Sub

    Private Sub txtAei_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAei.KeyPress
        If e.KeyChar = ChrW(13) Then
            UpdatePic()
        End If
    End Sub

    Private Sub txtAsi_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAsi.KeyPress
        If e.KeyChar = ChrW(13) Then
            UpdatePic()
        End If
    End Sub

    Private Sub txtAseE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAseE.KeyPress
        If e.KeyChar = ChrW(13) Then
            UpdatePic()
        End If
    End Sub

    Private Sub txtAse_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAse.KeyPress
        If e.KeyChar = ChrW(13) Then
            UpdatePic()
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmDeviations_Click(sender As Object, e As EventArgs) Handles Me.Click
        UpdatePic()
    End Sub

    ''' <summary>
    ''' Places the form 150 pixels right of and 50 pixels below ObjDraleLor, then draws the chart
    ''' for the current selection.
    ''' </summary>
    Private Sub frmDeviations_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim A As New Point
        A.X = 150 + ObjDraleLor.Location.X
        A.Y = 50 + ObjDraleLor.Location.Y
        Me.Location = A
        UpdatePic()
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs)
        UpdatePic()
    End Sub

    Private Sub picChart_DoubleClick(sender As Object, e As EventArgs) Handles picChart.DoubleClick
        UpdatePic()
    End Sub

    ''' <summary>
    ''' Declared WithEvents so that PrintPage on each new pd reaches pd_PrintPage. The dialog's own
    ''' PrintDocument only collects settings and is never printed.
    ''' </summary>
    Private WithEvents pd As PrintDocument
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pd.PrintPage
        ' Draws the captured form at the page origin. HasMorePages is left false, so one page is
        ' printed.
        e.Graphics.DrawImage(m_Image, 0, 0)
    End Sub
    ''' <summary>
    ''' Captures the form before showing the dialog, so the dialog itself is not in the image.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        CaptureForm1()
        Dim PSD As New PageSetupDialog
        With PSD
            .AllowMargins = True
            .AllowOrientation = True
            .AllowPaper = True
            .AllowPrinter = True
            .ShowHelp = True
            .ShowNetwork = True
        End With
        Dim PDoc As New PrintDocument
        PSD.Document = PDoc
        PSD.Document.DocumentName = "DraleLor"
        Try
            ' Margins are in hundredths of an inch. They and landscape are set as the dialog's
            ' starting values, and the user can change them.
            With PSD.Document.DefaultPageSettings
                .Margins.Top = 10
                .Margins.Left = 10
                .Margins.Right = 10
                .Margins.Bottom = 10
                .Landscape = True
            End With
            ' Nothing prints unless the dialog returns OK. The chosen printer and page settings
            ' are copied onto a fresh pd, whose Print call raises PrintPage.
            If PSD.ShowDialog = Windows.Forms.DialogResult.OK Then
                pd = New PrintDocument()
                pd.PrinterSettings = PSD.PrinterSettings
                pd.DefaultPageSettings = PSD.PageSettings
                pd.Print()
                pd.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "NorlaTo - Print Form")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the form's on-screen pixels into a bitmap the size of the whole form, starting the
    ''' copy at an offset of −3, −21 from the form's drawing origin. The result replaces m_Image.
    ''' </summary>
    Private Sub CaptureForm1()
        exitFlag = False
        Pause(500)
        Dim myGraphics As Graphics = Me.CreateGraphics
        m_Image = New Bitmap(Me.Width, Me.Height, myGraphics)
        Dim memoryGraphics As Graphics = Graphics.FromImage(m_Image)
        ' Each device context from GetHdc is released before its Graphics is disposed.
        Dim dc1 As IntPtr = myGraphics.GetHdc
        Dim dc2 As IntPtr = memoryGraphics.GetHdc
        GDI32.BitBlt(dc2, 0, 0, Me.Width, Me.Height, dc1, -3, -21, &HCC0020)
        myGraphics.ReleaseHdc(dc1)
        memoryGraphics.ReleaseHdc(dc2)
        memoryGraphics.Dispose()
        myGraphics.Dispose()
    End Sub

    Private Sub btnCopyToClipBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyToClipBoard.Click
        'Capture form
        CaptureForm1()
        ' SetDataObject without the copy flag keeps the image on the clipboard only while the
        ' program runs.
        Clipboard.SetDataObject(m_Image)
        MessageBox.Show("The image was saved to the clipboard.", "NorlaTo - Capture to clipboard")
    End Sub
    ''' <summary>
    ''' Shared by CaptureForm1, the print handler and the clipboard copy; each capture replaces it.
    ''' </summary>
    Private m_Image As Bitmap
#End Region

    Private Sub txtAsi_TextChanged(sender As Object, e As EventArgs) Handles txtAsi.TextChanged

    End Sub

    Private Sub txtHubFit_TextChanged(sender As Object, e As EventArgs) Handles txtHubFit.TextChanged

    End Sub

    Private Sub lblAee_Click(sender As Object, e As EventArgs) Handles lblAee.Click

    End Sub
End Class
