''' <summary>
''' Dialog that turns a silent-chain pitch picked in cboChainPitch and a tooth count from nupTeeth
''' into sprocket dimensions, shows them in text boxes, and can copy them onto the active Spur
''' component. No result is cached: each function rereads the controls, and the first four
''' characters of the pitch text choose the inch or metric branch, the 3/16 special cases, the
''' pressure angle and the over-pin tolerance row. Changing either control runs UpdateText to refill
''' the boxes. btnApply writes the same values, plus a minimum tooth thickness from a second search,
''' into the Spur and refreshes the main display. Tooth thicknesses come from searches that call
''' Tolerance.GetOverPinMeasurement until its result passes an over-pin target derived from dblOPD.
''' </summary>
Public Class frmSilentChain

    ''' <summary>
    ''' DialogResult is set before Close so that a caller using ShowDialog can tell which button
    ''' ended the dialog.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every change in tooth count recomputes and redisplays all dimensions, including the
    ''' iterative tooth-thickness search.
    ''' </summary>
    Private Sub nupTeeth_ValueChanged(sender As Object, e As EventArgs) Handles nupTeeth.ValueChanged
        UpdateText()
    End Sub

    Function dblPitch() As Double
        ' Both 3/16 entries are handled here, the metric one in mm. They must be caught first because Val would stop
        ' at the slash and read "3/16" as 3.
        If Strings.Left(cboChainPitch.Text, 4) = "3/16" Then Return 0.1875
        ' The metric 3/16 entry returns 0.1875 × 25.4 = 4.7625 mm, so the rest of the form works
        ' in millimetres for it.
        If Strings.Left(cboChainPitch.Text, 4) = "4.76" Then Return 0.1875 * 25.4
        ' Metric entries are recognised only by the text "mm". Their number is everything before
        ' the first "m", so an entry such as "12.7 mm" gives Val("12.7 ") = 12.7.
        If InStr(cboChainPitch.Text, "mm") <> 0 Then
            Dim Position As Integer = InStr(cboChainPitch.Text, "m")
            Return Val(Strings.Left(cboChainPitch.Text, Position - 1))
        Else
            ' Inch entries read at most five characters, so the number must fit in that width. For
            ' example, "0.500 in" gives 0.5.
            Return Val(Strings.Left(cboChainPitch.Text, 5))
        End If
    End Function

    ''' <summary>
    ''' Returns the pressure angle in degrees. The two 3/16 entries get 35 and every other entry
    ''' gets 30. dblOPD converts the value to radians, and btnApply stores it on the Spur.
    ''' </summary>
    Function dblPA() As Double
        'Use 30 degrees for English teeth
        If Strings.Left(cboChainPitch.Text, 4) = "3/16" Or Strings.Left(cboChainPitch.Text, 4) = "4.76" Then
            Return 35
        Else
            Return 30
        End If
    End Function

    ''' <summary>
    ''' Inch and strDecimals use the same "mm" test as dblPitch, so units, scaling and pitch parsing
    ''' always agree.
    ''' </summary>
    Function LengthUnits() As String
        If InStr(cboChainPitch.Text, "mm") <> 0 Then Return "mm"
        Return "in"
    End Function

    Function strDecimals() As String
        If LengthUnits() = "in" Then Return "0.0000"
        Return "0.000"
    End Function

    Function intTeeth() As Integer
        ' A zero count is replaced by 20. Assigning the control's Value raises
        ' nupTeeth_ValueChanged, so reaching this line from inside UpdateText starts UpdateText
        ' again.
        If nupTeeth.Value = 0 Then nupTeeth.Value = 20
        Return CInt(nupTeeth.Value)
    End Function

    ''' <summary>
    ''' Pitch diameter is pitch / sin(π / N). For example, a 0.5 in pitch with 20 teeth gives 0.5 /
    ''' sin(9°) = 0.5 / 0.15643 ≈ 3.1962 in.
    ''' </summary>
    Function dblPitchDiameter() As Double
        Return dblPitch() / Math.Sin(Math.PI / intTeeth())
    End Function

    ''' <summary>
    ''' Pin diameter in the selected units. The two 3/16 entries use fixed values. Other pitches use
    ''' 0.625 × pitch, so a 0.5 in pitch gets a 0.3125 in pin.
    ''' </summary>
    Function dblPin() As Double
        If Strings.Left(cboChainPitch.Text, 4) = "3/16" Then
            Return 0.1250625
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "4.76" Then
            Return 3.1765874999999997
        Else
            Return dblPitch() * 0.625
        End If
    End Function

    ''' <summary>
    ''' Over-pin diameter. The pressure angle is converted to radians and reduced by π / N before it
    ''' goes to Formulas.Csc, and pitch diameter and pin come from the functions above.
    ''' </summary>
    Private Function dblOPD() As Double
        If Strings.Left(cboChainPitch.Text, 4) = "3/16" Or Strings.Left(cboChainPitch.Text, 4) = "4.76" Then
            'Use formulas from ANSI B29.2M, Inverted Tooth (Silent) Chains, Page 10, 
            If Formulas.IsEven(intTeeth) Then
                ' Even tooth counts place the pins directly opposite each other, so the pin
                ' diameter is added straight to the reduced pitch diameter. The 3/16 branch uses
                ' the factor 0.16.
                Return dblPitchDiameter() - (0.16 * dblPitch() * Formulas.Csc(dblPA() * (Math.PI / 180) - Math.PI / intTeeth())) + dblPin()
            Else
                ' Odd tooth counts leave the pins half a tooth apart. The reduced diameter is
                ' multiplied by cos(π / 2N) before the pin is added; for 21 teeth that factor is
                ' cos(π/42) ≈ 0.9972.
                Dim Exp1 As Double = Math.Cos(Math.PI / 2 / intTeeth)
                Dim exp2 As Double = dblPitchDiameter() - (0.16 * dblPitch() * Formulas.Csc(dblPA() * (Math.PI / 180) - Math.PI / intTeeth()))
                Return Exp1 * exp2 + dblPin()
            End If
        Else
            'Use formulas from ANSI B29.2M, Inverted Tooth (Silent) Chains, Page 12,Fig 4
            If Formulas.IsEven(intTeeth) Then
                ' The other pitches have the same structure as the 3/16 branch, with the factor
                ' 0.125 in place of 0.16.
                Return dblPitchDiameter() - (0.125 * dblPitch() * Formulas.Csc(dblPA() * (Math.PI / 180) - Math.PI / intTeeth())) + dblPin()
            Else
                Dim Exp1 As Double = Math.Cos(Math.PI / 2 / intTeeth)
                Dim exp2 As Double = dblPitchDiameter() - (0.125 * dblPitch() * Formulas.Csc(dblPA() * (Math.PI / 180) - Math.PI / intTeeth()))
                Return Exp1 * exp2 + dblPin()
            End If
        End If
    End Function

    ''' <summary>
    ''' Over-pin tolerance, picked by the first four characters of the pitch text and then by
    ''' tooth-count bands. The bounds are exclusive, so for "0.50", 40 teeth falls below 64 and
    ''' returns 0.007. Metric entries return millimetre values, and any entry not listed returns 0.
    ''' </summary>
    Private Function dblOPD_tol() As Double
        If Strings.Left(cboChainPitch.Text, 4) = "3/16" Then
            If intTeeth < 64 Then
                Return 0.004
            Else
                Return 0.005
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "4.76" Then
            If intTeeth < 64 Then
                Return 0.1
            Else
                Return 0.13
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "0.37" Then
            If intTeeth < 36 Then
                Return 0.005
            ElseIf intTeeth < 64 Then
                Return 0.006
            ElseIf intTeeth < 121 Then
                Return 0.007
            Else
                Return 0.008
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "9.52" Then
            If intTeeth < 36 Then
                Return 0.13
            ElseIf intTeeth < 64 Then
                Return 0.15
            ElseIf intTeeth < 121 Then
                Return 0.18
            Else
                Return 0.2
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "0.50" Then
            If intTeeth < 16 Then
                Return 0.005
            ElseIf intTeeth < 36 Then
                Return 0.006
            ElseIf intTeeth < 64 Then
                Return 0.007
            ElseIf intTeeth < 100 Then
                Return 0.008
            ElseIf intTeeth < 144 Then
                Return 0.009
            Else
                Return 0.01
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "12.7" Then
            If intTeeth < 16 Then
                Return 0.13
            ElseIf intTeeth < 36 Then
                Return 0.15
            ElseIf intTeeth < 64 Then
                Return 0.18
            ElseIf intTeeth < 100 Then
                Return 0.2
            ElseIf intTeeth < 144 Then
                Return 0.23
            Else
                Return 0.25
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "0.62" Then
            If intTeeth < 25 Then
                Return 0.006
            ElseIf intTeeth < 36 Then
                Return 0.007
            ElseIf intTeeth < 49 Then
                Return 0.008
            ElseIf intTeeth < 64 Then
                Return 0.009
            ElseIf intTeeth < 121 Then
                Return 0.01
            ElseIf intTeeth < 144 Then
                Return 0.011
            Else
                Return 0.012
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "15.8" Then
            If intTeeth < 25 Then
                Return 0.15
            ElseIf intTeeth < 36 Then
                Return 0.18
            ElseIf intTeeth < 49 Then
                Return 0.2
            ElseIf intTeeth < 64 Then
                Return 0.23
            ElseIf intTeeth < 121 Then
                Return 0.25
            ElseIf intTeeth < 144 Then
                Return 0.28
            Else
                Return 0.3
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "0.75" Then
            If intTeeth < 16 Then
                Return 0.006
            ElseIf intTeeth < 25 Then
                Return 0.007
            ElseIf intTeeth < 36 Then
                Return 0.008
            ElseIf intTeeth < 49 Then
                Return 0.009
            ElseIf intTeeth < 64 Then
                Return 0.01
            ElseIf intTeeth < 100 Then
                Return 0.011
            ElseIf intTeeth < 121 Then
                Return 0.012
            ElseIf intTeeth < 144 Then
                Return 0.013
            Else
                Return 0.014
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "19.0" Then
            If intTeeth < 16 Then
                Return 0.15
            ElseIf intTeeth < 25 Then
                Return 0.18
            ElseIf intTeeth < 36 Then
                Return 0.2
            ElseIf intTeeth < 49 Then
                Return 0.23
            ElseIf intTeeth < 64 Then
                Return 0.25
            ElseIf intTeeth < 100 Then
                Return 0.28
            ElseIf intTeeth < 121 Then
                Return 0.3
            ElseIf intTeeth < 144 Then
                Return 0.33
            Else
                Return 0.36
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "1.00" Then
            If intTeeth < 16 Then
                Return 0.007
            ElseIf intTeeth < 25 Then
                Return 0.008
            ElseIf intTeeth < 36 Then
                Return 0.009
            ElseIf intTeeth < 49 Then
                Return 0.01
            ElseIf intTeeth < 64 Then
                Return 0.011
            ElseIf intTeeth < 81 Then
                Return 0.012
            ElseIf intTeeth < 100 Then
                Return 0.013
            ElseIf intTeeth < 121 Then
                Return 0.014
            ElseIf intTeeth < 144 Then
                Return 0.015
            Else
                Return 0.016
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "25.4" Then
            If intTeeth < 16 Then
                Return 0.18
            ElseIf intTeeth < 25 Then
                Return 0.2
            ElseIf intTeeth < 36 Then
                Return 0.23
            ElseIf intTeeth < 49 Then
                Return 0.25
            ElseIf intTeeth < 64 Then
                Return 0.28
            ElseIf intTeeth < 81 Then
                Return 0.3
            ElseIf intTeeth < 100 Then
                Return 0.33
            ElseIf intTeeth < 121 Then
                Return 0.36
            ElseIf intTeeth < 144 Then
                Return 0.38
            Else
                Return 0.4
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "1.25" Then
            If intTeeth < 16 Then
                Return 0.008
            ElseIf intTeeth < 25 Then
                Return 0.009
            ElseIf intTeeth < 36 Then
                Return 0.01
            ElseIf intTeeth < 49 Then
                Return 0.011
            ElseIf intTeeth < 64 Then
                Return 0.013
            ElseIf intTeeth < 81 Then
                Return 0.014
            ElseIf intTeeth < 100 Then
                Return 0.015
            ElseIf intTeeth < 121 Then
                Return 0.017
            ElseIf intTeeth < 144 Then
                Return 0.018
            Else
                Return 0.019
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "31.7" Then
            If intTeeth < 16 Then
                Return 0.2
            ElseIf intTeeth < 25 Then
                Return 0.23
            ElseIf intTeeth < 36 Then
                Return 0.25
            ElseIf intTeeth < 49 Then
                Return 0.28
            ElseIf intTeeth < 64 Then
                Return 0.33
            ElseIf intTeeth < 81 Then
                Return 0.36
            ElseIf intTeeth < 100 Then
                Return 0.38
            ElseIf intTeeth < 121 Then
                Return 0.43
            ElseIf intTeeth < 144 Then
                Return 0.46
            Else
                Return 0.48
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "1.50" Then
            If intTeeth < 16 Then
                Return 0.008
            ElseIf intTeeth < 25 Then
                Return 0.01
            ElseIf intTeeth < 36 Then
                Return 0.011
            ElseIf intTeeth < 49 Then
                Return 0.013
            ElseIf intTeeth < 64 Then
                Return 0.014
            ElseIf intTeeth < 81 Then
                Return 0.016
            ElseIf intTeeth < 100 Then
                Return 0.017
            ElseIf intTeeth < 121 Then
                Return 0.019
            ElseIf intTeeth < 144 Then
                Return 0.02
            Else
                Return 0.022
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "38.1" Then
            If intTeeth < 16 Then
                Return 0.2
            ElseIf intTeeth < 25 Then
                Return 0.25
            ElseIf intTeeth < 36 Then
                Return 0.28
            ElseIf intTeeth < 49 Then
                Return 0.33
            ElseIf intTeeth < 64 Then
                Return 0.36
            ElseIf intTeeth < 81 Then
                Return 0.4
            ElseIf intTeeth < 100 Then
                Return 0.43
            ElseIf intTeeth < 121 Then
                Return 0.48
            ElseIf intTeeth < 144 Then
                Return 0.51
            Else
                Return 0.56
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "2.00" Then
            If intTeeth < 16 Then
                Return 0.01
            ElseIf intTeeth < 25 Then
                Return 0.012
            ElseIf intTeeth < 36 Then
                Return 0.014
            ElseIf intTeeth < 49 Then
                Return 0.016
            ElseIf intTeeth < 64 Then
                Return 0.018
            ElseIf intTeeth < 81 Then
                Return 0.02
            ElseIf intTeeth < 100 Then
                Return 0.022
            ElseIf intTeeth < 121 Then
                Return 0.024
            ElseIf intTeeth < 144 Then
                Return 0.026
            Else
                Return 0.028
            End If
        ElseIf Strings.Left(cboChainPitch.Text, 4) = "50.8" Then
            If intTeeth < 16 Then
                Return 0.25
            ElseIf intTeeth < 25 Then
                Return 0.3
            ElseIf intTeeth < 36 Then
                Return 0.36
            ElseIf intTeeth < 49 Then
                Return 0.4
            ElseIf intTeeth < 64 Then
                Return 0.46
            ElseIf intTeeth < 81 Then
                Return 0.51
            ElseIf intTeeth < 100 Then
                Return 0.56
            ElseIf intTeeth < 121 Then
                Return 0.61
            ElseIf intTeeth < 144 Then
                Return 0.66
            Else
                Return 0.71
            End If
        End If
        ' With a zero tolerance, dblToothThicknessMinimum searches against the nominal over-pin
        ' value, the same target dblToothThickness uses.
        Return 0
    End Function

    Function dblMinor() As Double
        Return dblPitch() * (Formulas.Cotan(Math.PI / intTeeth()) - 1.16)
    End Function

    Function dblOD() As Double
        'Use equations from "Geometry of Tooth Profile of Inverted Tooth (Silent Chain)", ASME B29.2M-2007 Section 8.2.2.2 U.S. Customary Units
        Dim alpha As Double = 0.5235987546543478 - 2 * Math.PI / intTeeth()
        Dim Pitch_line As Double = dblPitch() * (0.5 - 3 / 8 * Formulas.Secant(alpha)) * (Formulas.Cotan(alpha)) + 0.11 * dblPitch()
        Dim R As Double = 0.15 * dblPitch()
        Dim Alpha_right_side_RADIANS As Double = alpha
        Dim x_R As Double = Pitch_line * Math.Cos(Alpha_right_side_RADIANS) - Math.Sqrt(R ^ 2 - (Pitch_line * Math.Sin(Alpha_right_side_RADIANS)) ^ 2)
        Dim flank_perpendicular As Double = dblPitch() * (Formulas.Cotan(Math.PI / intTeeth()) - 0.22)
        Dim y_distance_to_pmt As Double = Pitch_line + flank_perpendicular / 2
        Return 2 * Math.Sqrt(x_R ^ 2 + y_distance_to_pmt ^ 2 - 2 * x_R * y_distance_to_pmt * Math.Cos(Alpha_right_side_RADIANS))
    End Function

    Function Inch() As Double
        If InStr(cboChainPitch.Text, "mm") <> 0 Then Return 25.4
        Return 1
    End Function

    ''' <summary>
    ''' The search aims at the nominal over-pin value minus its tolerance. Otherwise it matches
    ''' dblToothThickness, and btnApply stores both results on the Spur.
    ''' </summary>
    Function dblToothThicknessMinimum() As Double 'Find the largest tooth thickness that meets the over pin measurement minimum
        Dim dblOverPin As Double, dblPressureA As Double = dblPA()
        Dim dblPitchDia As Double = dblPitchDiameter(), start As Double = (-0.2), increment As Double = 0.01
        Dim dblPinDia As Double = dblPin(), ToothThickness As Double, solution As Double, dblMeasurement As Double
        ' theta is the tooth count divided by the pitch diameter, which is teeth per unit of
        ' diameter in the selected units.
        Dim theta As Double = intTeeth / dblPitchDiameter()
        dblMeasurement = dblOPD() - dblOPD_tol()
        Do
            ' Each pass scans upward from start toward 5 × Inch(). The first thickness whose
            ' over-pin value exceeds the target is kept, and the loop variable is set to 56 ×
            ' Inch() so the For ends at once.
            For ToothThickness = start To 5 * Inch() Step increment
                'Calculate the theoretical over pin measurement from the coordinates of the actual tooth profile.
                dblOverPin = Tolerance.GetOverPinMeasurement(dblPressureA, intTeeth(), dblPitchDia,
                 dblPinDia, ToothThickness, theta, dblPA(),
              0, dblPitch(), False, False, 0)
                If dblOverPin > dblMeasurement Then solution = ToothThickness : ToothThickness = 56 * Inch() 'Value greater than correct value
            Next
            ' The next pass restarts one step below the last hit, using a step ten times finer.
            ' For example, a hit at 0.31 with step 0.01 restarts at 0.30 with step 0.001, until
            ' the step falls below 1e-7. If a pass finds no hit, solution keeps its previous
            ' value, which is 0 before any hit.
            start = solution - increment
            increment /= 10
        Loop Until increment < 0.0000001
        Return solution
    End Function

    ''' <summary>
    ''' Coarse-to-fine search for the tooth thickness whose computed over-pin value first rises past
    ''' the nominal dblOPD. Its result fills txtToothThickness and Spur.dblToothThickness.
    ''' </summary>
    Function dblToothThickness() As Double
        Dim dblOverPin As Double, dblPressureA As Double = dblPA()
        Dim dblPitchDia As Double = dblPitchDiameter(), start As Double = (-0.2), increment As Double = 0.01
        Dim dblPinDia As Double = dblPin(), ToothThickness As Double, solution As Double, dblMeasurement As Double
        Dim theta As Double = intTeeth / dblPitchDiameter()
        dblMeasurement = dblOPD()
        Do
            ' The search range starts at -0.2 and reaches 5 × Inch(), so its upper limit grows
            ' with metric units. The starting step of 0.01 is the same in both unit systems.
            For ToothThickness = start To 5 * Inch() Step increment
                'Calculate the theoretical over pin measurement from the coordinates of the actual tooth profile.
                dblOverPin = Tolerance.GetOverPinMeasurement(dblPressureA, intTeeth(), dblPitchDia,
                                 dblPinDia, ToothThickness, theta, dblPA(),
                              0, dblPitch(), False, False, 0)
                If dblOverPin > dblMeasurement Then solution = ToothThickness : ToothThickness = 56 * Inch() 'Value greater than correct value
            Next
            start = solution - increment
            increment /= 10
        Loop Until increment < 0.0000001
        Return solution
    End Function

    Private Sub UpdateText()
        ' The local strDecimals hides the function of the same name, so Me. is needed to call the
        ' function. The unit text is added as literal characters, so 3.19623 with inch units shows
        ' as "3.1962in".
        Dim strDecimals As String = Me.strDecimals().ToString() & LengthUnits()
        txtPitchDiameter.Text = Format(dblPitchDiameter(), strDecimals)
        txtOD.Text = Format(dblOD(), strDecimals)
        txtMinorDiameter.Text = Format(dblMinor(), strDecimals)
        ' This line runs the full thickness search, so it is the slowest step each time the text
        ' is refreshed.
        txtToothThickness.Text = Format(dblToothThickness(), strDecimals)
        txtOPD.Text = Format(dblOPD(), strDecimals)
        txtPin.Text = Format(dblPin(), strDecimals)
    End Sub

    Private Sub cboChainPitch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboChainPitch.SelectedIndexChanged
        ' The 3/16 entries allow as few as 11 teeth, and the others 17. If the current count is
        ' below the new minimum, the control raises its value, which can fire
        ' nupTeeth_ValueChanged and run UpdateText once more before the call below.
        If Strings.Left(cboChainPitch.Text, 4) = "3/16" Or Strings.Left(cboChainPitch.Text, 4) = "4.76" Then
            nupTeeth.Minimum = 11
        Else
            nupTeeth.Minimum = 17
        End If
        UpdateText()
    End Sub

    Private Sub txtMinorDiameter_TextChanged(sender As Object, e As EventArgs) Handles txtMinorDiameter.TextChanged

    End Sub

    Private Sub frmSilentChain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ' DirectCast throws if the active component is not a Spur, in which case nothing below
        ' runs.
        Dim Spur As Spur = DirectCast(Default1.objActiveComponent, Spur)
        If InStr(cboChainPitch.Text, "mm") <> 0 Then Spur.Units = ciUnits.Metric Else Spur.Units = ciUnits.Inches
        Spur.intNumberOfTeeth = intTeeth()
        Spur.dblPressureAngle = dblPA()
        ' The pitch diameter is divided by Inch() so diametral pitch is always teeth per inch. For
        ' example, 20 teeth on an 81.18 mm pitch diameter gives 20 / 3.196 ≈ 6.26.
        Spur.dblDiametralPitch = intTeeth() / (dblPitchDiameter() / Inch())
        ' Both thickness searches run here, one after the other, and their results stay in the
        ' selected units.
        Spur.dblToothThickness = dblToothThickness()
        Spur.dblToothThicknessMinimum = dblToothThicknessMinimum()
        ' Addendum and dedendum are the radial distances from the pitch circle out to the outside
        ' diameter and in to the minor diameter, so each is half of a diameter difference.
        Spur.dblAddendum = (dblOD() - dblPitchDiameter()) / 2
        Spur.dblDedendum = (dblPitchDiameter() - dblMinor()) / 2
        Spur.dblFilletRadius = dblPin() / 10
        Spur.dblPinDiameter = dblPin()  ' Pin Diameter
        Startup.objDraleLor.grdData.Refresh() 'Update the data with the change
        ' The flag is cleared only after every Spur field is set, so a recalculation sees the
        ' complete new values.
        Default1.blnDoNotRecalculate = False 'Allow to recalculate.
        ' picScreen is checked for Nothing before use, while grdData above is refreshed without a
        ' check.
        If Not Startup.objDraleLor.picScreen Is Nothing Then Startup.objDraleLor.picScreen.Refresh()
    End Sub
End Class
