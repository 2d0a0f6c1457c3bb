' Computes gear-pair pitting (surface contact stress) factors and shows them beside the
' bending-strength sizing results for a pinion and gear. User edits arrive through LostFocus
' handlers, which Enter also triggers via the KeyPress handlers. Each one writes into the shared
' objects objSpurPinion, objSpurGear, objAPSpurPinion and the sizing objects mySpurSizingp and
' mySpurSizingg, then calls UpdateTextBoxes to redisplay everything. Derived pitting values
' (dblCp, dblCG, dblK, dblKac, dblsc) are read-only properties recomputed on every read, so the
' display follows stored inputs immediately. Bending results change only after Recalculate, which
' the Refresh button and a loading-type change call. Factor, allowable-stress and loading-type
' edits are written to both gear and pinion so they agree.
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Math
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Partial Public Class frmSizing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pulls the current state of all shared gear objects into the form's text boxes and recomputes
    ''' every displayed pitting factor. Each LostFocus handler calls it after storing a value.
    ''' Out-of-range or unparsable entries are therefore overwritten here with the value actually
    ''' stored, so a rejected entry visibly reverts.
    ''' </summary>
    Private Sub UpdateTextBoxes()
        With objAPSpurGear
            txtCenterDistance2.Text = .Center_Distance_Actual

        End With

        With objSpurPinion

            ' Feeds the pinion torque into the sizing object before its values are read back
            ' below.
            mySpurSizingp.dblTorque = .dblTorque
            txtTorquep.Text = .Transmitted_Pinion_Torque_T
            txtDP.Text = .Pitch_Diametral_Normal
            txtHelixAngle.Text = .Helix_Angle
            txtFaceWidthp.Text = .Face_Width
            txtNumTeethp.Text = .Number_of_teeth.ToString()
            txtNumTeethp2.Text = .Number_of_teeth.ToString()
            txtSafePSIp.Text = .Safe_Bending_Strength_PSI
        End With

        With objSpurGear
            txtFaceWidthg.Text = .Face_Width

            txtNumTeethg.Text = .Number_of_teeth.ToString()
            txtNumTeethg2.Text = .Number_of_teeth.ToString()
            txtSafePSIg.Text = .Safe_Bending_Strength_PSI
        End With

        ' Speeds come from the objAP objects, so an RPM typed into txtRPMp reaches the sizing
        ' objects through this copy.
        mySpurSizingp.dblRPM = objAPSpurPinion.dblRPM
        mySpurSizingg.dblRPM = objAPSpurGear.dblRPM

        ' The gear side shares the pinion's tooth load. This makes the gear's safe-load comparison
        ' below equivalent to comparing against its own load.
        mySpurSizingg.dblToothLoad = mySpurSizingp.dblToothLoad

        With mySpurSizingp
            ' txtTorquep was filled from objSpurPinion above. This later assignment from the
            ' sizing object is the text that remains.
            txtTorquep.Text = .Torque
            txtHPp.Text = .HorsePower
            txtW.Text = .ToothLoad
            txtRPMp.Text = .RPM
            txtPLVp.Text = .PitchLineVelocity
            txtToothThicknessAreap.Text = .ToothThicknessArea
            txtPSICapp.Text = .ToothThicknessPSIcap
            txtPSIActualp.Text = .ToothThicknessPSIactual
            txtLoadPAp.Text = .LoadPAdeg
            txtYp.Text = .Y_ToothFormFactor
            txtJp.Text = .J_GeometryFactorBending
            txthFp.Text = .hF_HeightofLewisParabola
            txtChp.Text = .Ch
            txtKpsip.Text = .Kpsi
            txtmNp.Text = .mN
            txtmFp.Text = .mF
            txtCVp.Text = .CV
            txtStressCorrectionFactorp.Text = .Kf_StressCorrectionFactor
            txtsFp.Text = .sF_ToothThicknessAtCriticalSection
            txtToothLoadSafep.Text = .ToothLoadSafe
            txtoFp.Text = .oF_MinRadOfCurvature

            ' Yellow marks a failure: the transmitted tooth load is not strictly below the safe
            ' tooth load. Equality also turns it yellow.
            If (mySpurSizingp.dblToothLoad < .dblToothLoadSafe) Then
                txtToothLoadSafep.BackColor = Control.DefaultBackColor
            Else
                txtToothLoadSafep.BackColor = Color.Yellow
            End If

            ' Yellow when the allowable tooth-thickness stress does not exceed the actual stress,
            ' again with ties counted as failing.
            If (mySpurSizingp.dblToothThicknessPSIcap > mySpurSizingp.dblToothThicknessPSIactual) Then
                txtPSIActualp.BackColor = Control.DefaultBackColor
            Else
                txtPSIActualp.BackColor = Color.Yellow
            End If
        End With

        With mySpurSizingg
            txtTorqueg.Text = .Torque
            txtRPMg.Text = .RPM
            txtToothThicknessAreag.Text = .ToothThicknessArea
            txtPSICapg.Text = .ToothThicknessPSIcap
            txtPSIActualg.Text = .ToothThicknessPSIactual
            txtLoadPAg.Text = .LoadPAdeg
            txtYg.Text = .Y_ToothFormFactor
            txtJg.Text = .J_GeometryFactorBending
            txthFg.Text = .hF_HeightofLewisParabola
            txtChg.Text = .Ch
            txtKpsig.Text = .Kpsi
            txtmNg.Text = .mN
            txtmFg.Text = .mF
            txtCVg.Text = .CV
            txtStressCorrectionFactorg.Text = .Kf_StressCorrectionFactor
            txtsFg.Text = .sF_ToothThicknessAtCriticalSection
            txtToothLoadSafeg.Text = .ToothLoadSafe
            txtoFg.Text = .oF_MinRadOfCurvature

            ' Uses the pinion's tooth load, which equals the gear's after the copy made earlier in
            ' this method.
            If (mySpurSizingp.dblToothLoad < .dblToothLoadSafe) Then
                txtToothLoadSafeg.BackColor = Control.DefaultBackColor
            Else
                txtToothLoadSafeg.BackColor = Color.Yellow
            End If

            If (.dblToothThicknessPSIcap > .dblToothThicknessPSIactual) Then
                txtPSIActualg.BackColor = Control.DefaultBackColor
            Else
                txtPSIActualg.BackColor = Color.Yellow
            End If
        End With

        ' Reading dblCp also stores the coefficient into both gear objects as a side effect, so
        ' this line keeps their dblCp fields current.
        txtCp.Text = Format(dblCp, "0.00")
        txtWt.Text = Format(mySpurSizingp.dblToothLoad, "0.0")

        txtKo.Text = Format(objSpurPinion.dblKo, "0.00")
        txtKv.Text = Format(objSpurPinion.dblKv, "0.00")
        txtKs.Text = Format(objSpurPinion.dblKs, "0.00")
        txtKm.Text = Format(objSpurPinion.dblKm, "0.00")
        txtCf.Text = Format(objSpurPinion.dblCf, "0.00")
        txtZN.Text = Format(objSpurPinion.dblZN, "0.00")
        txtCH.Text = Format(objSpurPinion.dblCH, "0.00")
        txtSH.Text = Format(objSpurPinion.dblSH, "0.00")
        txtKT.Text = Format(objSpurPinion.dblKT, "0.00")
        txtKR.Text = Format(objSpurPinion.dblKR, "0.00")
        ' dblF is the smaller of the two face widths, followed by the pinion's length-unit text.
        txtF.Text = Format(dblF, "0.00") & objSpurPinion.LengthUnits
        txtI.Text = mySpurSizingp.I_GeometryFactorPitting
        txtK.Text = Format(dblK, "0.00")
        txtCG.Text = Format(dblCG, "0.00")
        ' dblKac in turn reads dblCG and dblCp, so it reflects the current tooth counts, materials
        ' and factors.
        txtKac.Text = Format(dblKac, "0.00")

        ' Poisson's ratio and modulus are shown with thousands separators. Their LostFocus
        ' handlers therefore strip commas before parsing the redisplayed text.
        txtup.Text = Format(objSpurPinion.sngPoissonsRatio, "#,##0.0#####")
        txtug.Text = Format(objSpurGear.sngPoissonsRatio, "#,##0.0#####")
        txtEp.Text = Format(objSpurPinion.sngModulusOfElasticityPSI, "#,##0.0")
        txtEg.Text = Format(objSpurGear.sngModulusOfElasticityPSI, "#,##0.0")

        ' Computed contact stress is shown next to the gear's allowable stress so the two can be
        ' compared. The pinion holds the same sac when it is set from this form.
        txtPSIActual.Text = Format(dblsc, "#,##0.0")
        txtPSIAllowable_sac.Text = Format(objSpurGear.dblSac, "#,##0.0")

        ' Repaints the drawing surface on the other form so it matches the values just shown.
        frmDraleLor.picScreen.Refresh()
    End Sub

    'Referred to in PDF as Kma
    Public ReadOnly Property dblKac As Double
        Get
            Dim t1 As Double = mySpurSizingp.dblI() / (objSpurPinion.dblKo * objSpurPinion.dblKv * objSpurPinion.dblKs * objSpurPinion.dblKm * objSpurPinion.dblCf * dblCG)
            ' Precedence evaluates this as ((Sac / (Cp*SH)) * (ZN*CH) / (KT*KR)) squared. With Sac
            ' = 100000, Cp = 2300 and the other factors at 1, the base is ≈ 43.48 and t2 ≈ 1890.
            ' Combined with the t1 example above, the result is ≈ 252.
            Dim t2 As Double = (objSpurPinion.dblSac / (dblCp * objSpurPinion.dblSH) * (objSpurPinion.dblZN * objSpurPinion.dblCH) / (objSpurPinion.dblKT * objSpurPinion.dblKR)) ^ 2
            Return t1 * t2
        End Get
    End Property

    'Gives the smaller face width... for use in equations
    Public ReadOnly Property dblF() As Double
        Get
            ' When the widths are equal the pinion's width is returned, which is the same number.
            If (objSpurGear.dblFaceWidth < objSpurPinion.dblFaceWidth) Then
                Return objSpurGear.dblFaceWidth
            Else
                Return objSpurPinion.dblFaceWidth
            End If

        End Get
    End Property

    '' Elastic Coefficient sqrt (psi)   book page (5-10-248)
    Public ReadOnly Property dblCp() As Double
        Get
            ' Elastic coefficient from both materials: sqrt(1 / (pi * ((1 - u1^2)/E1 + (1 -
            ' u2^2)/E2))). For two steels with u = 0.3 and E = 30,000,000, each term is ≈
            ' 3.033e-8, t0 ≈ 1.906e-7 and Cp ≈ 2291.
            Dim t0, t1 As Double
            Dim u1 As Double = objSpurPinion.sngPoissonsRatio
            Dim u2 As Double = objSpurGear.sngPoissonsRatio

            t0 = PI * ((1 - u1 ^ 2) / objSpurPinion.sngModulusOfElasticityPSI + (1 - u2 ^ 2) / objSpurGear.sngModulusOfElasticityPSI)
            t1 = Sqrt(1 / t0)

            ' The getter writes its result into both gear objects, so any read, including those
            ' inside dblKac and dblsc, refreshes their stored Cp.
            objSpurGear.dblCp = t1
            objSpurPinion.dblCp = t1
            Return t1
        End Get

    End Property

    'Load Distribution Factor  
    Public ReadOnly Property dblK() As Double
        Get
            ' Tooth load per unit of center distance times face width, divided by CG. It is then
            ' scaled by the square of the pinion's Inch value, so the result depends on the unit
            ' setting held there.
            Dim t1 As Double = mySpurSizingp.dblToothLoad / (objAPSpurGear.dblCenterDistanceActual * dblF) * (1 / dblCG)
            Return t1 * (objSpurPinion.Inch ^ 2)
        End Get
    End Property

    Public ReadOnly Property dblCG As Double
        Get
            ' CG = mg/(mg - 1) for an internal gear and mg/(mg + 1) otherwise. With 40 and 20
            ' teeth (mg = 2) the external case gives 0.667 and the internal case gives 2. An
            ' internal pair with mg = 1 makes the denominator zero.
            If objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                Return dblmg / (dblmg - 1)
            Else
                Return dblmg / (dblmg + 1)
            End If

        End Get
    End Property

    'Ref: Book page (5-10-250)
    Public ReadOnly Property dbld() As Double
        Get
            ' Splits twice the actual center distance by mg ± 1. With center distance 3 and mg =
            ' 2, the external case gives 2 and the internal case gives 6.
            If objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                Return 2 * objAPSpurGear.dblCenterDistanceActual / (dblmg - 1)
            Else
                Return 2 * objAPSpurGear.dblCenterDistanceActual / (dblmg + 1)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Gear-to-pinion tooth ratio. Visual Basic's / returns a Double, so 45 and 20 give 2.25 rather
    ''' than a truncated 2.
    ''' </summary>
    Public ReadOnly Property dblmg() As Double
        Get
            Return objSpurGear.intNumberOfTeeth / objSpurPinion.intNumberOfTeeth
        End Get
    End Property

    ' Contact Stress   'PDF page 248
    Public ReadOnly Property dblsc() As Double
        Get
            ' Unlike dblKac, this takes its K and Cf factors from the gear object. The two agree
            ' as long as the factors are edited through this form, which writes both.
            With objSpurGear

                Dim t0, t1 As Double

                ' t0 = Ko*Kv*Ks*(Km/(C*F))*(Cf/I), where C is the actual center distance and F the
                ' smaller face width. The tooth load is multiplied in on the next line before the
                ' square root.
                t0 = .dblKo * .dblKv * .dblKs * (.dblKm / (objAPSpurGear.dblCenterDistanceActual * dblF) * (.dblCf / mySpurSizingp.dblI))
                t1 = dblCp * Sqrt(mySpurSizingp.dblToothLoad * t0)

                ' The stress is scaled by the gear's Inch value, paralleling the unit scaling in
                ' dblK.
                Return t1 * .Inch

            End With
        End Get
    End Property


    'Sub so txtRPMp.Text enter key can refresh the page
    Private Sub txtRPMp_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtRPMp.KeyPress
        ' Character 13 is Enter. It applies the entry at once through the LostFocus logic, and
        ' marking the key handled keeps the text box from processing the carriage return.
        If e.KeyChar = ChrW(13) Then
            txtRPMp_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' sender.text is read late-bound and converted implicitly to the RPM property's type. Text
    ''' that cannot be converted raises a conversion error here.
    ''' </summary>
    Private Sub txtRPMp_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRPMp.LostFocus

        'This enables you to type values into the RPM
        'Will not be do a recalculate that must be done by hitting refresh
        objAPSpurPinion.RPM = sender.text

        UpdateTextBoxes()

    End Sub

    Private Sub txtRPMp_TextChanged(sender As Object, e As System.EventArgs) Handles txtRPMp.TextChanged

    End Sub

    'Sub so btnRefresh.Click updates the page
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' Both sizing objects are recalculated before redisplay, so bending results pick up edits
        ' stored since the last refresh.
        mySpurSizingp.Recalculate()
        mySpurSizingg.Recalculate()
        frmDraleLor.picScreen.Refresh()

        UpdateTextBoxes()
    End Sub

    'Sub so txtSafePSIp.Text enter key can refresh the page
    Private Sub txtSafePSIp_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSafePSIp.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtSafePSIp_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtSafePSIp_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSafePSIp.LostFocus

        'This enables to type values into the SafePSI
        'Will not be do a recalculate that must be done by hitting refresh

        mySpurSizingp.myS.Safe_Bending_Strength_PSI = sender.text
        ' The safe bending strength is stored on the sizing object's myS. The display reads it
        ' back from objSpurPinion, so whether it appears changed depends on those being the same
        ' object.
        UpdateTextBoxes()

    End Sub

    Private Sub txtSafePSIp_TextChanged(sender As Object, e As System.EventArgs) Handles txtSafePSIp.TextChanged

    End Sub

    Private Sub txtSafePSIg_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSafePSIg.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtSafePSIg_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtSafePSIg_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSafePSIg.LostFocus

        'This enables to type values into the SafePSI
        'Will not be do a recalculate that must be done by hitting refresh


        mySpurSizingg.myS.Safe_Bending_Strength_PSI = sender.text

        UpdateTextBoxes()

    End Sub

    Private Sub txtSafePSIg_TextChanged(sender As Object, e As System.EventArgs) Handles txtSafePSIg.TextChanged

    End Sub

    'Sub so txtW.Text enter key can refresh the page
    Private Sub txtW_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtW.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtW_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtW_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtW.LostFocus

        'This enables to type values into the txtW
        'Will not be do a recalculate that must be done by hitting refresh

        mySpurSizingp.ToothLoad = sender.text
        ' Both sizing objects receive the same typed load, keeping the shared-load assumption used
        ' in UpdateTextBoxes.
        mySpurSizingg.ToothLoad = sender.text
        UpdateTextBoxes()

    End Sub

    Private Sub txtW_TextChanged(sender As Object, e As System.EventArgs) Handles txtW.TextChanged

    End Sub


    'Sub so txtTorquep.Text enter key can refresh the page
    Private Sub txtTorquep_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTorquep.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtTorquep_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtTorquep_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTorquep.LostFocus

        'This enables to type values into the Torquep
        'Will not be do a recalculate that must be done by hitting refresh

        mySpurSizingp.myS.Transmitted_Pinion_Torque_T = sender.text
        UpdateTextBoxes()

    End Sub

    Private Sub txtTorquep_TextChanged(sender As Object, e As System.EventArgs) Handles txtTorquep.TextChanged

    End Sub


    'Sub so txtHPp.Text enter key can refresh the page
    Private Sub txtHPp_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtHPp.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtHPp_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtHPp_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHPp.LostFocus

        'This enables to type values into the HPp
        'Will not be do a recalculate that must be done by hitting refresh

        mySpurSizingp.HorsePower = sender.text
        ' Setting HorsePower changes the pinion sizing object only. Torque and tooth load are
        ' redisplayed from whatever that object now reports.
        UpdateTextBoxes()

    End Sub

    Private Sub txtHPp_TextChanged(sender As Object, e As System.EventArgs) Handles txtHPp.TextChanged

    End Sub

    Private Sub cboLoadingType_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboLoadingType.MouseWheel
        ' Passes the combo box's wheel event on to the form's own wheel handling as well.
        OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' The combo text must exactly match a LoadingType member name. Enum.Parse throws an
    ''' ArgumentException for any other text.
    ''' </summary>
    Private Sub cboLoadingType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLoadingType.SelectedIndexChanged
        'Convert to an integer because that's what LoadingType is
        Dim theType As Object = CType([Enum].Parse(GetType(LoadingType), sender.text), LoadingType)

        ' The same loading type goes to both gear objects, then both sizing objects recalculate,
        ' so the change takes effect without pressing Refresh.
        objSpurGear.intLoadingType = theType
        objSpurPinion.intLoadingType = theType

        mySpurSizingp.Recalculate()
        mySpurSizingg.Recalculate()

        UpdateTextBoxes()

    End Sub


    Private Sub btnClipboard_Click(sender As System.Object, e As System.EventArgs) Handles btnClipboard.Click
        ' CaptureForm1 replaces m_Image, so the clipboard receives the latest snapshot of the
        ' form.
        CaptureForm1()
        Clipboard.SetDataObject(m_Image)
        MessageBox.Show("The image was saved to the clipboard.", _
                              "NorlaTo - Capture to clipboard")

    End Sub

    ''' <summary>
    ''' Copies the form's on-screen pixels into m_Image using GDI BitBlt between the form's device
    ''' context and a bitmap's context.
    ''' </summary>
    Private Sub CaptureForm1()

        'Adding this fixed the pdf issue.
        exitFlag = False
        ' exitFlag and Pause are shared with code outside this method. The half-second wait runs
        ' before the screen is read.
        Pause(500)

        Dim g1 As Graphics
        g1 = Me.CreateGraphics()

        ' Disposes the previous snapshot before replacing it so its bitmap resources are released.
        ' The bitmap takes its resolution from the form's Graphics.
        If m_Image IsNot Nothing Then m_Image.Dispose()
        m_Image = New Bitmap(Me.Width + 4, Me.Height + 4, g1)

        Dim g2 As Graphics
        g2 = Graphics.FromImage(m_Image)

        ' Each Graphics is locked while its HDC is held. Both handles must be released before the
        ' Graphics objects are disposed, which is why ReleaseHdc precedes Dispose.
        Dim dc1 As IntPtr = g1.GetHdc
        Dim dc2 As IntPtr = g2.GetHdc
        ' &HCC0020 is the GDI SRCCOPY raster operation, a straight pixel copy. The negative source
        ' offsets shift which part of the form lands at the bitmap's origin.
        GDI32.BitBlt(dc2, 0, 0, Me.Width, Me.Height, dc1, -5, -27, &HCC0020)
        g1.ReleaseHdc(dc1)
        g2.ReleaseHdc(dc2)
        g1.Dispose()
        g2.Dispose()

    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub

    'Sub txtKo.Text enter key can refresh the page
    Private Sub txtKo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtKo.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtKo_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtKo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKo.LostFocus

        ' ExtractSimpleValue parses the text and reports success through goodValue. The same
        ' pattern repeats for Kv, Ks, ZN, CH, SH, KT and KR.
        Dim str As String = sender.text
        Dim v1 As Double
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False

            ' Only values above 0.5 and up to 2 are stored. For example, 0.5 itself or 2.1 is
            ' ignored, and UpdateTextBoxes then restores the old value in the box.
            If v1 > 0.5 And v1 <= 2 Then
                ' Gear and pinion are set together because dblsc reads the gear's factor and
                ' dblKac reads the pinion's.
                objSpurGear.dblKo = v1
                objSpurPinion.dblKo = v1
            End If

        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtKo_TextChanged(sender As Object, e As System.EventArgs) Handles txtKo.TextChanged

    End Sub


    'Sub txtKv.Text enter key can refresh the page
    Private Sub txtKv_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtKv.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtKv_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtKv_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKv.LostFocus

        Dim str As String = sender.text
        Dim v1 As Double
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False

            ' Same 0.5 < v ≤ 2 window as Ko. An accepted value updates both gear objects.
            If v1 > 0.5 And v1 <= 2 Then
                objSpurGear.dblKv = v1
                objSpurPinion.dblKv = v1
            End If

        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtKv_TextChanged(sender As Object, e As System.EventArgs) Handles txtKv.TextChanged

    End Sub

    'Sub so txtKs.Text enter key can refresh the page
    Private Sub txtKs_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtKs.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtKs_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtKs_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKs.LostFocus

        Dim str As String = sender.text
        Dim v1 As Double
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False

            If v1 > 0.5 And v1 <= 2 Then
                objSpurGear.dblKs = v1
                objSpurPinion.dblKs = v1
            End If

        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtKs_TextChanged(sender As Object, e As System.EventArgs) Handles txtKs.TextChanged

    End Sub


    'Sub txtZN.Text enter key can refresh the page
    Private Sub txtZN_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtZN.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtZN_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtZN_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtZN.LostFocus

        Dim str As String = sender.text
        Dim v1 As Double
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False


            ' ZN uses the same acceptance window as the other factors, so a value of exactly 0.5
            ' is rejected.
            If v1 > 0.5 And v1 <= 2 Then
                objSpurGear.dblZN = v1
                objSpurPinion.dblZN = v1
            End If

        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtZN_TextChanged(sender As Object, e As System.EventArgs) Handles txtZN.TextChanged

    End Sub

    'Sub txtCH.Text enter key can refresh the page
    Private Sub txtCH_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCH.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtCH_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtCH_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCH.LostFocus

        Dim str As String = sender.text
        Dim v1 As Double
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False


            ' CH is limited to the same 0.5–2 window and set on both gears.
            If v1 > 0.5 And v1 <= 2 Then
                objSpurGear.dblCH = v1
                objSpurPinion.dblCH = v1
            End If
        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtCH_TextChanged(sender As Object, e As System.EventArgs) Handles txtCH.TextChanged

    End Sub

    'Sub txtSH.Text enter key can refresh the page
    Private Sub txtSH_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSH.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtSH_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtSH_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSH.LostFocus

        Dim str As String = sender.text
        Dim v1 As Double
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False

            ' SH divides Sac in dblKac, and the lower bound of the window keeps it above 0.5.
            If v1 > 0.5 And v1 <= 2 Then
                objSpurGear.dblSH = v1
                objSpurPinion.dblSH = v1
            End If

        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtSH_TextChanged(sender As Object, e As System.EventArgs) Handles txtSH.TextChanged

    End Sub

    'Sub txtKT.Text enter key can refresh the page
    Private Sub txtKT_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtKT.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtKT_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtKT_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKT.LostFocus

        Dim str As String = sender.text
        Dim v1 As Double
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False

            ' KT divides in dblKac, and the window keeps it above 0.5.
            If v1 > 0.5 And v1 <= 2 Then
                objSpurGear.dblKT = v1
                objSpurPinion.dblKT = v1
            End If

        End If


        UpdateTextBoxes()

    End Sub

    Private Sub txtKT_TextChanged(sender As Object, e As System.EventArgs) Handles txtKT.TextChanged

    End Sub


    'Sub txtKr.Text enter key can refresh the page
    Private Sub txtKR_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtKR.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtKR_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtKR_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKR.LostFocus

        Dim str As String = sender.text
        Dim v1 As Double
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False

            ' KR is range-checked like the other factors and applied to both gears.
            If v1 > 0.5 And v1 <= 2 Then
                objSpurGear.dblKR = v1
                objSpurPinion.dblKR = v1
            End If

        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtKR_TextChanged(sender As Object, e As System.EventArgs) Handles txtKR.TextChanged

    End Sub

    'Sub so txtup.Text enter key can refresh the page
    Private Sub txtup_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtup.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtup_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub


    Private Sub txtup_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtup.LostFocus

        'will need this for textbox validation
        Dim str As String = Replace(sender.text, ",", "")

        Dim v1 As Single
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False

            ' No range check is applied, and only the pinion's ratio changes. The new value flows
            ' into dblCp on the next redisplay.
            objSpurPinion.sngPoissonsRatio = v1
        End If

        UpdateTextBoxes()


    End Sub

    Private Sub txtup_TextChanged(sender As Object, e As System.EventArgs) Handles txtup.TextChanged

    End Sub

    'Sub so txtug.Text enter key can refresh the page
    Private Sub txtug_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtug.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtug_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtug_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtug.LostFocus


        'will need this for textbox validation
        Dim str As String = Replace(sender.text, ",", "")

        Dim v1 As Single
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False

            ' Only the gear's Poisson's ratio changes. dblCp combines it with the pinion's on the
            ' next read.
            objSpurGear.sngPoissonsRatio = v1

        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtug_TextChanged(sender As Object, e As System.EventArgs) Handles txtug.TextChanged

    End Sub


    'Sub so txtEp.Text enter key can refresh the page
    Private Sub txtEp_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtEp.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtEp_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub


    Private Sub txtEp_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEp.LostFocus


        'will need this for textbox validation
        Dim str As String = Replace(sender.text, ",", "")

        Dim v1 As Single
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False

            ' Unlike the dimensionless factors, the modulus has no range limit. It is stored as
            ' Single and feeds dblCp directly.
            objSpurPinion.sngModulusOfElasticityPSI = v1

        End If

        UpdateTextBoxes()

    End Sub


    Private Sub txtEp_TextChanged(sender As Object, e As System.EventArgs) Handles txtEp.TextChanged

    End Sub

    'Sub so txtEg.Text enter key can refresh the page
    Private Sub txtEg_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtEg.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtEg_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub


    Private Sub txtEg_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEg.LostFocus


        'will need this for textbox validation
        Dim str As String = Replace(sender.text, ",", "")

        Dim v1 As Single
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False

            ' Sets the gear's modulus only, so gear and pinion materials can differ in the Cp
            ' calculation.
            objSpurGear.sngModulusOfElasticityPSI = v1

        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtEg_TextChanged(sender As Object, e As System.EventArgs) Handles txtEg.TextChanged

    End Sub

    Private Sub txtI_TextChanged(sender As Object, e As EventArgs) Handles txtI.TextChanged

    End Sub

    'Sub so txtPSIAllowable_sac.Text enter key can refresh the page
    Private Sub txtPSIAllowable_sac_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPSIAllowable_sac.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtPSIAllowable_sac_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub


    Private Sub txtPSIAllowable_sac_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPSIAllowable_sac.LostFocus


        'will need this for textbox validation
        Dim str As String = Replace(sender.text, ",", "")

        Dim v1 As Single
        Dim goodValue As Boolean
        ExtractSimpleValue(str, v1, 4, goodValue)

        If goodValue Then
            goodValue = False

            ' Sac is written to both objects. Only the pinion's copy enters dblKac, while the
            ' gear's copy is what the text box shows.
            objSpurGear.dblSac = v1
            objSpurPinion.dblSac = v1

        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtPSIAllowable_sac_TextChanged(sender As Object, e As System.EventArgs) Handles txtPSIAllowable_sac.TextChanged

    End Sub

End Class
