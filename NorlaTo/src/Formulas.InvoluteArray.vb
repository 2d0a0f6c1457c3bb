' Builds tables of involute flank points for spur gear and spline tooth outlines. Each row of
' Involute, starting at row 1, holds a roll length along the base circle in column 1 and an angle
' in radians in column 2. intStep comes back one past the last row written, so the caller must
' size the array beforehand. GetInvoluteArray hands external spurs with a PGT tooth form, a
' profile modification or a tip radius to other routines, GetInvoluteArrayPGT among them, and
' otherwise builds the table itself. Both routines read shared flags and options from
' Startup.objDraleLor and Default1.
Imports System.Math
Partial Module Formulas


    ''' <summary>
    ''' Output is returned only through the ByRef arguments. Diameters and depths grow by (1 +
    ''' sngShrinkage), while space width and fillet shrink by (1 - sngShrinkage).
    ''' </summary>
    Public Sub GetInvoluteArray(ByVal S As Object, ByRef Involute(,) As Double, ByRef intStep As Integer, ByVal AddendumFactor As Double, ByVal sngShrinkage As Single, ByVal dblDrop As Double, ByRef Pass As Boolean, ByVal blnMinSpurTT As Boolean)
        Dim RadiusBase As Double
        Dim RadiusPitch As Double
        Dim RadiusMinor As Double
        Dim PressureAngle As Double
        Dim InvoluteStart As Double
        Dim FilletRadius As Double
        Dim Dedendum As Double
        Dim ArcLength As Double
        Dim Addendum As Double
        Dim NumTeeth As Integer
        Dim DiametralPitch As Double
        Dim InternalType As Boolean
        Dim Counter As Double
        Dim Addendum_Radius As Double
        Dim ArcRadius As Double
        Dim TANGENT_ANGLE As Double
        Dim TANGENT_LENGTH As Double
        Dim Y1 As Double
        Dim TANGENT_TOOTH_DRAW_ANGLE As Double
        Dim PITCH_TOOTH_DRAW_ANGLE As Double
        Dim InvoluteStep As Integer
        Dim Smoothing As Double
        Dim tL As Double
        Dim RO1 As Double
        Dim SlantOffset As Double

        ' The order of these checks matters: a PGT external spur goes to the PGT routine even if
        ' it also has a profile modification or a tip radius.
        If TypeOf S Is Spur Then
            If S.Gear_Standard >= Spur.Standards.PGT1_Tooth_Form And S.Gear_Standard <= Spur.Standards.PGT4_Tooth_Form And S.External_Internal_Rack = Spur.ExternalInternalRack.External Then GetInvoluteArrayPGT(S, Involute, intStep, AddendumFactor, sngShrinkage, Pass) : Exit Sub

            Dim qd As Spur = S
            If qd.External_Internal_Rack = Spur.ExternalInternalRack.External Then

                Select Case qd.Modification_Profile_APL_Type
                    Case ToothProfileModification.None
                    Case Else
                        GetInvoluteArrayWithTipRelief(S, Involute, intStep, AddendumFactor, sngShrinkage, dblDrop, Pass)
                        Exit Sub
                End Select

                If qd.dblToothTipRadius > 0.001 Then GetInvoluteArrayWithTipRadius(S, Involute, intStep, AddendumFactor, sngShrinkage, dblDrop, Pass) : Exit Sub
            End If
        End If

        ' Despite their names, the Radius* variables hold scaled diameters; later formulas halve
        ' them where a radius is needed.
        RadiusPitch = (S.dblPitchDiameter * (1 + sngShrinkage))
        RadiusMinor = S.dblminordiameter * (1 + sngShrinkage)
        RadiusBase = (S.dblBaseDiameter * (1 + sngShrinkage))
        PressureAngle = Cos(S.dblPressureAngle * RadPerDegree) * (1 + sngShrinkage)
        ' With a 20 degree angle and zero shrinkage, the cosine 0.9397 maps back to an
        ' InvoluteStart of 20 degrees.
        InvoluteStart = (ArcCos(PressureAngle)) / RadPerDegree
        FilletRadius = S.dblFilletRadius * (1 - sngShrinkage)
        Dedendum = S.dblDedendum * (1 + sngShrinkage)
        ' Spline dedendum comes from the chosen major or minor diameter option rather than from
        ' dblDedendum.
        If TypeOf S Is SplineInternal Then
            Dim qd2 As SplineInternal = S

            Select Case Default1.objOptions.Component_Creation_Major_Diameter_Int
                Case Options.MMCmajorDia.Use_Average_Major_Diameter
                    Dedendum = ((qd2.dblMajorDiameterMax + qd2.dblMajorDiameterMin) / 2 - qd2.dblPitchDiameter) / 2

                Case Options.MMCmajorDia.Use_Maximum_Major_Diameter
                    Dedendum = ((qd2.dblMajorDiameterMax) - qd2.dblPitchDiameter) / 2

                Case Options.MMCmajorDia.Use_Minimum_Major_Diameter
                    Dedendum = ((qd2.dblMajorDiameterMin) - qd2.dblPitchDiameter) / 2
            End Select
            Dedendum = Dedendum * (1 + sngShrinkage)
        ElseIf TypeOf S Is SplineExternal Then
            Dim qd2 As SplineExternal = S

            ' This value stands only when the option matches none of the three cases below.
            Dedendum = (qd2.dblPitchDiameter - RadiusMinor) / 2

            Select Case Default1.objOptions.Component_Creation_Minor_Diameter_Ext
                Case Options.MMCminorDia.Use_Average_Minor_Diameter
                    Dedendum = -((qd2.dblMinorDiameterMax + qd2.dblMinorDiameterMin) / 2 - qd2.dblPitchDiameter) / 2

                Case Options.MMCminorDia.Use_Maximum_Minor_Diameter
                    Dedendum = -((qd2.dblMinorDiameterMax) - qd2.dblPitchDiameter) / 2

                Case Options.MMCminorDia.Use_Minimum_Minor_Diameter
                    Dedendum = -((qd2.dblMinorDiameterMin) - qd2.dblPitchDiameter) / 2
            End Select

            Dedendum = Dedendum * (1 + sngShrinkage)
        End If
        ' AddendumFactor lets the caller lengthen or shorten the tooth tip before shrinkage is
        ' applied.
        Addendum = (S.dblAddendum * AddendumFactor) * (1 + sngShrinkage)
        NumTeeth = S.intNumberOfTeeth

        DiametralPitch = S.dblDiametralPitch / (1 + sngShrinkage)

        If TypeOf S Is Spur Then
            If S.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                InternalType = True
            End If
        ElseIf TypeOf S Is SplineInternal Then
            InternalType = True
        End If

        ' Pass is set here and never cleared in this routine, so the early exit for a zero base
        ' diameter also reports True.
        Pass = True

        Dim bbp As Double = 0
        ' Protuberance widens the cut on both flanks, so twice its depth, taken along the pressure
        ' angle, is removed from the space width.
        If TypeOf S Is Spur Then
            bbp = (S.dblHobProtuberance * 2) / Cos(S.dblpressureangle * RadPerDegree)
        End If

        ' ArcLength is the space width at the pitch circle. For circular pitch 0.3927, thickness
        ' 0.19635 and no shrinkage, protuberance or drop, it is 0.19635.
        If blnMinSpurTT = True Then
            ArcLength = (((S.dblCirclePitch - S.dblToothThicknessMinimum) * (1 - sngShrinkage)) - bbp + (dblDrop * 2))
        Else

            ArcLength = ((S.dblCirclePitch - S.dblToothThickness) * (1 - sngShrinkage)) - bbp + (dblDrop * 2)
        End If

        ' While a model is being built, the tip circle is pushed 5 percent of the addendum
        ' outward, or inward for a negative addendum, so the flank overshoots the tip. Otherwise
        ' it is capped at GetInvoluteTipDiameter.
        If Startup.objDraleLor.blnCreatingModel = True Then

            If InternalType = True Then
                Addendum_Radius = Addendum * 2 + RadiusPitch
            ElseIf Addendum > 0 Then
                Addendum_Radius = Addendum * 2.1 + RadiusPitch

            Else
                Addendum_Radius = Addendum * 1.9 + RadiusPitch
            End If
        Else
            Dim dbltemp As Double
            dbltemp = GetInvoluteTipDiameter(S)

            Addendum_Radius = Addendum * 2 + RadiusPitch
            If dbltemp < Addendum_Radius Then
                Addendum_Radius = dbltemp
            End If
        End If

        ' Despite its name, this is a length: the base-tangent roll length up to the pitch circle,
        ' pitch radius times sin of the pressure angle.
        TANGENT_ANGLE = (Sin(InvoluteStart * RadPerDegree) * RadiusPitch * 0.5)

        ' Returning here avoids dividing by a zero base diameter; Involute and intStep are left
        ' untouched.
        If RadiusBase = 0 Then Exit Sub
        ' Converts that roll length to a roll angle in degrees. For pitch diameter 3 and base
        ' diameter 2.8191, 0.5130 / (Pi * 2.8191) * 360 gives 20.85.
        PITCH_TOOTH_DRAW_ANGLE = TANGENT_ANGLE / (Pi * RadiusBase) * 360
        ' For internal teeth, the root circle plus the fillet defines the outer end of the flank,
        ' and Addendum_Radius is replaced by that diameter.
        If InternalType = True Then
            ArcRadius = Sqrt(((RadiusPitch / 2) - FilletRadius + Dedendum) ^ 2 - (RadiusBase / 2) ^ 2)
            ArcRadius = ArcRadius + FilletRadius


            ArcRadius = Sqrt(ArcRadius ^ 2 + (RadiusBase / 2) ^ 2)

            Addendum_Radius = ArcRadius * 2

            Y1 = ArcRadius - RadiusPitch / 2
            ' Half the space angle minus the involute function of the pressure angle, in degrees,
            ' with the sign reversed relative to the external case.
            TANGENT_LENGTH = (ArcLength / 2 / (Pi * RadiusPitch)) * 360 - InvoluteStart + PITCH_TOOTH_DRAW_ANGLE
            TANGENT_LENGTH = TANGENT_LENGTH
        Else
            ' For the example, 3.75 degrees of half space plus 20 minus 20.85 gives 2.90. Negated,
            ' this gives -2.90, so every point below is rotated by +2.90 degrees.
            TANGENT_LENGTH = (ArcLength / 2 / (Pi * RadiusPitch)) * 360 + InvoluteStart - PITCH_TOOTH_DRAW_ANGLE
            TANGENT_LENGTH = -TANGENT_LENGTH
            Y1 = Dedendum
        End If
        Dim RO As Double = 0
        ' RO is the roll angle where drawing starts. With dedendum 0.15625 and fillet 0.04, 3 - 2
        ' * 0.11625 = 2.7675 lies inside base diameter 2.8191, so RO is 0 and drawing starts on
        ' the base circle.
        If RadiusBase > RadiusPitch - 2 * (Y1 - FilletRadius) Then
            RO = 0
        Else
            If InternalType = True Then
                If RadiusBase < RadiusMinor Then

                    ' Roll length from the base circle out to the minor diameter, which is the tip
                    ' side of an internal tooth.
                    RO = Sqrt((RadiusMinor / 2) ^ 2 - (RadiusBase / 2) ^ 2)

                Else
                    RO = 0
                End If
                ' When a new component is being created, the start is pulled 10 percent back
                ' toward the base circle.
                If Default1.CreatingNewComponent = True Then
                    RO = RO * 0.9
                Else
                End If
                SlantOffset = RO
                RO = (SlantOffset / (RadiusBase * Pi) * 360)
            Else
                ' Roll length at the circle where the fillet meets the flank, shortened by the
                ' fillet radius.
                Dim tL2 As Double = Sqrt(((RadiusPitch / 2) - (Y1 - FilletRadius)) ^ 2 - (RadiusBase / 2) ^ 2)
                SlantOffset = tL2 - FilletRadius
                RO = (SlantOffset / (RadiusBase * Pi) * 360)
            End If
        End If


        If InternalType = True Then
            ' Pressure angle at the tip diameter in degrees. For tip 3.25 and base 2.8191, this
            ' gives 29.84. Its roll length, 0.8086, converts to an end angle of 32.87 degrees.
            TANGENT_ANGLE = Atan(Sqrt(Addendum_Radius ^ 2 - RadiusBase ^ 2) / RadiusBase) / RadPerDegree
            tL = Sin(TANGENT_ANGLE * RadPerDegree) * Addendum_Radius / 2

            RO1 = (tL / (Pi * RadiusBase) * 360)
            TANGENT_TOOTH_DRAW_ANGLE = RO1
        Else
            TANGENT_ANGLE = Atan(Sqrt(Addendum_Radius ^ 2 - RadiusBase ^ 2) / RadiusBase) / RadPerDegree
            tL = Sin(TANGENT_ANGLE * RadPerDegree) * Addendum_Radius / 2

            RO1 = (tL / (Pi * RadiusBase) * 360)
            TANGENT_TOOTH_DRAW_ANGLE = RO1
        End If


        ' Rows are filled from index 1, so the table always starts at row 1, whatever the caller
        ' passed in.
        intStep = 1
        ' Both branches give the same point counts: 6 while the mouse is held for quick redraws,
        ' otherwise 10, 20, 40 or 80 by precision.
        Select Case True
            Case TypeOf S Is Bevel
                If Default1.blnMouseDownSmoothing = True Then
                    InvoluteStep = 6
                Else
                    Select Case Default1.objOptions.Involute_Precision
                        Case Options.InvolutePrecision.Low

                            InvoluteStep = 10

                        Case Options.InvolutePrecision.Medium

                            InvoluteStep = 20

                        Case Options.InvolutePrecision.High

                            InvoluteStep = 40

                        Case Options.InvolutePrecision.Very_High

                            InvoluteStep = 80

                    End Select

                End If
            Case Else
                If Default1.blnMouseDownSmoothing = True Then
                    InvoluteStep = 6
                Else
                    Select Case Default1.objOptions.Involute_Precision
                        Case Options.InvolutePrecision.Low

                            InvoluteStep = 10

                        Case Options.InvolutePrecision.Medium

                            InvoluteStep = 20

                        Case Options.InvolutePrecision.High

                            InvoluteStep = 40

                        Case Options.InvolutePrecision.Very_High

                            InvoluteStep = 80

                    End Select

                End If

        End Select

        If InternalType = True Then
            If Default1.CreatingNewComponent = True Then
                RO = RO
            Else
                RO = RO
            End If
            ' The step size splits the roll range from RO to the tip into InvoluteStep parts; RO 0
            ' to 32.87 at Low precision gives steps of 3.287 degrees.
            Smoothing = (-RO + TANGENT_TOOTH_DRAW_ANGLE) / InvoluteStep
        Else
            Smoothing = (-RO + TANGENT_TOOTH_DRAW_ANGLE) / InvoluteStep
        End If

        ' Changing Counter inside the loop is deliberate: the clamp below makes the last row land
        ' exactly on the tip angle. The next increment then passes the limit and ends the loop.
        For Counter = RO To TANGENT_TOOTH_DRAW_ANGLE Step Smoothing
            If Counter > TANGENT_TOOTH_DRAW_ANGLE - Smoothing Then Counter = TANGENT_TOOTH_DRAW_ANGLE
            ' Column 1 is the roll length, base radius times roll angle in radians.
            Involute(intStep, 1) = (Pi * RadiusBase) * Counter / 360
            ' Column 2 is the roll angle shifted by TANGENT_LENGTH and converted to radians.
            Involute(intStep, 2) = (Counter - TANGENT_LENGTH) * RadPerDegree
            intStep = intStep + 1
        Next Counter

    End Sub


    ''' <summary>
    ''' Builds the flank for PGT tooth forms. The outer part of an external spur flank is pushed
    ''' aside by a clearance from PGT_Clearance. The shrinkage, flag and tip-diameter rules match
    ''' GetInvoluteArray, apart from a 2.05 tip factor while the model is being built.
    ''' </summary>
    Public Sub GetInvoluteArrayPGT(ByVal S As Object, ByRef Involute(,) As Double, ByRef intStep As Integer, ByVal AddendumFactor As Double, ByVal dblShrinkage As Double, ByRef Pass As Boolean)
        Dim pw As Double
        Dim ra As Double
        Dim ProfileRotation As Double
        Dim RollLength As Double
        Dim PointRadius As Double
        Dim Depth As Double
        Dim Clearance As Double
        Dim ClearanceAngle As Double
        Dim p As Double
        Dim PitchDiameter As Double = S.dblPitchDiameter * (1 + dblShrinkage)
        Dim Addendum As Double = S.dblAddendum * (1 + dblShrinkage)
        Dim Dedendum As Double = S.dblDedendum * (1 + dblShrinkage)
        Dim FilletRadius As Double = S.dblFilletRadius * (1 - dblShrinkage)
        Dim PressureAngle As Double = S.dblPressureAngle
        Dim BaseDia As Double = S.dblBaseDiameter * (1 + dblShrinkage)
        Dim NormalPitch As Double = S.dblNormalPitch / (1 + dblShrinkage)
        Dim pm As Double = 0
        Dim ar1 As Double
        Dim cx As Double
        Dim Addendum_Radius As Double
        Dim Related_Angle As Double
        Dim tx2 As Double
        Dim Profile_offset As Double
        Dim aar As Double
        Dim p1 As Double
        Dim p2 As Double
        Dim p3 As Double
        Dim sd2 As Double
        Dim Counter As Double

        If Startup.objDraleLor.blnCreatingModel = True Then

            Addendum_Radius = Addendum * 2.05 + PitchDiameter

        Else
            Dim dbltemp As Double
            dbltemp = GetInvoluteTipDiameter(S)

            Addendum_Radius = Addendum * 2 + PitchDiameter
            If dbltemp < Addendum_Radius Then
                Addendum_Radius = dbltemp
            End If

        End If
        ' Roll length and roll angle at the pitch circle, 20.85 degrees in the earlier example.
        ar1 = Sin(PressureAngle * RadPerDegree) * PitchDiameter / 2
        cx = (ar1 / (Pi * BaseDia)) * 360

        Select Case True
            Case TypeOf S Is Spur
                If DirectCast(S, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                    ' With Inch equal to 1, normal pitch 8 and pitch diameter 3, the second term
                    ' is 90 / 24 = 3.75 degrees.
                    ProfileRotation = (cx - PressureAngle) + (90 / ((NormalPitch * PitchDiameter) / DirectCast(S, Spur).Inch))
                    ra = DirectCast(S, Spur).dblToothThickness - ((DirectCast(S, Spur).dblPitchDiameter * Pi) / DirectCast(S, Spur).intNumberOfTeeth) / 2

                Else

                    ProfileRotation = (90 / ((NormalPitch * PitchDiameter) / DirectCast(S, Spur).Inch))
                    ' For the same numbers, this gives -(3.75 + 20 - 20.85) = -2.90 degrees.
                    ProfileRotation = -(ProfileRotation + PressureAngle - cx)
                    ' ra is the gap between half the circular pitch and the actual tooth
                    ' thickness; it is zero for a standard thickness.
                    ra = ((DirectCast(S, Spur).dblPitchDiameter * Pi) / DirectCast(S, Spur).intNumberOfTeeth) / 2 - DirectCast(S, Spur).dblToothThickness

                End If

        End Select
        ' For non-spur shapes the Select above sets nothing, so ra and ProfileRotation are still
        ' zero here. pm is also still zero, so Related_Angle adds nothing at this point.
        ra = ra * (1 - dblShrinkage)
        Related_Angle = Atan(pm / 1 / PitchDiameter) / RadPerDegree
        tx2 = Atan(ra / PitchDiameter) / RadPerDegree
        ProfileRotation = ProfileRotation - Related_Angle - tx2

        ' Profile_offset plays the role of RO in GetInvoluteArray. It is 0 when the start circle
        ' lies inside the base circle, and otherwise it is the roll angle at the root or fillet
        ' start.
        If BaseDia > PitchDiameter - 2 * (Dedendum - FilletRadius) Then
            Profile_offset = 0
        Else
            Select Case True
                Case TypeOf S Is Spur
                    If DirectCast(S, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Internal Then

                        If BaseDia / 2 < PitchDiameter / 2 - Dedendum Then
                            pw = Sqrt((PitchDiameter / 2 - Dedendum) ^ 2 - (BaseDia / 2) ^ 2)
                        Else
                            pw = 0
                        End If
                        pm = pw
                        Profile_offset = (pm / (BaseDia * Pi) * 360)
                    Else
                        pw = Sqrt((PitchDiameter / 2 - (Dedendum - FilletRadius)) ^ 2 - (BaseDia / 2) ^ 2)
                        pm = (pw - FilletRadius)
                        Profile_offset = (pm / (BaseDia * Pi) * 360)
                    End If
                Case TypeOf S Is SplineExternal
                    pw = Sqrt((PitchDiameter / 2 - (Dedendum - FilletRadius)) ^ 2 - (BaseDia / 2) ^ 2)
                    pm = (pw - FilletRadius)
                    Profile_offset = (pm / (BaseDia * Pi) * 360)
                Case TypeOf S Is SplineInternal
                    If BaseDia / 2 < PitchDiameter / 2 - Dedendum Then
                        pw = Sqrt((PitchDiameter / 2 - Dedendum) ^ 2 - (BaseDia / 2) ^ 2)
                    Else
                        pw = 0
                    End If
                    pm = pw
                    Profile_offset = (pm / (BaseDia * Pi) * 360)
                Case Else

            End Select
        End If

        ' For other shapes aar keeps its zero starting value, so p1 and p3 below come out zero.
        If TypeOf S Is Spur Then
            aar = Atan((Sqrt((((Addendum_Radius + (0 * S.Inch)) ^ 2) - (BaseDia) ^ 2))) / BaseDia)
            aar = aar / (RadPerDegree)
        End If


        ' p3 is the roll angle in degrees at the tip diameter.
        p1 = Sin(aar * RadPerDegree) * Addendum_Radius / 2
        p3 = (p1 / (BaseDia * Pi)) * 360

        Related_Angle = p3

        ' sd2 is the tip diameter reduced by Inch / NormalPitch; with 3.25, 1 and 8, it is 3.125.
        sd2 = (Addendum_Radius - (1 / NormalPitch * S.Inch))

        ' Any error raised in these two lines is skipped, and aar keeps whatever value the lines
        ' managed to assign.
        On Error Resume Next
        aar = Atan((Sqrt(sd2 ^ 2 - (BaseDia) ^ 2)) / BaseDia)
        aar = aar / (RadPerDegree)
        On Error GoTo 0
        ' p2 is the roll angle at the sd2 circle; for radius 1.5625 and base radius 1.40954, the
        ' roll length 0.6742 gives 27.41 degrees.
        p = Sin(aar * RadPerDegree) * sd2 / 2
        p2 = (p / (BaseDia * Pi)) * 360
        Related_Angle = p2

        ' Filling restarts at row 1, and intStep ends one past the last row written.
        intStep = 1

        Select Case True
            Case TypeOf S Is Spur
                If DirectCast(S, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Internal Then

                    ' Internal spur flanks run in half-degree steps straight to p3, with no clamp,
                    ' so the last row can fall short of p3.
                    For Counter = Profile_offset To p3 Step 0.5
                        Involute(intStep, 1) = (Pi * BaseDia) * Counter / 360
                        Involute(intStep, 2) = (Counter - ProfileRotation) * RadPerDegree
                        intStep = intStep + 1
                    Next Counter
                Else
                    ' Up to p2, the external flank is a plain involute in one-degree steps, with
                    ' its last row clamped to p2.
                    For Counter = Profile_offset To p2 Step 1
                        If Counter > p2 - 1 Then Counter = p2
                        Involute(intStep, 1) = (Pi * BaseDia) * Counter / 360
                        Involute(intStep, 2) = (Counter - ProfileRotation) * RadPerDegree
                        intStep = intStep + 1
                    Next Counter
                    ' This loop starts at p2 again, so the row at p2 is written twice.
                    For Counter = p2 To p3 Step 0.5
                        If Counter > p3 - 0.5 Then Counter = p3
                        RollLength = (Pi * BaseDia) * Counter / 360
                        ' PointRadius is the radius reached by this roll length, and Depth is how
                        ' far that point lies beyond the sd2 circle.
                        PointRadius = Sqrt(RollLength ^ 2 + (BaseDia / 2) ^ 2)
                        Depth = (PointRadius - sd2 / 2)
                        Clearance = PGT_Clearance(Depth, ((4 * S.Inch) / NormalPitch), 20)
                        ' The clearance is treated as an arc length on the PointRadius circle and
                        ' turned into degrees added to the flank angle.
                        ClearanceAngle = (Clearance / (PointRadius * 2 * Pi)) * 360
                        Involute(intStep, 1) = (Pi * BaseDia) * Counter / 360
                        Involute(intStep, 2) = (Counter - ProfileRotation + ClearanceAngle) * RadPerDegree

                        intStep = intStep + 1

                    Next Counter
                End If

            ' Both spline loops share the same start. The first runs in one-degree steps clamped
            ' at p2. The second repeats the range in half-degree steps up to p3 and appends its
            ' rows after the first loop's.
            Case TypeOf S Is SplineInternal, TypeOf S Is SplineExternal

                For Counter = Profile_offset To p3 Step 1
                    If Counter > p2 - 1 Then Counter = p2
                    Involute(intStep, 1) = (Pi * BaseDia) * Counter / 360
                    ProfileRotation = ProfileRotation
                    Involute(intStep, 2) = (Counter - ProfileRotation) * RadPerDegree
                    intStep = intStep + 1
                Next Counter
                For Counter = Profile_offset To p3 Step 0.5
                    If Counter > p3 - 1 Then Counter = p3
                    Involute(intStep, 1) = (Pi * BaseDia) * Counter / 360
                    ProfileRotation = ProfileRotation
                    Involute(intStep, 2) = (Counter - ProfileRotation) * RadPerDegree
                    intStep = intStep + 1
                Next Counter

            Case Else
        End Select
        Exit Sub
    End Sub


End Module
