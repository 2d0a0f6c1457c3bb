''' <summary>
''' Computes measurement values for involute gears and splines: diameter-banded tolerance lookups,
''' the over-pin or between-pin measurement that follows from a tooth thickness, the span over a
''' chosen tooth count, and the reverse step from a measured pin value back to tooth thickness or
''' space width. GetOverPinMeasurement is the forward model. MsgOverPinMeasurement and its older
''' variant invert it, by a closed formula for helical spur gears and otherwise by a narrowing
''' stepwise search over that function. Results reach the gear or spline object only after the user
''' confirms. The module keeps no state of its own.
''' </summary>
Module Tolerance

    Public Sub SetPinMeasurement(ByVal S As Spur)
    End Sub

    ''' <summary>
    ''' Returns the value of the first band whose upper bound the diameter does not exceed, with
    ''' bounds 18, 30, 50, 80 and 120. For example, 25 fails the first test and matches the second,
    ''' giving 0.21. Zero and negative diameters land in the first band. Diameters above 120, and
    ''' NaN (every comparison false), fall to Case Else and give 0.
    ''' </summary>
    Public Function dblDIN5482Tol_H12(ByVal myDia_mm As Double) As Double
        Select Case myDia_mm
            Case Is <= 18
                Return 0.18
            Case Is <= 30
                Return 0.21
            Case Is <= 50
                Return 0.25
            Case Is <= 80
                Return 0.3
            Case Is <= 120
                Return 0.35
            Case Else
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Uses the same band bounds as dblDIN5482Tol_H12 with smaller values, so 25 gives 0.13 here.
    ''' Above 120 the result is again 0.
    ''' </summary>
    Public Function dblDIN5482Tol_H11(ByVal myDia_mm As Double) As Double
        Select Case myDia_mm
            Case Is <= 18
                Return 0.11
            Case Is <= 30
                Return 0.13
            Case Is <= 50
                Return 0.16
            Case Is <= 80
                Return 0.19
            Case Is <= 120
                Return 0.22
            Case Else
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Angles are taken in degrees. The result is the distance over pins for an external gear, the
    ''' distance between pins for an internal gear, half the pin-centre diameter when
    ''' blnRadiusToCenter is set, or a rack value when there is no pitch diameter. The searches in
    ''' the MsgOverPinMeasurement routines call it repeatedly as their forward model, with
    ''' blnRadiusToCenter False and mRackDepth 0.
    ''' </summary>
    Public Function GetOverPinMeasurement( _
ByVal mPressureAngle As Double, _
ByVal mNumberOfTeeth As Integer, _
ByVal mPitchDiameter As Double, _
ByVal mPinDiameter As Double, _
ByVal mToothThickness As Double, _
ByVal mNormalPitch As Double, _
ByVal mNormalPressureAngle As Double, _
ByVal mHelicalAngle As Double, _
ByVal mCirclePitch As Double, _
ByVal mInternalGear As Boolean, _
ByVal blnRadiusToCenter As Boolean, _
ByVal mRackDepth As Double) As Double
        Dim ToothThickness As Double
        Dim Tops As Double
        Dim InvolutePressureAngle As Double
        Dim ArcTanHelicalAngle As Double
        Dim CoarsePitch As Double
        Dim ApparentPinDiameter As Double
        Dim Pitch As Double
        Dim RadiusToCenter As Double
        Dim Inside As Double
        Dim OverPins As Double
        Dim PressureAngle As Double
        Dim PitchDiameter As Double
        Dim PinDiameter As Double
        Dim NumberOfTeeth As Double
        Dim HelicalAngle As Double
        Dim NormalCoarsePitch As Double
        Dim ArcTanNormalHelicalAngle As Double
        Dim NormalFinePitch As Double
        Dim NormalPressureAngle As Double
        Dim CancelPitch As Double
        Dim BaseDiameter As Double
        Dim CircularThickness As Double
        Dim MeanCenterDistance As Double
        Dim NormalHelicalAngle As Double
        Dim InvoluteAngle As Double
        ' A zero pressure angle or tooth count returns 0 before any later step divides by the
        ' tooth count or uses the angle. Callers therefore see 0 as "no result".
        If mPressureAngle = 0 Then
            Return 0
        End If
        If mNumberOfTeeth = 0 Then
            Return 0
        End If
        ' Without a pitch diameter there is no circle to work from, so only the rack form is
        ' possible. It needs a nonzero rack depth; otherwise the result is 0.
        If mPitchDiameter = 0 Then
            If mRackDepth <> 0 Then
                Dim RT As Double
                Dim dblToothTopWidth As Double
                Dim dblU As Double

                ' RT is the pin radius projected by the cosine of the normal pressure angle.
                ' Example: a 2.0 pin at 20 degrees gives 1 × 0.93969 = 0.93969.
                RT = mPinDiameter / 2.0# * Math.Cos(mNormalPressureAngle * (Math.PI / 180))
                ' Half of the circle pitch minus the tooth thickness. With circle pitch 3.1416 and
                ' thickness 1.5708 this is 0.7854.
                dblToothTopWidth = (mCirclePitch - mToothThickness) / 2.0#

                ' Continuing the example: (0.93969 − 0.7854) / tan 20° = 0.15429 / 0.36397 ≈
                ' 0.4239.
                dblU = (RT - dblToothTopWidth) / Math.Tan(mNormalPressureAngle * (Math.PI / 180))
                ' The rack depth is added straight on. A depth of 2.25 in the example gives about
                ' 2.6739 as the returned value.
                Tops = dblU + mRackDepth

                Return Tops
            Else
                Return 0
            End If
        End If


        ' The parity test compares the formatted integer half with the formatted true half. For 7
        ' teeth "3.0" differs from "3.5", so the count is odd. For 8 both are "4.0", so it is
        ' even. Both sides use the same format, so the decimal separator does not matter.
        Dim dblEven As Boolean
        'even/odd from higher pin
        If Format(Int(mNumberOfTeeth / 2), "##0.0") = _
            Format((mNumberOfTeeth / 2), "##0.0") Then
            dblEven = True
        Else
            dblEven = False
        End If


        NumberOfTeeth = mNumberOfTeeth
        PinDiameter = mPinDiameter
        PitchDiameter = mPitchDiameter
        ' The thickness is rounded to five decimals for the spur and external helical paths. The
        ' internal helical path reads mToothThickness directly instead.
        ToothThickness = Math.Round(mToothThickness, 5)
        ' The spur path works in radians from here on. The helical paths reassign PressureAngle in
        ' degrees and convert at each trig call.
        PressureAngle = mPressureAngle * (Math.PI / 180)

        ' The test is for exactly zero, so any nonzero helix angle, however small, takes the
        ' helical branch below.
        If mHelicalAngle = 0 Then
            'pin measurement between pins

            InvolutePressureAngle = Math.Tan(PressureAngle) - PressureAngle

            If Not mInternalGear Then
                ' Pitch is the involute value at the pin-centre circle: inv α + thickness/D +
                ' pin/(D·cos α) − π/z. The result of Involute(Pitch) is then used as an angle in
                ' radians inside Math.Cos.
                Pitch = InvolutePressureAngle + ToothThickness / PitchDiameter + PinDiameter / (PitchDiameter * Math.Cos(PressureAngle)) - Math.PI / NumberOfTeeth
            Else
                ' For an internal gear the pin sits in a space rather than beside a tooth, so the
                ' thickness and pin terms are subtracted and π/z is added.
                Pitch = InvolutePressureAngle - ToothThickness / PitchDiameter - PinDiameter / (PitchDiameter * Math.Cos(PressureAngle)) + Math.PI / NumberOfTeeth
            End If

            ' Half of the base diameter D·cos α divided by the cosine of the pin-centre angle
            ' gives the radius of the circle through the pin centres.
            RadiusToCenter = PitchDiameter * Math.Cos(PressureAngle) / Math.Cos(Involute(Pitch)) / 2

            ' The radius is returned before any pin diameter or odd-count correction is applied.
            If blnRadiusToCenter Then
                Return RadiusToCenter
            End If

            ' With an even count the pins lie diametrically opposite, so the measurement is the
            ' pin-centre diameter plus one pin diameter. With an odd count the pins are offset by
            ' half a pitch, so the diameter is scaled by cos(π/(2z)); for 25 teeth that is cos
            ' 3.6° ≈ 0.99803.
            If dblEven Then
                Inside = PitchDiameter * Math.Cos(PressureAngle) / Math.Cos(Involute(Pitch)) + PinDiameter
            Else
                Inside = PitchDiameter * Math.Cos(PressureAngle) / Math.Cos(Involute(Pitch)) * Math.Cos(Math.PI / 2 / NumberOfTeeth) + PinDiameter
            End If

            ' Inside holds the centre diameter plus one pin. Subtracting two pins leaves the
            ' centre diameter minus one pin, which is the gap between internal pins.
            If mInternalGear = True Then
                OverPins = Inside - PinDiameter * 2
            Else
                OverPins = Inside
            End If

            Return OverPins
        Else

            If mInternalGear = False Then '/* external gearing */
                'Pin measurement between pins

                PressureAngle = mPressureAngle
                ' PressureAngle was reset to the degree value just above, so every trig call in
                ' this branch converts. ArcTanHelicalAngle is atan(tan β · cos α) in degrees.
                ArcTanHelicalAngle = Math.Atan(Math.Tan(mHelicalAngle * (Math.PI / 180)) * Math.Cos(PressureAngle * (Math.PI / 180))) / (Math.PI / 180)
                ' The pin diameter is enlarged by 1/cos of that angle, which gives the apparent
                ' pin size used in the transverse calculation. Example: 2.0 / cos 14.1° ≈ 2.062.
                ApparentPinDiameter = PinDiameter / Math.Cos(ArcTanHelicalAngle * (Math.PI / 180))
                PitchDiameter = mPitchDiameter
                BaseDiameter = PitchDiameter * Math.Cos(PressureAngle * (Math.PI / 180))

                InvolutePressureAngle = Math.Tan(PressureAngle * (Math.PI / 180)) - PressureAngle * (Math.PI / 180)
                CircularThickness = ToothThickness / PitchDiameter
                ' MeanCenterDistance briefly holds the dimensionless ratio of apparent pin to base
                ' diameter. Below it is reused as a diameter.
                MeanCenterDistance = ApparentPinDiameter / BaseDiameter

                CoarsePitch = Math.PI / NumberOfTeeth
                ' This matches the spur formula, with the apparent pin over the base diameter in
                ' place of pin/(D·cos α). MsgOverPinMeasurement inverts exactly this equation in
                ' its helical external path.
                Pitch = CircularThickness + MeanCenterDistance + InvolutePressureAngle - CoarsePitch

                ' The result of Involute is converted to degrees here and back to radians in the
                ' next statement, so the round trip does not change it.
                InvoluteAngle = Involute(Pitch) / (Math.PI / 180)

                ' note the pitch is being adjusted at angle Pressure angle
                MeanCenterDistance = BaseDiameter / (Math.Cos(InvoluteAngle * (Math.PI / 180)))

                'collision monitor...
                If (Math.Round(MeanCenterDistance, 2)) = (Math.Round(BaseDiameter, 2)) Then MeanCenterDistance = 0

                ' Just above, a centre diameter equal to the base diameter when both are rounded
                ' to two decimals is set to 0. In that case this returns 0, and for an even count
                ' the measurement below reduces to the pin diameter alone.
                If blnRadiusToCenter Then
                    Return MeanCenterDistance / 2
                End If

                If dblEven Then
                    Inside = MeanCenterDistance + PinDiameter
                Else
                    ' The odd-count factor is the same as in the spur path, written as 90/z
                    ' degrees. For 25 teeth it is cos 3.6°.
                    Inside = Math.Cos(90 / NumberOfTeeth * (Math.PI / 180)) * MeanCenterDistance + PinDiameter

                End If

                ' Assigning the function name and then Exit Function returns the value, the same
                ' as Return.
                GetOverPinMeasurement = Inside
                Exit Function

            Else '/* internal gearing */
                'Pin measurement under pins

                NormalCoarsePitch = mNormalPitch
                NormalHelicalAngle = mHelicalAngle
                NormalPressureAngle = mNormalPressureAngle
                ' This is the space width, circle pitch minus the unrounded tooth thickness,
                ' because the pin sits in the space of an internal gear.
                CancelPitch = mCirclePitch - mToothThickness
                PressureAngle = mPressureAngle

                ' Dividing by cos β turns the space width into the transverse width that the
                ' transverse formula below needs.
                CircularThickness = CancelPitch / Math.Cos(NormalHelicalAngle * (Math.PI / 180))
                ArcTanHelicalAngle = Math.Atan(Math.Tan(mHelicalAngle * (Math.PI / 180)) * Math.Cos(PressureAngle * (Math.PI / 180))) / (Math.PI / 180)
                ApparentPinDiameter = PinDiameter / Math.Cos(ArcTanHelicalAngle * (Math.PI / 180))
                PitchDiameter = mPitchDiameter

                BaseDiameter = PitchDiameter * Math.Cos(PressureAngle * (Math.PI / 180))

                InvolutePressureAngle = Math.Tan(PressureAngle * (Math.PI / 180)) - PressureAngle * (Math.PI / 180)
                ' The apparent pin over base diameter ratio is used again, as in the external
                ' branch.
                MeanCenterDistance = ApparentPinDiameter / BaseDiameter


                ' This mirrors the external equation. The space width adds, and the pin term
                ' subtracts because the pin fills the space.
                Pitch = CircularThickness / PitchDiameter + InvolutePressureAngle - MeanCenterDistance

                InvoluteAngle = Involute(Pitch) / (Math.PI / 180)

                ' Converts the angle back into the pin-centre diameter, using the same degree
                ' round trip as the external branch.
                MeanCenterDistance = BaseDiameter / (Math.Cos(InvoluteAngle * (Math.PI / 180)))

                ' The parity is tested again with the same rule and the same count, so dblEven
                ' ends up unchanged.
                If Format(Int(NumberOfTeeth / 2), "##0.0") = _
                    Format((NumberOfTeeth / 2), "##0.0") Then
                    dblEven = True
                Else
                    dblEven = False
                End If

                If blnRadiusToCenter Then
                    Return MeanCenterDistance / 2
                End If

                ' Under pins, one pin diameter is subtracted from the centre diameter instead of
                ' added.
                If dblEven Then
                    Inside = MeanCenterDistance - PinDiameter

                Else
                    ' An odd count applies the cos(90/z) offset factor before subtracting the pin.
                    Inside = MeanCenterDistance * Math.Cos(90 / NumberOfTeeth * (Math.PI / 180)) - PinDiameter

                End If

                GetOverPinMeasurement = Inside
                Exit Function
            End If
        End If
    End Function


    Public Function GetPinMeasurementObsolete(ByVal mPressureAngle As Double, ByVal mNumberOfTeeth As Integer, _
    ByVal mPitchDiameter As Double, ByVal mPinDiameter As Double, ByVal mToothThickness As Double, _
        ByVal mHelicalAngle As Double, ByVal mNormalPitch As Double, ByVal mNormalPressureAngle As Double, ByVal mCirclePitch As Double, _
    ByVal mInternalGear As Boolean) As Double

    End Function

    ''' <summary>
    ''' Chooses the number of teeth to span when the caller passes 0, stores it on S and computes
    ''' S.dblSpanMeasurement. For helical gears the virtual tooth count is used in place of the real
    ''' one. Angles come from S in degrees.
    ''' </summary>
    Public Sub SetSpanMeasurements(ByVal S As Spur, ByVal BetweenTeeth As Integer)
        Dim MTR As Double
        Dim ASpan As Double
        Dim sInv As Double
        Dim K As Integer
        Dim LTR As Double
        ' sInv is twice the involute of the pressure angle. At 20°: tan = 0.36397, radians =
        ' 0.34907, inv = 0.014904, so sInv = 0.029808.
        sInv = (Math.Tan(S.dblPressureAngle * Math.PI / 180) - S.dblPressureAngle * Math.PI / 180) * 2
        ' A count supplied by the caller is used unchanged, including 1, which later forces the
        ' span to 0.
        If BetweenTeeth = 0 Then
            ' The outer bands are ≤15, ≤17, ≤20, ≤22.5 and ≤25 degrees. Above 25 there is no case,
            ' so BetweenTeeth stays 0 and the span ends as 0.
            Select Case S.dblPressureAngle
                Case Is <= 15
                    ' In every table, fewer than 12 teeth or a count past the last row gives 0. In
                    ' this 15° table, 40 teeth fall in the ≤50 row, giving 4.
                    Select Case S.intNumberOfTeeth
                        Case Is < 12
                            BetweenTeeth = 0
                        Case Is <= 18
                            BetweenTeeth = 2
                        Case Is <= 37
                            BetweenTeeth = 3
                        Case Is <= 50
                            BetweenTeeth = 4
                        Case Is <= 62
                            BetweenTeeth = 5
                        Case Is <= 75
                            BetweenTeeth = 6
                        Case Is <= 87
                            BetweenTeeth = 7
                        Case Is <= 100
                            BetweenTeeth = 8
                        Case Is <= 110
                            BetweenTeeth = 9
                        Case Is <= 119
                            BetweenTeeth = 10
                        Case Is <= 131
                            BetweenTeeth = 11
                        Case Is <= 143
                            BetweenTeeth = 12
                        Case Is <= 155
                            BetweenTeeth = 13
                        Case Is <= 167
                            BetweenTeeth = 14
                        Case Is <= 179
                            BetweenTeeth = 15
                        Case Is <= 191
                            BetweenTeeth = 16
                        Case Is <= 203
                            BetweenTeeth = 17
                        Case Is <= 215
                            BetweenTeeth = 18
                        Case Is <= 227
                            BetweenTeeth = 19
                        Case Is <= 239
                            BetweenTeeth = 20
                        Case Is <= 251
                            BetweenTeeth = 21
                        Case Is <= 263
                            BetweenTeeth = 22
                        Case Is <= 275
                            BetweenTeeth = 23
                        Case Is <= 287
                            BetweenTeeth = 24
                        Case Is <= 299
                            BetweenTeeth = 25
                        Case Is <= 300
                            BetweenTeeth = 26
                        Case Else
                            BetweenTeeth = 0
                    End Select
                ' The 17° band covers up to 96 teeth. For example, 60 teeth give 6.
                Case Is <= 17
                    Select Case S.intNumberOfTeeth
                        Case Is < 12
                            BetweenTeeth = 0
                        Case Is <= 21
                            BetweenTeeth = 2
                        Case Is <= 32
                            BetweenTeeth = 3
                        Case Is <= 42
                            BetweenTeeth = 4
                        Case Is <= 53
                            BetweenTeeth = 5
                        Case Is <= 64
                            BetweenTeeth = 6
                        Case Is <= 74
                            BetweenTeeth = 7
                        Case Is <= 85
                            BetweenTeeth = 8
                        Case Is <= 96
                            BetweenTeeth = 9
                        Case Else
                            BetweenTeeth = 0
                    End Select
                ' The 20° band runs to 300 teeth in steps of about nine. For example, 30 teeth
                ' fail ≤27 and match ≤36, giving 4.
                Case Is <= 20
                    Select Case S.intNumberOfTeeth
                        Case Is < 12
                            BetweenTeeth = 0
                        Case Is <= 18
                            BetweenTeeth = 2
                        Case Is <= 27
                            BetweenTeeth = 3
                        Case Is <= 36
                            BetweenTeeth = 4
                        Case Is <= 45
                            BetweenTeeth = 5
                        Case Is <= 54
                            BetweenTeeth = 6
                        Case Is <= 63
                            BetweenTeeth = 7
                        Case Is <= 72
                            BetweenTeeth = 8
                        Case Is <= 81
                            BetweenTeeth = 9
                        Case Is <= 89
                            BetweenTeeth = 10
                        Case Is <= 98
                            BetweenTeeth = 11
                        Case Is <= 107
                            BetweenTeeth = 12
                        Case Is <= 116
                            BetweenTeeth = 13
                        Case Is <= 125
                            BetweenTeeth = 14
                        Case Is <= 134
                            BetweenTeeth = 15
                        Case Is <= 143
                            BetweenTeeth = 16
                        Case Is <= 151
                            BetweenTeeth = 17
                        Case Is <= 161
                            BetweenTeeth = 18
                        Case Is <= 170
                            BetweenTeeth = 19
                        Case Is <= 179
                            BetweenTeeth = 20
                        Case Is <= 188
                            BetweenTeeth = 21
                        Case Is <= 197
                            BetweenTeeth = 22
                        Case Is <= 206
                            BetweenTeeth = 23
                        Case Is <= 215
                            BetweenTeeth = 24
                        Case Is <= 224
                            BetweenTeeth = 25
                        Case Is <= 233
                            BetweenTeeth = 26
                        Case Is <= 242
                            BetweenTeeth = 27
                        Case Is <= 251
                            BetweenTeeth = 28
                        Case Is <= 260
                            BetweenTeeth = 29
                        Case Is <= 269
                            BetweenTeeth = 30
                        Case Is <= 278
                            BetweenTeeth = 31
                        Case Is <= 287
                            BetweenTeeth = 32
                        Case Is <= 296
                            BetweenTeeth = 33
                        Case Is <= 300
                            BetweenTeeth = 34
                        Case Else
                            BetweenTeeth = 0
                    End Select
                ' The 22.5° band covers only up to 72 teeth. For example, 50 teeth give 7.
                Case Is <= 22.5
                    Select Case S.intNumberOfTeeth
                        Case Is < 12
                            BetweenTeeth = 0
                        Case Is <= 16
                            BetweenTeeth = 2
                        Case Is <= 24
                            BetweenTeeth = 3
                        Case Is <= 32
                            BetweenTeeth = 4
                        Case Is <= 40
                            BetweenTeeth = 5
                        Case Is <= 48
                            BetweenTeeth = 6
                        Case Is <= 56
                            BetweenTeeth = 7
                        Case Is <= 64
                            BetweenTeeth = 8
                        Case Is <= 72
                            BetweenTeeth = 9
                        Case Else
                            BetweenTeeth = 0
                    End Select
                ' The 25° band covers up to 65 teeth. For example, 30 teeth fail ≤29 and match
                ' ≤36, giving 5.
                Case Is <= 25
                    Select Case S.intNumberOfTeeth
                        Case Is < 12
                            BetweenTeeth = 0
                        Case Is <= 14
                            BetweenTeeth = 2
                        Case Is <= 21
                            BetweenTeeth = 3
                        Case Is <= 29
                            BetweenTeeth = 4
                        Case Is <= 36
                            BetweenTeeth = 5
                        Case Is <= 43
                            BetweenTeeth = 6
                        Case Is <= 51
                            BetweenTeeth = 7
                        Case Is <= 58
                            BetweenTeeth = 8
                        Case Is <= 65
                            BetweenTeeth = 9
                        Case Else
                            BetweenTeeth = 0
                    End Select
            End Select
        End If
        ' The count is stored before the span is calculated, so S keeps it even when the span is
        ' later forced to 0.
        S.intNumberOfTeethtoGageOver = BetweenTeeth
        ' A spur gear uses its real tooth count and its pitch radius.
        If S.dblHelicalAngle = 0 Then
            K = S.intNumberOfTeeth
            LTR = S.dblPitchDiameter / 2
        Else
            ' The virtual tooth count is z / cos³β, assigned to an Integer, so it is rounded to a
            ' whole number. Example: z = 20 at 15° gives 20 / 0.90122 ≈ 22.19, so K = 22. The
            ' radius LTR is scaled by K/z to match.
            K = S.intNumberOfTeeth / Math.Pow(Math.Cos(S.dblHelicalAngle * Math.PI / 180), 3)
            LTR = S.dblPitchDiameter / 2 * K / S.intNumberOfTeeth
        End If
        ' A span over k teeth crosses k − 1 full pitches, so MTR counts those pitches.
        MTR = BetweenTeeth - 1
        ' Any error while evaluating or assigning the span skips the assignment and leaves the
        ' previous value of S.dblSpanMeasurement.
        On Error Resume Next
        ' Worked example for a spur gear with 30 teeth, 20°, pitch diameter 30, thickness 1.5708
        ' and k = 4: 15 × 0.93969 × (0.10472 + 0.62832 + 0.029808) ≈ 10.7526.
        S.dblSpanMeasurement = LTR * Math.Cos(S.dblPressureAngle * Math.PI / 180) * _
            (S.dblToothThickness / LTR + 2 * Math.PI * MTR / K + sInv)
        On Error GoTo 0

        ' Counts of 0 and 1, whether from the tables or from the caller, give a span of 0.
        If BetweenTeeth < 2 Then S.dblSpanMeasurement = 0

    End Sub

    '   PROCEDURE:   MsgOverPinMeasurement()
    '   FUNCTION  :  updates Pin meausrement
    Public Sub MsgOverPinMeasurement(ByVal objC As Object, ByVal m_OverUnderPins As Double, _
        ByVal intFeedBackType As Int16, ByVal blnIsMinimumTT As Boolean)
        ' Turns a measured over-pin or between-pin value into a tooth thickness or space width for
        ' the late-bound object objC (a Spur, SplineExternal or SplineInternal). Spur results go
        ' through the frmOverPinUpdate dialog, where the user picks which value to change. Spline
        ' results go through a message box, which can set the addendum modification coefficient.
        ' intFeedBackType selects which reference thickness the change is measured against.
        Dim PinDiameter As Double          ' used in
        Dim NumberOfTeeth As Integer       ' various
        Dim PressureAngle As Double        ' routines
        Dim HelicalAngle As Double         ' that
        Dim NormalPressureAngle As Double  ' follow
        Dim PitchDiameter As Double
        Dim NormalCoarsePitch As Double
        Dim CirclePitch As Double
        Dim boolExternalGear As Boolean
        Dim BetweenPins As Double
        Dim CNST1 As Double
        Dim CNST2 As Double
        Dim CNST3 As Double
        Dim Result As Double
        Dim Pitch As Double
        Dim RadiusCircularPitch As Double
        Dim P, p2, p3, p4, p5, p6, p7, p8, p9 As Double
        Dim p10, p11, p12, p13, p14, p15, p16, p17, p18, p19 As Double
        Dim p20, p21, p22, p23, p24, p25, p26, p27 As Double
        Dim strHelicalAngle As String
        Dim ddblOverPins As Double
        Dim strX As String
        Dim dblChange As Double
        Dim dblAddmodCof As Double
        Dim HelicalAngle1 As Double
        Dim ReturnToothThickness3 As Double
        Dim SpaceShort As Double
        Dim SpaceShortReturn As Double


        Dim strMsg As String
        strMsg = ""
        dblAddmodCof = 0

        ' Using disposes the dialog on every path out of the method, including each Exit Sub.
        Using frmOPU As New frmOverPinUpdate
        With frmOPU
            If TypeOf objC Is Spur Then
                Dim SpurGear As Spur
                SpurGear = objC

                ' In minimum-thickness mode only a change of tooth thickness can be offered.
                If blnIsMinimumTT Then
                    .rbChangeBacklash.Enabled = False
                    .rbChangeModification.Enabled = False
                End If
                ' Free_Form spur gears offer only the tooth-thickness option. For the non-helical
                ' path these enables are set again later by standard.
                If SpurGear.Gear_Standard = Spur.Standards.Free_Form Then
                    .rbChangeToothThickness.Enabled = True
                    .rbChangeBacklash.Enabled = False
                    .rbChangeModification.Enabled = False
                Else
                    .rbChangeToothThickness.Enabled = False

                End If

                ' Helix angles above 0.001 use a closed formula and leave the method before the
                ' search. Smaller nonzero angles go to the search, where GetOverPinMeasurement
                ' still takes its helical branch.
                If SpurGear.dblHelicalAngle > 0.001 Then
                    If SpurGear.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                        Dim Beta, NumberOfTeeth1, PinDiameter1 As Double
                        Dim NormalCoarsePitch1, BaseHelicalAngle1 As Double
                        Dim BaseDiameter1, InvolutePressureAngle1 As Double
                        Dim OverPins1, NormalPressureAngle1 As Double
                        Dim CancelPitch, NormalPitch1 As Double
                        Dim s, PressureAngle1, PitchDiameter1 As Double
                        Dim D, CoarsePitch1 As Double
                        Dim ToothThickness3 As Double
                        Dim Theta, NormalCenterDistance1, Phi1 As Double
                        Dim NormalThetaP1 As Double

                        NumberOfTeeth1 = SpurGear.intNumberOfTeeth
                        PinDiameter1 = SpurGear.dblPinDiameter
                        NormalPitch1 = SpurGear.dblNormalPitch

                        NormalPressureAngle1 = SpurGear.dblNormalPressureAngle
                        HelicalAngle1 = SpurGear.dblHelicalAngle
                        OverPins1 = m_OverUnderPins
                        PressureAngle1 = SpurGear.dblPressureAngle

                        ' BaseHelicalAngle1 is atan(tan β · cos α) in degrees, the same angle as
                        ' ArcTanHelicalAngle in GetOverPinMeasurement.
                        BaseHelicalAngle1 = Math.Atan(Math.Tan(HelicalAngle1 * (Math.PI / 180)) * Math.Cos(PressureAngle1 * (Math.PI / 180))) / (Math.PI / 180)
                        ' Despite its name, BaseDiameter1 holds the apparent pin diameter, pin /
                        ' cos of that angle.
                        BaseDiameter1 = PinDiameter1 / Math.Cos(BaseHelicalAngle1 * (Math.PI / 180))
                        PitchDiameter1 = SpurGear.dblPitchDiameter
                        ' D is the base diameter, pitch diameter × cos α.
                        D = PitchDiameter1 * Math.Cos(PressureAngle1 * (Math.PI / 180))
                        ' Phi1 recovers the pin-centre diameter from the measurement by removing
                        ' one pin and, for an odd count, undoing the cos(90/z) factor. Example:
                        ' measurement 50, pin 2, 25 teeth gives 48 / 0.99803 ≈ 48.095.
                        If IsEven(CInt(NumberOfTeeth1)) Then
                            Phi1 = OverPins1 - PinDiameter1
                        Else
                            Phi1 = (OverPins1 - PinDiameter1) / _
                                Math.Cos(90 / NumberOfTeeth1 * (Math.PI / 180))
                        End If

                        ' s is the pressure angle at the pin-centre circle: the angle whose cosine
                        ' is D / Phi1. The result of ArcCos is converted from radians to degrees.
                        s = ArcCos(D / Phi1) / (Math.PI / 180)
                        ' Theta is inv(s) in radians. The extra multiply and divide by π/180
                        ' cancel each other.
                        Theta = (Math.Tan(s * (Math.PI / 180)) - s * (Math.PI / 180)) * (Math.PI / 180) / (Math.PI / 180)

                        NormalThetaP1 = Math.Tan(PressureAngle1 * (Math.PI / 180)) - PressureAngle1 * (Math.PI / 180)
                        CoarsePitch1 = Math.PI / NumberOfTeeth1
                        NormalCenterDistance1 = BaseDiameter1 / D

                        ' Solves the external helical equation in GetOverPinMeasurement for
                        ' thickness: T = D·(π/z + inv s − inv α − apparent pin / D).
                        ToothThickness3 = PitchDiameter1 * (CoarsePitch1 + Theta - NormalThetaP1 - NormalCenterDistance1)
                        ' The transverse thickness times cos β gives the normal thickness shown to
                        ' the user.
                        ReturnToothThickness3 = ToothThickness3 * Math.Cos(HelicalAngle1 * (Math.PI / 180))
                        ' A thickness that is not positive sets strMsg instead, so the message is
                        ' shown below and the dialog is never opened.
                        If ToothThickness3 > 0 Then
                            ' The dialog shows normal values and relabels its fields for balls.
                            .strPitch = Format(PitchDiameter1, "##0.0000") & objC.LengthUnits
                            .strTeeth = NumberOfTeeth1.ToString
                            .strPA = Format(NormalPressureAngle1, "##0.000")
                            .strHA = Format(HelicalAngle1, "##0.000")
                            .strPin = Format(PinDiameter1, "##0.0000") & objC.LengthUnits
                            .strMOW = Format(OverPins1, "##0.0000") & objC.LengthUnits
                            .strTT = Format$(ReturnToothThickness3, "##0.00000") & objC.LengthUnits
                            .lblPA.Text = "Pressure Angle Normal"
                            .lblMOW.Text = "Measurement Between Balls"
                            .lblPin.Text = "Ball Diameter"
                            .lblTT.Text = "Tooth Thickness Normal"


                        Else
                            strMsg = "DraleLor was not able to compute the information specified."
                        End If

                    ElseIf SpurGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then

                        Dim Beta, NumberOfTeeth1, PinDiameter1 As Double
                        Dim NormalCoarsePitch1, BaseHelicalAngle1 As Double
                        Dim BaseDiameter1, InvolutePressureAngle1 As Double
                        Dim OverPins1, NormalPressureAngle1 As Double
                        Dim CancelPitch, NormalPitch1 As Double
                        Dim s, PressureAngle1, PitchDiameter1 As Double
                        Dim D, CoarsePitch1 As Double
                        Dim Theta1, NormalCenterDistance1, Phi1 As Double
                        Dim NormalThetaP1 As Double

                        PinDiameter1 = SpurGear.dblPinDiameter
                        NumberOfTeeth1 = SpurGear.intNumberOfTeeth
                        NormalPitch1 = SpurGear.dblNormalPitch
                        NormalPressureAngle1 = SpurGear.dblNormalPressureAngle
                        HelicalAngle1 = SpurGear.dblHelicalAngle
                        OverPins1 = m_OverUnderPins
                        PressureAngle1 = SpurGear.dblPressureAngle

                        BaseHelicalAngle1 = Math.Atan(Math.Tan(HelicalAngle1 * (Math.PI / 180)) * Math.Cos(PressureAngle1 * (Math.PI / 180))) / (Math.PI / 180)
                        BaseDiameter1 = PinDiameter1 / Math.Cos(BaseHelicalAngle1 * (Math.PI / 180))
                        PitchDiameter1 = SpurGear.dblPitchDiameter
                        D = PitchDiameter1 * Math.Cos(PressureAngle1 * (Math.PI / 180))

                        ' For an internal gear the pins hang inward, so one pin is added back to
                        ' reach the centre diameter.
                        If IsEven(CInt(NumberOfTeeth1)) Then
                            Phi1 = OverPins1 + PinDiameter1
                        Else
                            Phi1 = (OverPins1 + PinDiameter1) / _
                                Math.Cos(90 / NumberOfTeeth1 * (Math.PI / 180))
                        End If


                        s = ArcCos(D / Phi1) / (Math.PI / 180)
                        Theta1 = (Math.Tan(s * (Math.PI / 180)) - s * (Math.PI / 180)) * (Math.PI / 180) / (Math.PI / 180)
                        NormalThetaP1 = Math.Tan(PressureAngle1 * (Math.PI / 180)) - PressureAngle1 * (Math.PI / 180)
                        NormalCenterDistance1 = BaseDiameter1 / D
                        ' Inverts the internal helical equation: space = D·(inv s + apparent pin /
                        ' D − inv α).
                        SpaceShort = PitchDiameter1 * (Theta1 + NormalCenterDistance1 - NormalThetaP1)
                        ' The normal space width is the transverse width times cos β.
                        SpaceShortReturn = SpaceShort * Math.Cos(HelicalAngle1 * (Math.PI / 180))
                        If SpaceShort > 0 Then
                            .strPitch = Format(PitchDiameter1, "##0.0000") & objC.LengthUnits
                            .strTeeth = NumberOfTeeth1.ToString
                            .strPA = Format(NormalPressureAngle1, "##0.000")
                            .strHA = Format(HelicalAngle1, "##0.000")
                            .strPin = Format(PinDiameter1, "##0.0000") & objC.LengthUnits
                            .strMOW = Format(OverPins1, "##0.0000") & objC.LengthUnits
                            .strTT = Format$(SpaceShortReturn, "##0.00000") & objC.LengthUnits
                            .lblPA.Text = "Pressure Angle Normal"
                            .lblTT.Text = "Space Width"
                            .lblMOW.Text = "Measurement Between Balls"
                            .lblPin.Text = "Ball Diameter"
                        Else
                            strMsg = "DraleLor was not able to compute the information specified."
                        End If
                    End If


                    ' A failed calculation shows its message and leaves before the dialog opens.
                    If strMsg <> "" Then
                        MsgBox(strMsg, MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    Dim ds As System.Windows.Forms.DialogResult

                    ' The dialog is modal, and gear values change only when it returns OK.
                    ds = frmOPU.ShowDialog()
                    If ds = Windows.Forms.DialogResult.OK Then
                        ' The option chosen in the dialog decides which gear value takes the
                        ' result. For modification, the next statement divides by cos β, which
                        ' returns ReturnToothThickness3 to the transverse thickness.
                        If .ChangeOptions = frmOverPinUpdate.OverPinOptions.ChangeModification Then

                            ' 2011 TT rect coord to TT angular coord in release 2014
                            ReturnToothThickness3 = ReturnToothThickness3 / Math.Cos(HelicalAngle1 * (Math.PI / 180))


                            'use tt norm
                            If intFeedBackType = 0 Then
                                'need calculation with TT at feedbak

                                dblChange = (ReturnToothThickness3 - SpurGear.dblToothThickness) / 2
                                ' Half the thickness change divided by tan α gives the radial
                                ' shift. Example: (1.6000 − 1.5708) / 2 = 0.0146, and 0.0146 /
                                ' 0.36397 ≈ 0.0401.
                                dblAddmodCof = dblChange / Math.Tan(SpurGear.dblPressureAngle * (Math.PI / 180))
                                ' The existing addendum modification is added, and the sum is
                                ' scaled by 25.4 / Inch and divided by the module. The next line
                                ' also divides by cos β before storing.
                                dblAddmodCof = (dblAddmodCof + SpurGear.dblAddendumModification) * 25.4 / SpurGear.Inch / SpurGear.dblModule
                                objC.dblAddModCoef = dblAddmodCof / Math.Cos(SpurGear.dblHelicalAngle * (Math.PI / 180))

                            ElseIf intFeedBackType = 1 Then
                                'need calculation with TTmin at feedback

                                dblChange = (ReturnToothThickness3 - SpurGear.dblToothThickness + _
                                    SpurGear.dblToothThicknessTolerance) / 2 / Math.Cos(SpurGear.dblHelicalAngle * (Math.PI / 180))
                                ' This feedback type adds the thickness tolerance, uses the normal
                                ' pressure angle and divides by cos β at several steps before
                                ' storing.
                                dblAddmodCof = dblChange / Math.Tan(SpurGear.dblNormalPressureAngle * (Math.PI / 180)) / _
                                    Math.Cos(SpurGear.dblHelicalAngle * (Math.PI / 180))
                                dblAddmodCof = (dblAddmodCof + SpurGear.dblAddendumModification) * 25.4 / _
                                    SpurGear.Inch / SpurGear.dblModule
                                objC.dblAddModCoef = dblAddmodCof / Math.Cos(SpurGear.dblHelicalAngle * (Math.PI / 180))

                            Else
                                'need calculation with TT average at feedback
                            End If

                        ' For an external gear the backlash grows by the normal thickness minus
                        ' the measured one. For an internal gear it becomes the measured space
                        ' width minus the nominal space.
                        ElseIf .ChangeOptions = frmOverPinUpdate.OverPinOptions.ChangeBacklash Then
                            With CType(objC, Spur)
                                If .External_Internal_Rack = Spur.ExternalInternalRack.External Then
                                    .dblBacklash = .dblNormalToothThickness - ReturnToothThickness3 + .dblBacklash
                                Else
                                    .dblBacklash = SpaceShortReturn - (.dblCirclePitch - .dblNormalToothThickness)
                                End If
                            End With
                        ElseIf .ChangeOptions = frmOverPinUpdate.OverPinOptions.ChangeToothThickness Then
                            With CType(objC, Spur)

                                ' In minimum mode the result goes to dblToothThicknessMinimum.
                                ' Otherwise it goes to the nominal thickness, divided by
                                ' dblHelicalFactor for an external gear.
                                If blnIsMinimumTT Then
                                    If .External_Internal_Rack = Spur.ExternalInternalRack.External Then
                                        .dblToothThicknessMinimum = ReturnToothThickness3
                                    ElseIf .External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                        .dblToothThicknessMinimum = (.dblCirclePitch - SpaceShortReturn) * .dblHelicalFactor
                                    Else
                                    End If
                                Else
                                    If .External_Internal_Rack = Spur.ExternalInternalRack.External Then
                                        .dblToothThickness = ReturnToothThickness3 / .dblHelicalFactor
                                    ElseIf .External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                        .dblToothThickness = .dblCirclePitch - SpaceShortReturn
                                    Else
                                    End If
                                End If 'blnIsMinimumTT
                            End With
                        End If
                    End If
                    ' The helical spur path ends here, so everything below handles non-helical
                    ' spur gears and splines.
                    Exit Sub
                End If
            End If

            ' Properties are read late-bound, by name, for each type. Splines take their single
            ' pressure angle as the normal angle and use a helix of 0. Any other type leaves the
            ' method.
            If TypeOf objC Is Spur Then
                PressureAngle = objC.dblPressureAngle
                NormalPressureAngle = objC.dblNormalPressureAngle
                HelicalAngle = objC.dblHelicalAngle
                NumberOfTeeth = objC.intNumberOfTeeth
                PinDiameter = objC.dblPinDiameter
                PitchDiameter = objC.dblPitchDiameter

                If (objC.External_Internal_Rack = Spur.ExternalInternalRack.Internal) Then

                    boolExternalGear = False
                Else
                    boolExternalGear = True
                End If
            ElseIf TypeOf objC Is SplineExternal Then
                PressureAngle = objC.dblPressureAngle
                NormalPressureAngle = objC.dblPressureAngle
                HelicalAngle = 0
                NumberOfTeeth = objC.intNumberofTeeth
                PinDiameter = objC.dblPinDiameter
                PitchDiameter = objC.dblPitchDiameter
                boolExternalGear = True
            ElseIf TypeOf objC Is SplineInternal Then
                PressureAngle = objC.dblPressureAngle
                NormalPressureAngle = objC.dblPressureAngle
                HelicalAngle = 0
                NumberOfTeeth = objC.intNumberofTeeth
                PinDiameter = objC.dblPinDiameter
                PitchDiameter = objC.dblPitchDiameter
                boolExternalGear = False
            Else
                Exit Sub
            End If
            NormalCoarsePitch = objC.dblNormalPitch
            CirclePitch = objC.dblCirclePitch
            BetweenPins = m_OverUnderPins
            ' A measurement that is zero or negative has nothing to invert.
            If BetweenPins <= 0 Then
                Exit Sub
            End If
            ' The search starts at thickness 0.001 with step 0.01. Each pass scans until the
            ' forward measurement crosses the target, then restarts one step earlier with a step
            ' ten times finer.
            CNST1 = 0.001
            CNST2 = 0.01
            Do
                ' The loop scans thickness P up to 5 × Inch.
                For P = CNST1 To 5 * objC.Inch Step CNST2

                    'pin measurement between pins

                    Result = GetOverPinMeasurement(PressureAngle, NumberOfTeeth, PitchDiameter, PinDiameter, P, NormalCoarsePitch, NormalPressureAngle, HelicalAngle, CirclePitch, Not boolExternalGear, False, 0)

                    ' External measurements grow with thickness, so the search looks for the first
                    ' value above the target. Internal between-pin values shrink, so it looks for
                    ' the first value below.
                    If boolExternalGear Then
                        If Result > BetweenPins Then
                            Pitch = P
                            ' Setting P to 56 × Inch pushes the counter past the 5 × Inch limit
                            ' when Inch is positive, which ends the For loop early.
                            P = 56 * objC.Inch
                        End If
                    Else
                        If Result < BetweenPins Then
                            Pitch = P
                            P = 56 * objC.Inch
                        End If
                    End If

                Next
                ' If the first pass finds no crossing, Pitch is still 0 and the search stops. A
                ' later pass without a crossing keeps the previous Pitch.
                If Pitch = 0 Then Exit Do
                ' Example: if the first pass crosses at 1.58, the next pass scans from 1.57 in
                ' steps of 0.001.
                CNST1 = Pitch - CNST2
                CNST2 = CNST2 / 10
            Loop Until CNST2 < 0.00000001
            ' A positive Pitch is the searched tooth thickness.
            If Pitch > 0 Then
                If TypeOf objC Is SplineExternal Then
                    With CType(objC, SplineExternal)
                        ' Only DIN_5480 splines get a coefficient. Feedback types 1 to 3 compare
                        ' against min actual, max actual or max effective thickness. Any other
                        ' type leaves dblChange at 0, so the coefficient is just the existing
                        ' modification over the module.
                        If .Standard = SplineInherit.InternationalStandard.DIN_5480 Then
                            'need define what kind of measurement at feedbbck
                            If intFeedBackType = 1 Then 'min act
                                dblChange = (Pitch - .dblMinActualToothThickness) / 2
                            ElseIf intFeedBackType = 2 Then 'max act
                                dblChange = (Pitch - .dblMaxActualToothThickness) / 2
                            ElseIf intFeedBackType = 3 Then 'max eff
                                dblChange = (Pitch - .dblMaxEffectiveToothThickness) / 2
                            End If
                            ' Half the thickness difference over tan α is the radial shift. Adding
                            ' the existing modification and dividing by the module gives the
                            ' coefficient.
                            dblAddmodCof = dblChange / Math.Tan(.dblPressureAngle * (Math.PI / 180))
                            dblAddmodCof = (dblAddmodCof + .dblAddendumModification) / .dblModule
                        Else

                        End If

                        strMsg = "An involute component with" & vbCr & "Pitch diameter:" & _
                            Format(PitchDiameter, "##0.0000") & .LengthUnits & _
                            vbCr & "Number of teeth: " & CStr(NumberOfTeeth) & _
                            vbCr & "Pressure angle: " & Val(Format(PressureAngle, "##0.000")) & _
                            vbCr & "Pin diameter: " & Format(PinDiameter, "##0.0000") & objC.LengthUnits & vbCr & "Measurement over pins: " & _
                            Format(BetweenPins, "##0.0000") & .LengthUnits & vbCr & "Will have a tooth thickness of " & _
                            Format(Pitch, "##0.00000") & .LengthUnits
                        ' The question is appended only when a coefficient was computed. The
                        ' prompt at the end of the method decides between an information box and a
                        ' Yes/No/Cancel box.
                        If .Standard = SplineInherit.InternationalStandard.DIN_5480 Then
                            strMsg = strMsg & vbCr & "Will have an addendum modification coefficient of " & _
                            Format(dblAddmodCof, "##0.00000") & .LengthUnits & _
                            vbCr & vbCr & "Would you like to use this value?"
                        End If
                    End With
                ElseIf TypeOf objC Is SplineInternal Then
                    With CType(objC, SplineInternal)

                        ' The searched thickness is turned into a space width by subtracting it
                        ' from the circle pitch.
                        Pitch = .dblCirclePitch - Pitch

                        If .Standard = SplineInherit.InternationalStandard.DIN_5480 Then

                            'need define what kind of measurement at feedbbck
                            If intFeedBackType = 1 Then 'min act
                                dblChange = (Pitch - .dblMinActualSpaceWidth) / 2
                            ElseIf intFeedBackType = 2 Then 'max act
                                dblChange = (Pitch - .dblMaxActualSpaceWidth) / 2
                            ElseIf intFeedBackType = 3 Then 'max eff
                                dblChange = (Pitch - .dblMinEffectiveSpaceWidth) / 2
                            End If

                            dblAddmodCof = dblChange / Math.Tan(.dblPressureAngle * (Math.PI / 180))
                            ' For an internal spline the sign is reversed, so a wider space gives
                            ' a smaller coefficient.
                            dblAddmodCof = -(dblAddmodCof - .dblAddendumModification) / .dblModule

                        End If

                        strMsg = "An involute component with" & vbCr & "Pitch diameter:" & _
                            Format(PitchDiameter, "##0.0000") & objC.LengthUnits & vbCr & "Number of teeth: " & CStr(NumberOfTeeth) & _
                            vbCr & "Pressure angle: " & Val(Format(PressureAngle, "##0.000")) & _
                            vbCr & "Pin diameter: " & Format(PinDiameter, "##0.0000") & .LengthUnits & vbCr & _
                            "Measurement between pins: " & Format(BetweenPins, "##0.0000") & .LengthUnits & vbCr & "Will have a space width of " & _
                            Format(Pitch, "##0.00000") & .LengthUnits
                        If .Standard = SplineInherit.InternationalStandard.DIN_5480 Then
                            strMsg = strMsg & vbCr & "Will have an addendum modification coefficient of " & _
                            Format(dblAddmodCof, "##0.00000") & .LengthUnits & _
                            vbCr & vbCr & "Would you like to use this value?"
                        End If
                    End With
                ElseIf TypeOf objC Is Spur Then
                End If


            Else
                ' No crossing was found. The message shows the Pitch value and the method leaves
                ' without changing anything.
                strMsg = "DraleLor was not able to compute the information specified. " & Format(Pitch, "##0.00000")
                MsgBox(strMsg, MsgBoxStyle.Information)
                Exit Sub

            End If

            If TypeOf objC Is Spur Then
                Dim SpurGear As Spur
                SpurGear = CType(objC, Spur)

                ' DIN_867 gears allow a thickness change only without a tooth thickness tolerance
                ' grade. Free_Form gears allow only that option. Other gears allow it only when no
                ' AGMA class is set.
                If SpurGear.Gear_Standard = Spur.Standards.DIN_867 Then
                    If SpurGear.intDINToothThicknessTolerance = 0 Then
                        .rbChangeToothThickness.Enabled = True
                    Else
                        .rbChangeToothThickness.Enabled = False
                    End If
                ElseIf SpurGear.Gear_Standard = Spur.Standards.Free_Form Then
                    .rbChangeToothThickness.Enabled = True
                    .rbChangeBacklash.Enabled = False
                    .rbChangeModification.Enabled = False
                Else
                    If SpurGear.AGMA_Class = Spur.AGMA.none Then
                        .rbChangeToothThickness.Enabled = True
                    Else
                        .rbChangeToothThickness.Enabled = False
                    End If
                End If
                .strPA = Format(PressureAngle, "##0.000")

                ' Internal spur: Pitch still holds the searched thickness while the coefficient is
                ' formed. The conversion after it turns Pitch into a space width.
                If Not boolExternalGear Then

                    If intFeedBackType = 0 Then
                        dblChange = (Pitch - (SpurGear.dblCirclePitch - SpurGear.dblToothThickness)) / 2
                    ElseIf intFeedBackType = 1 Then
                        dblChange = (Pitch - (SpurGear.dblCirclePitch - SpurGear.dblToothThicknessMinimum)) / 2
                    End If
                    dblAddmodCof = dblChange / Math.Tan(SpurGear.dblPressureAngle * (Math.PI / 180))
                    dblAddmodCof = (dblAddmodCof - SpurGear.dblAddendumModification) * 25.4 / SpurGear.Inch / SpurGear.dblModule
                    ' Space width = π / diametral pitch × Inch − thickness.
                    Pitch = Math.PI / objC.dblDiametralPitch * objC.Inch - Pitch
                    .strPitch = Format(PitchDiameter, "##0.0000") & objC.LengthUnits
                    .strTeeth = NumberOfTeeth.ToString
                    .strPA = Format(PressureAngle, "##0.000")
                    .strHA = Format(0, "##0.000")
                    .strPin = Format(PinDiameter, "##0.0000") & objC.LengthUnits
                    .strMOW = Format(BetweenPins, "##0.0000") & objC.LengthUnits
                    .strTT = Format$(Pitch, "##0.00000") & objC.LengthUnits
                    .lblTT.Text = "Space Width"
                Else
                    ' External spur: the change is measured against the nominal thickness (type 0)
                    ' or the minimum thickness (type 1), and the existing modification is added.
                    If intFeedBackType = 0 Then
                        dblChange = (Pitch - SpurGear.dblToothThickness) / 2
                    ElseIf intFeedBackType = 1 Then
                        dblChange = (Pitch - SpurGear.dblToothThicknessMinimum) / 2
                    End If
                    dblAddmodCof = dblChange / Math.Tan(SpurGear.dblPressureAngle * (Math.PI / 180))
                    dblAddmodCof = (dblAddmodCof + SpurGear.dblAddendumModification) * 25.4 / SpurGear.Inch / SpurGear.dblModule
                    .strPitch = Format(PitchDiameter, "##0.0000") & objC.LengthUnits
                    .strTeeth = NumberOfTeeth.ToString
                    .strPA = Format(PressureAngle, "##0.000")
                    .strHA = Format(0, "##0.000")
                    .strPin = Format(PinDiameter, "##0.0000") & objC.LengthUnits
                    .strMOW = Format(BetweenPins, "##0.0000") & objC.LengthUnits
                    .strTT = Format$(Pitch, "##0.00000") & objC.LengthUnits
                End If
                ' The coefficient is shown in the dialog whether or not the user then picks
                ' modification.
                .dblAMC = dblAddmodCof

                Dim ds As System.Windows.Forms.DialogResult

                ds = frmOPU.ShowDialog()
                If ds = Windows.Forms.DialogResult.OK Then
                    If .ChangeOptions = frmOverPinUpdate.OverPinOptions.ChangeModification Then

                        ' asum  that cawl is spur
                        With CType(objC, Spur)
                            ' Type 0 stores the coefficient directly. Other types add half the
                            ' thickness tolerance, converted to a coefficient in the same way, to
                            ' move from the minimum back to the nominal.
                            If intFeedBackType = 0 Then
                                objC.dblAddModCoef = dblAddmodCof
                            Else 'intFeedBackType>0
                                Dim dblC As Double
                                dblC = (.dblToothThicknessTolerance / 2) / Math.Tan(SpurGear.dblPressureAngle * (Math.PI / 180)) * 25.4 / _
                                    SpurGear.Inch / SpurGear.dblModule
                                objC.dblAddModCoef = dblAddmodCof + dblC
                            End If

                        End With


                    ElseIf .ChangeOptions = frmOverPinUpdate.OverPinOptions.ChangeBacklash Then


                        ' External example: thickness 1.5708, measured 1.5600 and backlash 0.05
                        ' give 0.0608. Internal: the measured space minus the nominal space net of
                        ' the old backlash.
                        If boolExternalGear Then
                            With CType(objC, Spur)
                                If intFeedBackType = 0 Then
                                    objC.dblBacklash = .dblToothThickness - Pitch + .dblBacklash
                                Else
                                    objC.dblBacklash = .dblToothThicknessMinimum - Pitch + .dblBacklash
                                End If
                            End With
                        Else
                            With CType(objC, Spur)
                                If intFeedBackType = 0 Then
                                    .dblBacklash = Pitch - (.dblCirclePitch - .dblToothThickness - .dblBacklash)
                                Else
                                    .dblBacklash = Pitch - (.dblCirclePitch - .dblToothThicknessMinimum - .dblBacklash)
                                End If
                            End With

                        End If

                    ' With type 0, a Free_Form external gear takes the measured thickness. Other
                    ' external standards change backlash instead, and internal gears take circle
                    ' pitch minus space width. Other types set the minimum thickness.
                    ElseIf .ChangeOptions = frmOverPinUpdate.OverPinOptions.ChangeToothThickness Then
                        With CType(objC, Spur)
                            If intFeedBackType = 0 Then
                                If .External_Internal_Rack = Spur.ExternalInternalRack.External Then
                                    If .Gear_Standard = Spur.Standards.Free_Form Then
                                        .dblToothThickness = Pitch
                                    Else
                                        .dblBacklash = .dblToothThickness - Pitch + .dblBacklash
                                    End If
                                ElseIf .External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                    .dblToothThickness = .dblCirclePitch - Pitch
                                Else
                                End If
                            Else 'intFeedBackType>0
                                If .External_Internal_Rack = Spur.ExternalInternalRack.External Then
                                    .dblToothThicknessMinimum = Pitch
                                ElseIf .External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                    .dblToothThicknessMinimum = .dblCirclePitch - Pitch
                                Else
                                End If
                            End If 'intFeedBackType
                        End With

                    End If

                End If
            Else
                ' Splines without a coefficient get a plain information box. Otherwise only a Yes
                ' answer stores the coefficient.
                If dblAddmodCof = 0 Then
                    MsgBox(strMsg, MsgBoxStyle.Information)
                Else
                    Dim Answer As System.Windows.Forms.DialogResult
                    Answer = MessageBox.Show(strMsg, "NorlaTo", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
                    If Answer = Windows.Forms.DialogResult.Yes Then
                        objC.dblAddModCoef = dblAddmodCof
                    End If

                End If
            End If
        End With
        End Using

    End Sub
    ''' <summary>
    ''' Earlier form of MsgOverPinMeasurement. It uses the same closed formula and search, but it
    ''' reports through message boxes only, has no minimum-thickness mode and stops the search once
    ''' the step falls below 1e-7.
    ''' </summary>
    Public Sub MsgOverPinMeasurementOld2011(ByVal objC As Object, ByVal m_OverUnderPins As Double, ByVal intFeedBackType As Int16)

        Dim PinDiameter As Double          ' used in
        Dim NumberOfTeeth As Integer       ' various
        Dim PressureAngle As Double        ' routines
        Dim HelicalAngle As Double         ' that
        Dim NormalPressureAngle As Double  ' follow
        Dim PitchDiameter As Double
        Dim NormalCoarsePitch As Double
        Dim CirclePitch As Double
        Dim boolExternalGear As Boolean
        Dim BetweenPins As Double
        Dim CNST1 As Double
        Dim CNST2 As Double
        Dim CNST3 As Double
        Dim Result As Double
        Dim Pitch As Double
        Dim RadiusCircularPitch As Double
        Dim P, p2, p3, p4, p5, p6, p7, p8, p9 As Double
        Dim p10, p11, p12, p13, p14, p15, p16, p17, p18, p19 As Double
        Dim p20, p21, p22, p23, p24, p25, p26, p27 As Double
        Dim strHelicalAngle As String
        Dim ddblOverPins As Double
        Dim strX As String
        Dim dblChange As Double
        Dim dblAddmodCof As Double


        Dim strMsg As String
        strMsg = ""
        dblAddmodCof = 0

        Dim frmOPU As New frmOverPinUpdate
        If TypeOf objC Is Spur Then
            Dim SpurGear As Spur
            SpurGear = objC
            ' For helical spur gears the message gives both the transverse and the normal result,
            ' and the method then leaves without changing the gear.
            If SpurGear.dblHelicalAngle > 0.001 Then
                If SpurGear.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                    Dim Beta, NumberOfTeeth1, PinDiameter1 As Double
                    Dim NormalCoarsePitch1, BaseHelicalAngle1 As Double
                    Dim BaseDiameter1, InvolutePressureAngle1 As Double
                    Dim OverPins1, NormalPressureAngle1 As Double
                    Dim HelicalAngle1, CancelPitch, NormalPitch1 As Double
                    Dim s, PressureAngle1, PitchDiameter1 As Double
                    Dim D, CoarsePitch1 As Double
                    Dim ToothThickness3 As Double
                    Dim ReturnToothThickness3 As Double
                    Dim Theta, NormalCenterDistance1, Phi1 As Double
                    Dim NormalThetaP1 As Double

                    NumberOfTeeth1 = SpurGear.intNumberOfTeeth
                    PinDiameter1 = SpurGear.dblPinDiameter
                    NormalPitch1 = SpurGear.dblNormalPitch

                    NormalPressureAngle1 = SpurGear.dblNormalPressureAngle
                    HelicalAngle1 = SpurGear.dblHelicalAngle
                    OverPins1 = m_OverUnderPins
                    PressureAngle1 = SpurGear.dblPressureAngle

                    BaseHelicalAngle1 = Math.Atan(Math.Tan(HelicalAngle1 * (Math.PI / 180)) * Math.Cos(PressureAngle1 * (Math.PI / 180))) / (Math.PI / 180)
                    BaseDiameter1 = PinDiameter1 / Math.Cos(BaseHelicalAngle1 * (Math.PI / 180))
                    PitchDiameter1 = SpurGear.dblPitchDiameter
                    D = PitchDiameter1 * Math.Cos(PressureAngle1 * (Math.PI / 180))
                    If IsEven(CInt(NumberOfTeeth1)) Then
                        Phi1 = OverPins1 - PinDiameter1
                    Else
                        Phi1 = (OverPins1 - PinDiameter1) / _
                            Math.Cos(90 / NumberOfTeeth1 * (Math.PI / 180))
                    End If

                    ' s, Theta and the thickness follow the same derivation as the helical
                    ' external path of MsgOverPinMeasurement.
                    s = ArcCos(D / Phi1) / (Math.PI / 180)
                    Theta = (Math.Tan(s * (Math.PI / 180)) - s * (Math.PI / 180)) * (Math.PI / 180) / (Math.PI / 180)

                    NormalThetaP1 = Math.Tan(PressureAngle1 * (Math.PI / 180)) - PressureAngle1 * (Math.PI / 180)
                    CoarsePitch1 = Math.PI / NumberOfTeeth1
                    NormalCenterDistance1 = BaseDiameter1 / D

                    ToothThickness3 = PitchDiameter1 * (CoarsePitch1 + Theta - NormalThetaP1 - NormalCenterDistance1)
                    ReturnToothThickness3 = ToothThickness3 * Math.Cos(HelicalAngle1 * (Math.PI / 180))
                    If ToothThickness3 > 0 Then

                        strMsg = "An external helical gear with" & vbCr & "Number of teeth: " & CStr(NumberOfTeeth1) & _
                            vbCr & "Pin diameter: " & Format(PinDiameter1, "##0.0000") & SpurGear.LengthUnits & _
                            vbCr & "Measurement over pins: " & Format(OverPins1, "##0.0000") & SpurGear.LengthUnits & _
                            vbCr & "Pitch diameter:" & Format(PitchDiameter1, "##0.0000") & SpurGear.LengthUnits & _
                            vbCr & "Normal pressure angle: " & Val(Format(NormalPressureAngle1, "##0.000")) & _
                            vbCr & "Helix angle: " & Val(Format(HelicalAngle1, "##0.000")) & vbCr & _
                            "will have a transverse tooth thickness of " & _
                            Format(ToothThickness3, "##0.00000") & SpurGear.LengthUnits & _
                            vbCr & "and have a normal tooth thickness of " & _
                            Format(ReturnToothThickness3, "##0.00000") & SpurGear.LengthUnits

                    Else
                        strMsg = "DraleLor was not able to compute the information specified."
                    End If

                ElseIf SpurGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then

                    Dim Beta, NumberOfTeeth1, PinDiameter1 As Double
                    Dim NormalCoarsePitch1, BaseHelicalAngle1 As Double
                    Dim BaseDiameter1, InvolutePressureAngle1 As Double
                    Dim OverPins1, NormalPressureAngle1 As Double
                    Dim HelicalAngle1, CancelPitch, NormalPitch1 As Double
                    Dim s, PressureAngle1, PitchDiameter1 As Double
                    Dim D, CoarsePitch1 As Double
                    Dim Theta1, NormalCenterDistance1, Phi1 As Double
                    Dim NormalThetaP1 As Double
                    Dim SpaceShort, SpaceShortReturn As Double

                    PinDiameter1 = SpurGear.dblPinDiameter
                    NumberOfTeeth1 = SpurGear.intNumberOfTeeth
                    NormalPitch1 = SpurGear.dblNormalPitch
                    NormalPressureAngle1 = SpurGear.dblNormalPressureAngle
                    HelicalAngle1 = SpurGear.dblHelicalAngle
                    OverPins1 = m_OverUnderPins
                    PressureAngle1 = SpurGear.dblPressureAngle

                    BaseHelicalAngle1 = Math.Atan(Math.Tan(HelicalAngle1 * (Math.PI / 180)) * Math.Cos(PressureAngle1 * (Math.PI / 180))) / (Math.PI / 180)
                    BaseDiameter1 = PinDiameter1 / Math.Cos(BaseHelicalAngle1 * (Math.PI / 180))
                    PitchDiameter1 = SpurGear.dblPitchDiameter
                    D = PitchDiameter1 * Math.Cos(PressureAngle1 * (Math.PI / 180))

                    If IsEven(CInt(NumberOfTeeth1)) Then
                        Phi1 = OverPins1 + PinDiameter1
                    Else
                        Phi1 = (OverPins1 + PinDiameter1) / _
                            Math.Cos(90 / NumberOfTeeth1 * (Math.PI / 180))
                    End If


                    s = ArcCos(D / Phi1) / (Math.PI / 180)
                    Theta1 = (Math.Tan(s * (Math.PI / 180)) - s * (Math.PI / 180)) * (Math.PI / 180) / (Math.PI / 180)
                    NormalThetaP1 = Math.Tan(PressureAngle1 * (Math.PI / 180)) - PressureAngle1 * (Math.PI / 180)
                    NormalCenterDistance1 = BaseDiameter1 / D
                    ' The space width uses the same inverted internal equation as
                    ' MsgOverPinMeasurement.
                    SpaceShort = PitchDiameter1 * (Theta1 + NormalCenterDistance1 - NormalThetaP1)
                    SpaceShortReturn = SpaceShort * Math.Cos(HelicalAngle1 * (Math.PI / 180))
                    If SpaceShort > 0 Then

                        strMsg = "An internal helical gear with" & vbCr & "Number of teeth: " & CStr(NumberOfTeeth1) & _
                                            vbCr & "Pin diameter: " & Format(PinDiameter1, "##0.0000") & SpurGear.LengthUnits & _
                                            vbCr & "Measurement under pins: " & Format(OverPins1, "##0.0000") & SpurGear.LengthUnits & _
                                            vbCr & "Pitch diameter:" & Format(PitchDiameter1, "##0.0000") & SpurGear.LengthUnits & _
                                            vbCr & "Normal pressure angle: " & Val(Format(NormalPressureAngle1, "##0.000")) & vbCr & _
                            "will have a transverse space width of " & _
                            Format(SpaceShort, "##0.00000") & SpurGear.LengthUnits & _
                                            vbCr & "and have a normal space width of " & _
                                            Format(SpaceShortReturn, "##0.00000") & SpurGear.LengthUnits
                    Else
                        strMsg = "DraleLor was not able to compute the information specified."
                    End If
                End If

                ' The message box is shown here, and the method leaves before the search.
                MsgBox(strMsg, MsgBoxStyle.Information)

                Exit Sub
            End If
        End If

        If TypeOf objC Is Spur Then
            PressureAngle = objC.dblPressureAngle
            NormalPressureAngle = objC.dblNormalPressureAngle
            HelicalAngle = objC.dblHelicalAngle
            NumberOfTeeth = objC.intNumberOfTeeth
            PinDiameter = objC.dblPinDiameter
            PitchDiameter = objC.dblPitchDiameter

            If (objC.External_Internal_Rack = Spur.ExternalInternalRack.Internal) Then

                boolExternalGear = False
            Else
                boolExternalGear = True
            End If
        ElseIf TypeOf objC Is SplineExternal Then
            PressureAngle = objC.dblPressureAngle
            NormalPressureAngle = objC.dblPressureAngle
            HelicalAngle = 0
            NumberOfTeeth = objC.intNumberofTeeth
            PinDiameter = objC.dblPinDiameter
            PitchDiameter = objC.dblPitchDiameter
            boolExternalGear = True
        ElseIf TypeOf objC Is SplineInternal Then
            PressureAngle = objC.dblPressureAngle
            NormalPressureAngle = objC.dblPressureAngle
            HelicalAngle = 0
            NumberOfTeeth = objC.intNumberofTeeth
            PinDiameter = objC.dblPinDiameter
            PitchDiameter = objC.dblPitchDiameter
            boolExternalGear = False
        Else
            Exit Sub
        End If
        NormalCoarsePitch = objC.dblNormalPitch
        CirclePitch = objC.dblCirclePitch
        BetweenPins = m_OverUnderPins
        If BetweenPins <= 0 Then
            Exit Sub
        End If
        CNST1 = 0.001
        CNST2 = 0.01
        ' Same narrowing search as in MsgOverPinMeasurement, with a coarser stopping step.
        Do
            For P = CNST1 To 5 * objC.Inch Step CNST2

                'pin measurement between pins

                Result = GetOverPinMeasurement(PressureAngle, NumberOfTeeth, PitchDiameter, PinDiameter, P, NormalCoarsePitch, NormalPressureAngle, HelicalAngle, CirclePitch, Not boolExternalGear, False, 0)

                If boolExternalGear Then
                    If Result > BetweenPins Then
                        Pitch = P
                        P = 56 * objC.Inch
                    End If
                Else
                    If Result < BetweenPins Then
                        Pitch = P
                        P = 56 * objC.Inch
                    End If
                End If

            Next
            If Pitch = 0 Then Exit Do
            CNST1 = Pitch - CNST2
            CNST2 = CNST2 / 10
        Loop Until CNST2 < 0.0000001
        If Pitch > 0 Then
            If TypeOf objC Is SplineExternal Then
                With CType(objC, SplineExternal)
                    If .Standard = SplineInherit.InternationalStandard.DIN_5480 Then
                        'need define what kind of measurement at feedbbck
                        If intFeedBackType = 1 Then 'min act
                            dblChange = (Pitch - .dblMinActualToothThickness) / 2
                        ElseIf intFeedBackType = 2 Then 'max act
                            dblChange = (Pitch - .dblMaxActualToothThickness) / 2
                        ElseIf intFeedBackType = 3 Then 'max eff
                            dblChange = (Pitch - .dblMaxEffectiveToothThickness) / 2
                        End If
                        dblAddmodCof = dblChange / Math.Tan(.dblPressureAngle * (Math.PI / 180))
                        dblAddmodCof = (dblAddmodCof + .dblAddendumModification) / .dblModule
                    End If

                    strMsg = "An involute component with" & vbCr & "Pitch diameter:" & _
                        Format(PitchDiameter, "##0.0000") & .LengthUnits & _
                        vbCr & "Number of teeth: " & CStr(NumberOfTeeth) & _
                        vbCr & "Pressure angle: " & Val(Format(PressureAngle, "##0.000")) & _
                        vbCr & "Pin diameter: " & Format(PinDiameter, "##0.0000") & objC.LengthUnits & vbCr & "Measurement over pins: " & _
                        Format(BetweenPins, "##0.0000") & .LengthUnits & vbCr & "Will have a tooth thickness of " & _
                        Format(Pitch, "##0.00000") & .LengthUnits
                    If .Standard = SplineInherit.InternationalStandard.DIN_5480 Then
                        strMsg = strMsg & vbCr & "Will have an addendum modification coefficient of " & _
                        Format(dblAddmodCof, "##0.00000") & .LengthUnits & _
                        vbCr & vbCr & "Would you like to use this value?"
                    End If
                End With
            ElseIf TypeOf objC Is SplineInternal Then
                With CType(objC, SplineInternal)

                    Pitch = .dblCirclePitch - Pitch

                    If .Standard = SplineInherit.InternationalStandard.DIN_5480 Then

                        'need define what kind of measurement at feedbbck
                        If intFeedBackType = 1 Then 'min act
                            dblChange = (Pitch - .dblMinActualSpaceWidth) / 2
                        ElseIf intFeedBackType = 2 Then 'max act
                            dblChange = (Pitch - .dblMaxActualSpaceWidth) / 2
                        ElseIf intFeedBackType = 3 Then 'max eff
                            dblChange = (Pitch - .dblMinEffectiveSpaceWidth) / 2
                        End If

                        dblAddmodCof = dblChange / Math.Tan(.dblPressureAngle * (Math.PI / 180))
                        dblAddmodCof = -(dblAddmodCof - .dblAddendumModification) / .dblModule

                    End If

                    strMsg = "An involute component with" & vbCr & "Pitch diameter:" & _
                        Format(PitchDiameter, "##0.0000") & objC.LengthUnits & vbCr & "Number of teeth: " & CStr(NumberOfTeeth) & _
                        vbCr & "Pressure angle: " & Val(Format(PressureAngle, "##0.000")) & _
                        vbCr & "Pin diameter: " & Format(PinDiameter, "##0.0000") & .LengthUnits & vbCr & _
                        "Measurement between pins: " & Format(BetweenPins, "##0.0000") & .LengthUnits & vbCr & "Will have a space width of " & _
                        Format(Pitch, "##0.00000") & .LengthUnits
                    If .Standard = SplineInherit.InternationalStandard.DIN_5480 Then
                        strMsg = strMsg & vbCr & "Will have an addendum modification coefficient of " & _
                        Format(dblAddmodCof, "##0.00000") & .LengthUnits & _
                        vbCr & vbCr & "Would you like to use this value?"
                    End If
                End With
            Else
                ' For spur gears only a message is built. dblAddmodCof stays 0, so the final
                ' prompt is a plain information box.
                If Not boolExternalGear Then


                    ' An internal spur thickness is turned into a space width, as in the newer
                    ' routine.
                    Pitch = Math.PI / objC.dblDiametralPitch * objC.Inch - Pitch
                    strMsg = "An involute component with" & vbCr & "Pitch diameter:" & _
                        Format(PitchDiameter, "##0.0000") & objC.LengthUnits & vbCr & "Number of teeth: " & CStr(NumberOfTeeth) & _
                        vbCr & "Pressure angle: " & Val(Format(PressureAngle, "##0.000")) & _
                        vbCr & "Pin diameter: " & Format(PinDiameter, "##0.0000") & objC.LengthUnits & vbCr & "Measurement between pins: " & _
                        Format(BetweenPins, "##0.0000") & objC.LengthUnits & vbCr & "Will have a space width of " & _
                        Format(Pitch, "##0.00000") & objC.LengthUnits
                Else
                    strMsg = "An involute component with" & vbCr & "Pitch diameter:" & _
                        Format(PitchDiameter, "##0.0000") & objC.LengthUnits & vbCr & "Number of teeth: " & CStr(NumberOfTeeth) & _
                        vbCr & "Pressure angle: " & Val(Format(PressureAngle, "##0.000")) & _
                        vbCr & "Pin diameter: " & Format(PinDiameter, "##0.0000") & objC.LengthUnits & vbCr & "Measurement over pins: " & _
                        Format(BetweenPins, "##0.0000") & objC.LengthUnits & vbCr & "Will have a tooth thickness of " & _
                        Format(Pitch, "##0.00000") & objC.LengthUnits
                End If
            End If


        Else
            strMsg = "DraleLor was not able to compute the information specified. " & Format(Pitch, "##0.00000")

        End If

        ' Spline coefficients alone make the prompt a Yes/No/Cancel box, and only Yes stores the
        ' coefficient.
        If dblAddmodCof = 0 Then
            MsgBox(strMsg, MsgBoxStyle.Information)
        Else
            Dim Answer As System.Windows.Forms.DialogResult
            Answer = MessageBox.Show(strMsg, "NorlaTo", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
            If Answer = Windows.Forms.DialogResult.Yes Then
                objC.dblAddModCoef = dblAddmodCof
            End If

        End If

    End Sub


    ''' <summary>
    ''' Rounds V by magnitude band, biasing the rounding upward when the deciding digit is 3 or
    ''' more, and returns V / 10000 as text with four or five decimals.
    ''' </summary>
    Public Function gtRound(ByVal V As Double) As String

        Dim strV As String
        strV = ""

        ' Zero and negatives are returned as this plain text.
        ' The digit checks below rely on V.ToString writing "." as the decimal separator.
        ' Otherwise InStr finds no point and V passes through unrounded.
        strV = V.ToString
        ' Small positive values all map to the same fixed text.
        If 0 < V And V <= 0.4 Then strV = "0.00004"

        ' For values from just above 0.4 to 10, the deciding digit is the second decimal. The
        ' result keeps one decimal before the division.
        If 0.4 < V And V <= 10 Then
            Dim int1 As Int16
            Dim int2 As Int16
            Dim strV2 As String
            Dim Lenv2 As Int16
            int1 = InStr(strV, ".")
            If int1 > 0 Then
                int2 = strV.Length
                ' A value with fewer than two decimals, such as 2.4, is not rounded and gives
                ' "0.00024".
                If int2 < (int1 + 2) Then
                Else
                    strV2 = ""

                    ' Example: 2.42 has deciding digit 2, so it rounds to 2.4. 2.47 has digit 7,
                    ' so 2.49 rounds to 2.5, giving "0.00025".
                    If Val(Mid(strV, (int1 + 2), 1)) < 3 Then
                        strV2 = CStr(Math.Round(Val(strV), 1))
                    Else
                        strV2 = CStr(Math.Round(Val(strV) + 0.02, 1))
                    End If
                    V = Val(strV2)
                End If
            End If
            ' A whole number has no point, so it passes through unchanged: 3 gives "0.00030".
            strV = Format(V / 10000, "0.00000")

        ElseIf 10 < V And V <= 100 Then
            Dim int1 As Int16
            Dim int2 As Int16
            Dim strV2 As String
            Dim Lenv2 As Int16

            ' For values above 10 up to 100, the deciding digit is the first decimal and the
            ' result is a whole number.
            int1 = InStr(strV, ".")
            If int1 > 0 Then
                int2 = strV.Length
                If int2 < (int1 + 1) Then
                Else
                    strV2 = ""
                    ' Example: 47.2 rounds to 47, giving "0.0047". 47.6 becomes 47.8 and rounds to
                    ' 48, giving "0.0048".
                    If Val(Mid(strV, (int1 + 1), 1)) < 3 Then
                        strV2 = CStr(Math.Round(Val(strV), 0))
                    Else
                        strV2 = CStr(Math.Round(Val(strV) + 0.2, 0))
                    End If
                    V = Val(strV2)
                End If
            End If
            strV = Format(V / 10000, "0.0000")

        ElseIf 100 < V Then

            Dim int1 As Int16
            Dim int2 As Int16
            Dim strV2 As String
            Dim Lenv2 As Int16


            ' Above 100, the deciding digit is the units digit just before the point, and the
            ' result is a multiple of ten.
            int1 = InStr(strV, ".")
            If int1 > 0 Then
                int2 = strV.Length
                If int2 < (int1 + 0) Then
                Else
                    strV2 = ""
                    ' Example: 121.9 has units digit 1, so 12.19 rounds to 12, giving 120. 123.4
                    ' has units digit 3, so 12.54 rounds to 13, giving 130.
                    If Val(Mid(strV, (int1 - 1), 1)) < 3 Then
                        strV2 = CStr(Math.Round(Val(strV) / 10, 0) * 10)
                    Else
                        strV2 = CStr(Math.Round(Val(strV) / 10 + 0.2, 0) * 10)
                    End If
                    V = Val(strV2)
                End If
            Else 'without fraction

                int2 = strV.Length
                If int2 < (int1 + 0) Then
                Else
                    strV2 = ""
                    ' Without a point, the last character is the units digit. So 127 becomes 12.9,
                    ' which rounds to 13, giving 130.
                    If Val(Right(strV, 1)) < 3 Then
                        strV2 = CStr(Math.Round(Val(strV) / 10, 0) * 10)
                    Else
                        strV2 = CStr(Math.Round(Val(strV) / 10 + 0.2, 0) * 10)
                    End If
                    V = Val(strV2)
                End If

            End If

            ' Example: 130 is formatted as "0.0130".
            strV = Format(V / 10000, "0.0000")
        End If

        Return strV

    End Function
End Module
