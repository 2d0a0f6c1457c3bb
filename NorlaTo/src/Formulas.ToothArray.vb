' Builds a flat list of profile points for one tooth space (or one rack tooth) of a gear, spline
' or worm object that is accessed late-bound, and returns them in myDB as (Y, X) pairs with Y at
' even indexes. Diameters are first scaled by shrinkage and, for splines, the root and tip depths
' are overridden from major or minor diameter settings in Default1.objOptions. Rack objects get a
' fixed ten-point outline and return at once. For all other types, the involute points from
' GetInvoluteArray are rotated into place and combined with a trochoid from GetFilletCenter and
' GetTrochoid, or with a computed fillet arc, up to the form diameter. One half-profile is built
' this way and then mirrored about the Y axis, so every point has a partner with negated X.
Partial Module Formulas

    ''' <summary>
    ''' Create Profile
    ''' </summary>
    ''' <param name="S"></param>
    ''' <param name="myDB"></param>
    ''' <param name="blnPrecise"></param>
    ''' <param name="sngShrinkage"></param>
    ''' <param name="dblDrop"></param>
    ''' <param name="blnMinSpurTT"></param>
    Public Sub CreateToothArray(S As Object, ByRef myDB() As Double, blnPrecise As Boolean, sngShrinkage As Single,
                                dblDrop As Double, blnMinSpurTT As Boolean)

        ' Diameters grow by the shrinkage factor. For example, a pitch diameter of 2.0 with
        ' sngShrinkage 0.02 becomes 2.04.
        Dim dblPD As Double = S.dblPitchDiameter * (1 + sngShrinkage)       'Pitch Diameter
        Dim dblAdd As Double = S.dblAddendum * (1 + sngShrinkage)           'Addendum
        Dim dblDed As Double = S.dblDedendum * (1 + sngShrinkage)           'Dedendum
        ' The fillet radius is divided by the helical factor and scaled by (1 - sngShrinkage), the
        ' opposite direction to the diameters above.
        Dim dblFR As Double = S.dblFilletRadius / S.dblHelicalFactor * (1 - sngShrinkage)       'Final Fillet Radius
        Dim intNT As Integer                           'Number of Teeth
        Dim dblDP As Double                            'Diametral Pitch
        Dim dblPDp As Double          'Pitch Diameter plus
        Dim intIOT As Integer
        Dim blnExternal As Boolean
        Dim xA() As Double
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim n As Short
        Dim o As Short
        Dim p As Short
        Dim dblA As Double, dblB As Double, dblC As Double, dblD As Double
        'WITH Point where Involute & Fillet meet
        Dim dblX4 As Double, dblY4 As Double
        Dim dblX5 As Double, dblY5 As Double, dblX6 As Double, dblY6 As Double, dblX7 As Double, dblY7 As Double
        Dim intCT As Integer
        Dim intLTP As Integer

        Dim lngCT As Long
        Dim dblFenPtX As Double
        Dim dblFenPtY As Double                  'Distance from center point to Fillet Center
        Dim dblTTOD As Double
        Dim intNIP As Integer                'Nearest Involute Point
        Dim dblDL As Double
        Dim intCTFenPt As Integer
        Dim blnFillet As Boolean
        Dim blnTangencyPoint As Boolean
        Dim intITPTL As Integer
        Dim intITPTLB As Integer
        Dim blnSkip As Boolean
        Dim dblTIF As Double

        Dim dblDT As Double
        Dim dblFilletCoef As Double

        Dim intilfp As Integer
        Dim intRMP As Short
        Dim intManufacturingMethod As Integer
        Dim dblF As Double
        Dim dblRadialAng As Double

        'Curvilinear variables
        Dim dblCCc As Double                'Circular Pitch coeficient
        Dim dblCP As Double                 'Circular Pitch
        Dim dblPA As Double                 'Pressure Angle
        Dim dblHP As Double                 'Hob Protuberance
        Dim dblR As Double
        Dim dblX3 As Double                 'dblX3 & dblY3 are the end point of the circular filler
        Dim dblY3 As Double
        Dim arrCurvilinear(,) As Double
        Dim arrRackCurvilinear() As Double
        Dim arrRackCurvilinearMirror() As Double
        Dim arrInvolute(,) As Double
        Dim arrInvoluteMirror(,) As Double
        Dim sngDraftAngle As Single
        Dim dblCF2Angle As Double
        Dim dblRackpoints() As Double, dblRackpointsdistance() As Double, dblRadius2 As Double, dblArcPitchOverlap As Double
        Dim dblSW As Double                 'Space Width
        Dim objWorm As WormGearSet          'Worm Gear Set
        Dim dblFCY As Double                            'Fillet Center Y coordinate
        Dim dblFCX As Double                            'Fillet Center X coordinate
        Dim dblTRightX As Double
        Dim dblTRightY As Double
        Dim dblTLeftX As Double
        Dim dblTLeftY As Double
        Dim dblStartAngle As Double
        Dim sngTIF As Single     'True Involute Form Dia (TIF)
        Dim intILP As Integer   'Initial Left Point
        Dim intIRP As Integer   'Involute Right Point
        Dim dblMilrad1 As Double
        Dim blnSpur As Boolean
        Dim dblTempy As Double
        Dim dblTempx As Double
        Dim intTrochoidPoints As Integer

        '=====================================================================================
        'Cutter Dimensions
        '=====================================================================================

        If TypeOf (S) Is SplineInternal Then
            ' For internal splines the dedendum is replaced by half the gap between the chosen
            ' major diameter and the pitch diameter. Unlike the external case below, this value is
            ' not multiplied by (1 + sngShrinkage).
            Select Case Default1.objOptions.Component_Creation_Major_Diameter_Int
                Case Options.MMCmajorDia.Use_Average_Major_Diameter 'Use average major diameter
                    ' Example: major max 2.10, major min 2.08 and pitch diameter 2.0 give an
                    ' average of 2.09, so dblDed = 0.045.
                    dblDed = ((CType(S, SplineInternal).dblMajorDiameterMax + CType(S, SplineInternal).dblMajorDiameterMin) / 2 -
                        CType(S, SplineInternal).dblPitchDiameter) / 2

                Case Options.MMCmajorDia.Use_Maximum_Major_Diameter 'Use maximum major diameter
                    dblDed = (CType(S, SplineInternal).dblMajorDiameterMax -
                        CType(S, SplineInternal).dblPitchDiameter) / 2

                Case Options.MMCmajorDia.Use_Minimum_Major_Diameter 'Use minimum major diameter
                    dblDed = (CType(S, SplineInternal).dblMajorDiameterMin -
                        CType(S, SplineInternal).dblPitchDiameter) / 2
            End Select
        End If

        'External Spline
        If TypeOf (S) Is SplineExternal Then
            ' For external splines the dedendum is the negated half gap from the minor diameter,
            ' which gives a positive depth. For example, minor 1.9 and pitch 2.0 give -(1.9 - 2.0)
            ' / 2 = 0.05.
            Select Case Default1.objOptions.Component_Creation_Minor_Diameter_Ext
                Case Options.MMCminorDia.Use_Average_Minor_Diameter 'Use average minor diameter
                    dblDed = -((CType(S, SplineExternal).dblMinorDiameterMax + CType(S, SplineExternal).dblMinorDiameterMin) / 2 -
                            CType(S, SplineExternal).dblPitchDiameter) / 2

                Case Options.MMCminorDia.Use_Maximum_Minor_Diameter 'Use maximum minor diameter
                    dblDed = -(CType(S, SplineExternal).dblMinorDiameterMax -
                            CType(S, SplineExternal).dblPitchDiameter) / 2

                Case Options.MMCminorDia.Use_Minimum_Minor_Diameter 'Use minimum minor diameter
                    dblDed = -(CType(S, SplineExternal).dblMinorDiameterMin -
                            CType(S, SplineExternal).dblPitchDiameter) / 2

                    ' Only under the minimum-minor-diameter setting with a diametral pitch of 13
                    ' or more is the fillet radius reduced, by a factor picked from the
                    ' tooth-thickness option.
                    If CType(S, SplineExternal).dblDiametralPitch >= 13 Then
                        Select Case Default1.objOptions.Component_Creation_External_Tooth_Thickness
                            Case Options.MMCext.Use_Average_Actual_Tooth_Thickness 'Average Actual Tooth Thickness
                                dblFR = dblFR * 0.6

                            Case Options.MMCext.Use_Maximum_Actual_Tooth_Thickness 'Use Maximum Actual Tooth Thickness
                                dblFR = dblFR * 0.5

                            Case Options.MMCext.Use_Minimum_Actual_Tooth_Thickness 'Use Minimum Actual Tooth Thickness
                                dblFR = dblFR * 0.7


                        End Select
                    End If

            End Select
            ' Both the external dedendum and the addendum (taken from the maximum major diameter)
            ' are scaled by shrinkage here, after the option-based choice.
            dblDed = dblDed * (1 + sngShrinkage)
            '----------------------------
            dblAdd = (CType(S, SplineExternal).dblMajorDiameterMax - CType(S, SplineExternal).dblPitchDiameter) / 2 * (1 + sngShrinkage)
        End If

        'Worm
        If TypeOf (S) Is WormGearSet Then
        End If

        '=====================================================================================


        intNT = S.intNumberOfTeeth      'Number of Teeth
        dblDP = S.dblDiametralPitch     'Diametral Pitch
        ' dblPDp is the pitch diameter minus twice the dedendum. Half of it is used as the radius
        ' of the closing point on the Y axis.
        dblPDp = dblPD - (dblDed) * 2

        ' This discards whatever the caller passed in and leaves one zeroed (Y, X) pair. The first
        ' point written below reuses this slot instead of growing the array.
        ReDim myDB(1)

        ' The result is divided by DegToRad, so dblSW holds an angle in degrees: the pressure
        ' angle corrected for shrinkage. With a pressure angle of 20° and shrinkage 0.01, cos
        ' gives 0.9397 × 1.01 = 0.9491, which is about 18.4°. With zero shrinkage it equals the
        ' pressure angle.
        dblSW = ArcCos(Math.Cos(S.dblPressureAngle * DegToRad) * (1 + sngShrinkage)) / DegToRad
        ' This is pitch diameter times the cosine of the pressure angle, the base-circle diameter.
        ' dblTTOD / 2 serves below as the base radius for placing involute points.
        dblTTOD = dblPD * Math.Cos(dblSW * DegToRad)

        ' GetHashCode on an enum value returns its underlying integer.
        If TypeOf (S) Is Spur Then intManufacturingMethod = S.Manufacturing_Method.GetHashCode
        If TypeOf (S) Is Spur Then
            ' blnExternal becomes True only for internal spurs here and for SplineInternal below.
            ' Every later test of it selects the path taken by those parts.
            If S.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then blnExternal = True
        End If
        If TypeOf (S) Is SplineInternal Then blnExternal = True

        If TypeOf (S) Is Spur Then
            ' The protuberance is doubled and divided by the cosine of the pressure angle, then
            ' added to the rack space width.
            dblHP = (S.dblHobProtuberance * 2) / (Math.Cos(S.dblpressureangle * DegToRad))
            If S.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                ReDim dblRackpoints(3)
                ReDim dblRackpointsdistance(3)
                ReDim arrRackCurvilinear(6)
                ReDim arrRackCurvilinearMirror(6)
                'First Tooth
                'X1 
                dblRackpoints(1) = (S.dblCirclePitch - S.dblToothThickness + dblHP) / 2 + Math.Tan(dblSW * DegToRad) * S.dblAddendum
                dblRackpoints(0) = -dblRackpoints(1)
                'X4
                dblRackpoints(3) = -(S.dblCirclePitch - S.dblToothThickness + dblHP) / 2 + Math.Tan(dblSW * DegToRad) * S.dblDedendum
                dblRackpoints(2) = -dblRackpoints(3)

                dblRackpointsdistance(0) = S.dblAddendum
                'X2
                dblRackpointsdistance(1) = S.dblAddendum
                'X3
                dblRackpointsdistance(2) = -S.dblDedendum
                'X4
                dblRackpointsdistance(3) = -S.dblDedendum

                ' This is half of (90° - angle), in radians. Its tangent times dblFR sets how far
                ' the fillet arc ends sit from the flank and root corner.
                dblRadius2 = (90 - dblSW) / 2 * DegToRad
                'Arc1Pt1
                arrRackCurvilinear(1) = dblRackpoints(2) - Math.Tan(dblRadius2) * dblFR
                'Arc1Pt2
                arrRackCurvilinear(2) = arrRackCurvilinear(1) + Math.Cos(dblSW * DegToRad) * dblFR
                'Arc1Pt3
                arrRackCurvilinear(3) = arrRackCurvilinear(1)

                ' The Mirror arrays hold the vertical coordinates that pair with the horizontal
                ' ones in arrRackCurvilinear. Arc points 1 to 3 run from the flank side down to
                ' the root line.
                arrRackCurvilinearMirror(1) = dblRackpointsdistance(2) + dblFR
                arrRackCurvilinearMirror(2) = arrRackCurvilinearMirror(1) - Math.Sin(dblSW * DegToRad) * dblFR
                arrRackCurvilinearMirror(3) = dblRackpointsdistance(2)


                '4th Arc (left tooth)
                'Arc1Pt1
                arrRackCurvilinear(4) = dblRackpoints(3) + Math.Tan(dblRadius2) * dblFR
                'Arc1Pt2
                arrRackCurvilinear(6) = arrRackCurvilinear(4) - Math.Cos(dblSW * DegToRad) * dblFR
                'Arc1Pt3
                arrRackCurvilinear(5) = arrRackCurvilinear(4)

                arrRackCurvilinearMirror(4) = dblRackpointsdistance(3) + dblFR
                arrRackCurvilinearMirror(6) = arrRackCurvilinearMirror(4) - Math.Sin(dblSW * DegToRad) * dblFR
                arrRackCurvilinearMirror(5) = dblRackpointsdistance(3)
                '--------------------------------------------------

                ReDim myDB(19)
                ' The rack outline is ten pairs: flank top, root corner, three fillet points, the
                ' same three fillet points with X negated, the corner and the flank top. Heights
                ' are negated into the even slots.
                myDB(0) = -dblRackpointsdistance(1)
                myDB(1) = -dblRackpoints(1)
                myDB(2) = -dblRackpointsdistance(2)
                myDB(3) = -dblRackpoints(2)

                myDB(4) = -arrRackCurvilinearMirror(1)
                myDB(5) = -arrRackCurvilinear(1)
                myDB(6) = -arrRackCurvilinearMirror(2)
                myDB(7) = -arrRackCurvilinear(2)
                myDB(8) = -arrRackCurvilinearMirror(3)
                myDB(9) = -arrRackCurvilinear(3)

                myDB(10) = -arrRackCurvilinearMirror(3)
                myDB(11) = arrRackCurvilinear(3)
                myDB(12) = -arrRackCurvilinearMirror(2)
                myDB(13) = arrRackCurvilinear(2)
                myDB(14) = -arrRackCurvilinearMirror(1)
                myDB(15) = arrRackCurvilinear(1)

                myDB(16) = -dblRackpointsdistance(2)
                myDB(17) = dblRackpoints(2)
                myDB(18) = -dblRackpointsdistance(1)
                myDB(19) = dblRackpoints(1)

                ' Racks leave here, so none of the involute or trochoid work below applies to
                ' them.
                Exit Sub
            Else
                If blnMinSpurTT Then
                    ' dblA is the space width at the pitch circle: circular pitch minus tooth
                    ' thickness, scaled by (1 - sngShrinkage), plus twice the drop on both sides.
                    ' blnMinSpurTT switches to the minimum tooth thickness.
                    dblA = ((S.dblCirclePitch - S.dblToothThicknessMinimum) * (1 - sngShrinkage) + (dblDrop * 2))
                Else
                    dblA = ((S.dblCirclePitch - S.dblToothThickness) * (1 - sngShrinkage) + (dblDrop * 2))
                End If

            End If
        ElseIf TypeOf (S) Is SplineExternal Then
            ' For external splines, only the circular pitch is shrink-scaled before the tooth
            ' thickness is subtracted.
            dblA = (S.dblCirclePitch) * (1 - sngShrinkage) - S.dblToothThickness

        ElseIf TypeOf (S) Is SplineInternal Then
            ' Internal splines supply their space width directly, with no shrinkage applied.
            dblA = S.dblspacewidth
        ElseIf TypeOf (S) Is WormGearSet Then
            objWorm = CType(S, WormGearSet)
            dblA = ((objWorm.dblCirclePitch) - objWorm.dblToothThicknessGear) * (1 - sngShrinkage)

        End If
        ' Fixed sizes bound the buffers. arrCurvilinear columns 3 and 4 are read later as the X
        ' and Y of trochoid points, and arrInvoluteMirror columns 1 and 2 as X and Y.
        ReDim arrCurvilinear(155, 4)
        ReDim arrInvolute(155, 2)
        ReDim arrInvoluteMirror(200, 5)
        ReDim dblRackpoints(100)
        ReDim dblRackpointsdistance(100)

        ' After this call, intCT is used as the number of rows of arrInvolute to read.
        GetInvoluteArray(S, arrInvolute, intCT, 1, sngShrinkage, dblDrop, blnFillet, blnMinSpurTT)

        'Mirror the Array
        intITPTL = 1
        ' The loop runs backwards, so arrInvoluteMirror holds the involute in reverse order
        ' starting at row 1. Row 0 is never filled.
        For n = intCT - 1 To 0 Step -1
            ' Rotates the point (arrInvolute(n,1), base radius) through the angle arrInvolute(n,2)
            ' in radians with a standard 2D rotation. Column 1 therefore acts as a distance along
            ' the base-circle tangent.
            dblX3 = Math.Cos(arrInvolute(n, 2)) * (arrInvolute(n, 1)) - Math.Sin(arrInvolute(n, 2)) * (dblTTOD / 2)
            dblY3 = Math.Sin(arrInvolute(n, 2)) * (arrInvolute(n, 1)) + Math.Cos(arrInvolute(n, 2)) * (dblTTOD / 2)

            If n = intCT - 1 Then
                ' Seeding the previous Y one unit away keeps the first point from being rejected
                ' by the 0.001 closeness test, because its distance from (dblTempx, dblTempy) is
                ' at least 1.
                dblTempy = dblY3 + 1
            End If
            ' On the blnExternal path, only points with Y exactly 0 are dropped. On the other
            ' path, points within 0.001 of the previously kept point are skipped as duplicates.
            If blnExternal Then
                If dblY3 <> 0 Then
                    arrInvoluteMirror(intITPTL, 1) = dblX3
                    arrInvoluteMirror(intITPTL, 2) = dblY3
                    intITPTL += 1
                    dblTempx = dblX3
                    dblTempy = dblY3
                End If
            Else
                If Length(dblTempx, dblTempy, dblX3, dblY3) < 0.001 Then
                Else
                    Try
                        arrInvoluteMirror(intITPTL, 1) = dblX3
                        arrInvoluteMirror(intITPTL, 2) = dblY3
                    Catch
                    End Try
                    intITPTL += 1
                    dblTempx = dblX3
                    dblTempy = dblY3
                End If
            End If
        Next
        ' intITPTL now equals the last filled row index of arrInvoluteMirror, not one past it.
        intITPTL -= 1

        'Calculate Trochoid Points
        GetFilletCenter(dblPD, dblA, dblFR, dblDed, dblSW, dblX3, dblY3) 'Calculate the center of the fillet at the root for cutter
        ' dblX3 and dblY3, last set by the mirror loop, are handed to GetFilletCenter and then to
        ' GetTrochoid. The trochoid points then land in arrCurvilinear, with intIOT also passed
        ' along.
        GetTrochoid(dblX3, dblY3, dblPD, dblFR, intIOT, intNT, dblPD / 2, arrCurvilinear, blnPrecise)



        'Find True Involute Form Intersection
        If blnExternal Then
            ' The form diameter here is the larger of the tip-side diameter (PD - 2 × addendum)
            ' and the base diameter. For example, PD 2.0 and addendum 0.05 give 1.9, which beats a
            ' base of 1.879 at 20°, so dblTIF = 1.9.
            If dblPD - dblAdd * 2 < dblTTOD Then
                dblTIF = dblTTOD
            Else
                dblTIF = (dblPD - dblAdd * 2)
            End If
            intNIP = GetNearestInvolutePoint(dblTIF, arrInvoluteMirror)
            intNIP = intNIP
        Else
            'dblTIF is where the top of the involute meets the line perpendicular to the pressure angle and the base circle of the gear
            If TypeOf (S) Is Spur Then
                Dim oSpur As Spur = CType(S, Spur)
                ' Free-form spurs use their stored form diameter. Other spurs compute it with
                ' GetTIF and scale it by shrinkage.
                If oSpur.Gear_Standard = Spur.Standards.Free_Form Then
                    dblTIF = oSpur.dblFormDiameter
                Else
                    dblTIF = GetTIF(dblSW, intNT, dblDed, dblFR, dblDP, S.Inch) * (1 + sngShrinkage)
                End If

            ElseIf TypeOf (S) Is SplineExternal Then
                Dim splExt As SplineExternal = CType(S, SplineExternal)
                dblTIF = splExt.dblFormDiameter

            Else
                dblTIF = GetTIF(dblSW, intNT, dblDed, dblFR, dblDP, S.Inch) * (1 + sngShrinkage)


            End If

            'Find Closest Trochiod Point that corresponds to the nearest involute point
            FindIntersectingLines(dblTLeftX, dblTLeftY, arrCurvilinear, arrInvoluteMirror, intILP, intIRP, blnTangencyPoint, intIOT, intITPTL)

            ' FindIntersectingLines sets blnTangencyPoint and the point dblTLeftX, dblTLeftY where
            ' involute and trochoid meet. When found, that point's distance from the center,
            ' doubled, replaces the form diameter.
            If blnTangencyPoint Then
                dblTIF = Math.Sqrt(dblTLeftX ^ 2 + dblTLeftY ^ 2) * 2

            Else

                If TypeOf (S) Is Spur Then
                    ' Without a tangency point, free-form and custom-coefficient spurs keep the
                    ' computed value only when the angle exceeds 24°, and otherwise take the
                    ' stored form diameter. SplineExternal keeps the value set earlier.
                    If S.Gear_Standard = Spur.Standards.Free_Form Or S.Gear_Standard = Spur.Standards.Custom_Coefficients Then
                        If dblSW > 24 Then
                        Else
                            dblTIF = S.dblFormDiameter
                        End If
                    Else
                        dblTIF = S.dblFormDiameter
                    End If
                ElseIf TypeOf (S) Is WormGearSet Then
                    If DirectCast(S, WormGearSet).Gear_Standard = WormGearSet.Standards.Coarse_Pitch_ASA_B6_9_1956 Or DirectCast(S, WormGearSet).Gear_Standard = WormGearSet.Standards.Fine_Pitch_ASA_B6_9_1956 Then
                        dblTIF = dblTIF
                    Else
                        dblTIF = S.dblFormDiameter
                    End If
                ElseIf TypeOf (S) Is SplineExternal Then
                Else
                    ' The fallback is the minor diameter plus two fillet radii, so the involute
                    ' stops one fillet diameter above the root.
                    dblTIF = S.dblminordiameter + S.dblfilletradius * 2
                End If

            End If
            ' intNIP is the involute row closest to the form diameter. Rows 1 to intNIP - 1 make
            ' up the involute part of the output.
            intNIP = GetNearestInvolutePoint(dblTIF, arrInvoluteMirror)
            dblDL = Math.Sqrt(arrInvoluteMirror(intNIP, 1) ^ 2 + arrInvoluteMirror(intNIP, 2) ^ 2) 'Distance from center point to nearest involute point
            ' intCTFenPt is the trochoid row at which the fillet joins the involute.
            ' GetLastTrochiodPoint overrides it whenever it returns a positive index.
            intCTFenPt = GetNextSmallerTrochoid(dblDL, arrCurvilinear)      'Get closest trochoid point to the involute point
            intLTP = GetLastTrochiodPoint(arrCurvilinear, arrInvoluteMirror(intNIP, 1), arrInvoluteMirror(intNIP, 2))
            If intLTP > 0 Then intCTFenPt = intLTP
            ' The fillet coefficient times 4 is clamped to [0.5, 1] and scales how many trochoid
            ' rows are used. For example, a coefficient of 0.15 gives 0.6, so 30 rows become 18,
            ' and 0.1 clamps to 0.5, giving 15. The product is rounded back to Integer.
            dblFilletCoef = S.dblFilletCoef * 4
            If dblFilletCoef > 1 Then dblFilletCoef = 1
            If dblFilletCoef < 0.5 Then dblFilletCoef = 0.5
            intCTFenPt *= dblFilletCoef

            If TypeOf (S) Is SplineExternal Then
                If CType(S, SplineExternal).Root_and_Fit = SplineInherit.RootAndFit.Flat_Root_Major_Diameter_Fit Or CType(S, SplineExternal).Root_and_Fit = SplineInherit.RootAndFit.Flat_Root_Side_Fit Then
                    ' For flat-root external splines with 6 to 9 teeth, fixed steps move the
                    ' trochoid cutoff further along and pull the involute cutoff back, by amounts
                    ' that depend on the precision option.
                    If intNT = 6 Or intNT = 7 Then
                        Select Case Default1.objOptions.Involute_Precision
                            Case Options.InvolutePrecision.Low
                                intCTFenPt += 8
                                intNIP -= 3
                            Case Options.InvolutePrecision.Medium
                                intCTFenPt += 12
                                intNIP -= 5
                            Case Options.InvolutePrecision.High
                                intCTFenPt += 12
                                intNIP -= 10
                            Case Options.InvolutePrecision.Very_High
                                intCTFenPt += 20
                                intNIP -= 20

                        End Select
                    ElseIf intNT = 8 Or intNT = 9 Then
                        Select Case Default1.objOptions.Involute_Precision
                            Case Options.InvolutePrecision.Low
                                intCTFenPt += 8
                                intNIP -= 3
                            Case Options.InvolutePrecision.Medium
                                intCTFenPt += 12
                                intNIP -= 7
                            Case Options.InvolutePrecision.High
                                intCTFenPt += 15
                                intNIP -= 15
                            Case Options.InvolutePrecision.Very_High
                                intCTFenPt += 20
                                intNIP -= 20

                        End Select

                    End If
                End If
            End If





        End If
        intilfp = 0
        If blnExternal Then
            intRMP = 1
            ' The stride-2 loop starts at intNIP + intRMP and skips that first value. For example,
            ' intNIP 20 with intRMP 1 writes rows 19, 17, …, 1 (ten points), while intRMP 5 writes
            ' rows 23 down to 1 (twelve points).
            If Default1.CreatingNewComponent Then intRMP = 5
            For n = intNIP + intRMP To 1 Step -2
                If n = intNIP + intRMP Then
                Else
                    ' The array grows only once both slots of the first pair are nonzero, so the
                    ' first written point fills the initial zero pair.
                    If myDB(0) <> 0 And myDB(1) <> 0 Then
                        ReDim Preserve myDB(myDB.Length + 1)
                    End If
                    myDB(myDB.Length - 1) = arrInvoluteMirror(n, 1)     'Left
                    myDB(myDB.Length - 2) = arrInvoluteMirror(n, 2)
                    intilfp += 1

                End If
            Next
        Else

            ' The tangency path needs more than five trochoid rows. Otherwise the involute alone
            ' is written and the stored intersection on S is reset to zero.
            If blnTangencyPoint And intCTFenPt > 5 Then
                For n = 1 To intNIP - 1
                    If n = 1 Then
                    Else
                        ReDim Preserve myDB(myDB.Length + 1)
                    End If
                    myDB(myDB.Length - 1) = arrInvoluteMirror(n, 1)     'Left
                    myDB(myDB.Length - 2) = arrInvoluteMirror(n, 2)
                    intilfp += 1

                Next
                ' No ReDim precedes these writes, so the tangency point overwrites the last
                ' involute pair from the loop rather than following it.
                myDB(myDB.Length - 1) = dblTLeftX     'Left
                myDB(myDB.Length - 2) = dblTLeftY
                intilfp += 1
                ' The intersection point is also stored on S through late binding.
                CType(S, Object).dblInvoluteTrochoidRadius(0) = dblTLeftX
                CType(S, Object).dblInvoluteTrochoidRadius(1) = dblTLeftY
            Else
                For n = 1 To intNIP - 1
                    If n = 1 Then
                    Else
                        ReDim Preserve myDB(myDB.Length + 1)
                    End If
                    myDB(myDB.Length - 1) = arrInvoluteMirror(n, 1)     'Left
                    myDB(myDB.Length - 2) = arrInvoluteMirror(n, 2)
                    intilfp += 1

                Next
                CType(S, Object).dblInvoluteTrochoidRadius(0) = 0
                CType(S, Object).dblInvoluteTrochoidRadius(1) = 0
            End If

        End If

        m = intilfp - 1
        If Not blnExternal Then
            If intCTFenPt > 7 Then
                ' With more than seven trochoid rows, the trochoid is copied directly, from the
                ' cutoff row down to row 1. Otherwise an eight-point arc is computed instead.
                For n = intCTFenPt - 1 To 1 Step -1

                    ReDim Preserve myDB(myDB.Length + 1)
                    myDB(myDB.Length - 1) = arrCurvilinear(n, 3)
                    myDB(myDB.Length - 2) = arrCurvilinear(n, 4)
                    intilfp += 1


                Next

                ' If the last point lies left of the Y axis, a closing point is added at X = 0 on
                ' radius dblPDp / 2. After this, the same test further down no longer fires.
                If myDB(myDB.Length - 1) < -0.001 Then
                    ReDim Preserve myDB(myDB.Length + 1)
                    myDB(myDB.Length - 2) = dblPDp / 2
                    myDB(myDB.Length - 1) = 0
                End If

            Else
                '+++++++++++++++++++++++++++++++++++++++INTERPOLATION+++++++++++++++++++++++++++++++++++++++
                '+++++++++++++++++++++++++++++++++++++++INTERPOLATION+++++++++++++++++++++++++++++++++++++++

                dblR = Math.Sqrt((dblPD / 2 + dblDed - dblFR) ^ 2 - (dblTTOD / 2) ^ 2)
                dblSW = ArcCos(dblR / (dblTTOD / 2))
                ' With fewer than two involute points there is no neighbour to fit the fillet
                ' against. The routine returns with only the involute half and no mirrored half.
                If intNIP < 2 Then Exit Sub
                dblX4 = arrInvoluteMirror(intNIP - 1, 1)                     'get point from Involute array
                dblY4 = arrInvoluteMirror(intNIP - 1, 2)                     'get point from Involute array
                dblR = Math.Sqrt(dblX4 ^ 2 + dblY4 ^ 2)                 ' This section is to find the fillet center for the cutter by extending the involute out to the 
                dblF = ArcCos(dblTTOD / 2 / dblR)                       ' tip diameter for use in case the fillet radius is bigger than .25m
                dblR = Math.Sqrt(dblR ^ 2 - (dblTTOD / 2) ^ 2)         '
                dblR += dblFR
                dblX5 = Math.Atan(dblR / (dblTTOD / 2))                 '
                dblRadialAng = Math.Atan(dblX4 / dblY4)
                dblStartAngle = -dblRadialAng + dblX5 - dblF              'Start Angle of circle (or trochoid) in radians

                '--------Search for fillet approximate center---------
                dblF = dblPD - dblDed * 2                                                       'Center to Fillet approximate center
                ' The fillet center lies on the circle of radius dblF / 2 + dblFR. Its X is fitted
                ' against the last two involute points, and Y follows from the circle equation.
                dblFCX = FindFilletCenterXforNoTrochoid(dblX4, dblY4, arrInvoluteMirror(intNIP + 0, 1), arrInvoluteMirror(intNIP + 0, 2), dblFR, dblF)  'Find Fillet center
                dblFCY = Math.Sqrt((dblF / 2 + dblFR) ^ 2 - (dblFCX) ^ 2)


                'Find angle of arcs
                Try
                    dblStartAngle = Math.Atan(dblFCX / dblFCY)

                Catch

                End Try
                'End Adjustment to Start Angle
                dblSW = (DegToRad * 90) - dblX5
                '------------------------------------------------------------

                dblFenPtX = -Math.Sin(dblStartAngle + (dblSW) * 1) * dblFR     'create coordinates to get a point on the edge of the circle (trochoid) that should be seen by the cutter
                ' Eight points go around the fillet center at radius dblFR, at fractions 1, 0.875,
                ' …, 0.125 and 0 of the sweep dblSW (90° minus dblX5, in radians), each offset by
                ' -sin and -cos from the start angle.
                dblFenPtY = -Math.Cos(dblStartAngle + (dblSW) * 1) * dblFR
                dblFenPtX = dblFenPtX + dblFCX                               'move circle relative to the center of fillet that will be seen
                dblFenPtY = dblFenPtY + dblFCY
                ReDim Preserve myDB(myDB.Length + 1)                        'Create enough space in array for to copy points
                myDB(myDB.Length - 1) = dblFenPtX                           'Left
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = -Math.Sin(dblStartAngle + (dblSW) * 0.875) * dblFR
                dblFenPtY = -Math.Cos(dblStartAngle + (dblSW) * 0.875) * dblFR
                dblFenPtX = dblFenPtX + dblFCX
                dblFenPtY = dblFenPtY + dblFCY
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = -Math.Sin(dblStartAngle + (dblSW) * 0.75) * dblFR
                dblFenPtY = -Math.Cos(dblStartAngle + (dblSW) * 0.75) * dblFR
                dblFenPtX = dblFenPtX + dblFCX
                dblFenPtY = dblFenPtY + dblFCY
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = -Math.Sin(dblStartAngle + (dblSW) * 0.625) * dblFR
                dblFenPtY = -Math.Cos(dblStartAngle + (dblSW) * 0.625) * dblFR
                dblFenPtX = dblFenPtX + dblFCX
                dblFenPtY = dblFenPtY + dblFCY
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = -Math.Sin(dblStartAngle + (dblSW) * 0.5) * dblFR
                dblFenPtY = -Math.Cos(dblStartAngle + (dblSW) * 0.5) * dblFR
                dblFenPtX = dblFenPtX + dblFCX
                dblFenPtY = dblFenPtY + dblFCY
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = -Math.Sin(dblStartAngle + (dblSW) * 0.375) * dblFR
                dblFenPtY = -Math.Cos(dblStartAngle + (dblSW) * 0.375) * dblFR
                dblFenPtX = dblFenPtX + dblFCX
                dblFenPtY = dblFenPtY + dblFCY
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = -Math.Sin(dblStartAngle + (dblSW) * 0.25) * dblFR
                dblFenPtY = -Math.Cos(dblStartAngle + (dblSW) * 0.25) * dblFR
                dblFenPtX = dblFenPtX + dblFCX
                dblFenPtY = dblFenPtY + dblFCY
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = -Math.Sin(dblStartAngle + (dblSW) * 0.125) * dblFR
                dblFenPtY = -Math.Cos(dblStartAngle + (dblSW) * 0.125) * dblFR
                dblFenPtX = dblFenPtX + dblFCX
                dblFenPtY = dblFenPtY + dblFCY
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = -Math.Sin(dblStartAngle) * dblFR
                dblFenPtY = -Math.Cos(dblStartAngle) * dblFR
                dblFenPtX = dblFenPtX + dblFCX
                dblFenPtY = dblFenPtY + dblFCY
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
            End If

            'Beginning Point
            If myDB(myDB.Length - 1) < -0.001 Then
                ' When the profile ends left of the axis, this closes it on the Y axis at radius
                ' dblPDp / 2.
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 2) = dblPDp / 2
                myDB(myDB.Length - 1) = 0
            End If

            If TypeOf (S) Is Spur Then
                Dim oSpur As Spur = CType(S, Spur)
                ' Below-pitch-line profile modification runs on the half-profile before mirroring,
                ' so the mirrored half inherits it. It runs only when both amount and length are
                ' positive.
                If oSpur.Modification_Profile_BPL_Type = ToothProfileModification.None Then
                ElseIf oSpur.Modification_Profile_BPL_Type = ToothProfileModification.Linear Then
                    If oSpur.dblModificationProfileAmountBPL > 0 And oSpur.dblModificationProfileLengthBPL > 0 Then ModifyToothProfileBelowPitchLineLinear(oSpur, myDB)
                ElseIf oSpur.Modification_Profile_BPL_Type = ToothProfileModification.Parabolic Then
                    If oSpur.dblModificationProfileAmountBPL > 0 And oSpur.dblModificationProfileLengthBPL > 0 Then ModifyToothProfileBelowPitchLineParabolic(oSpur, myDB)
                End If
            End If
            '-------------------------------------------------------
            'This is to add the other half of the rootfillet profile
            '------------------------------------------------
            o = myDB.Length - 1
            ' o is the last index. The new length is 2 × o, which mirrors every pair except the
            ' final one. For example, length 10 gives o = 9 and new length 18, with pairs from
            ' indexes 7, 5, 3 and 1 copied into 10 to 17.
            ReDim Preserve myDB(o * 2 - 1)

            p = 1
            ' Pairs are copied in reverse order with X negated, so the outline continues across
            ' the Y axis as a reflection.
            For n = o - 2 To 1 Step -2
                myDB(o + p) = myDB(n - 1)
                myDB(o + p + 1) = -myDB(n)
                p += 2
            Next
            '------------------------------------------------
        Else
            Dim blnTestRootOutline As Boolean = False
            '+++++++++++++++++++++++++++++++++++++++INTERPOLATION+++++++++++++++++++++++++++++++++++++++
            '+++++++++++++++++++++++++++++++++++++++INTERPOLATION+++++++++++++++++++++++++++++++++++++++
            If blnTestRootOutline = False Then
                'Now to develop outside of root fillet
                '----------------------------------------------------------
                dblR = Math.Sqrt((dblPD / 2 + dblDed - dblFR) ^ 2 - (dblTTOD / 2) ^ 2)
                ' Row 1 of arrInvoluteMirror is the last row of arrInvolute, because of the
                ' reversed copy. The fillet is fitted against that end.
                dblX4 = arrInvoluteMirror(1, 1)                     'get point from Involute array
                dblY4 = arrInvoluteMirror(1, 2)                     'get point from Involute array
                dblR = Math.Sqrt(dblX4 ^ 2 + dblY4 ^ 2)                 ' This section is to find the fillet center for the cutter by extending the involute out to the 
                dblF = ArcCos(dblTTOD / 2 / dblR)                       ' tip diameter for use in case the fillet radius is bigger than .25m
                dblR = Math.Sqrt(dblR ^ 2 - (dblTTOD / 2) ^ 2)
                dblRadius2 = dblR - dblFR
                dblX5 = Math.Atan(dblRadius2 / (dblTTOD / 2))
                dblRadialAng = Math.Atan(dblX4 / dblY4)
                ' dblStartAngle combines the involute roll angle, the fillet offset angle and the
                ' point's polar angle.
                dblStartAngle = (dblF - dblX5 - dblRadialAng)
                ' The fillet center sits on the circle of radius PD / 2 + dedendum - fillet
                ' radius, at dblStartAngle.
                dblX4 = -Math.Sin(dblStartAngle) * (dblPD / 2 + dblDed - dblFR)
                dblY4 = Math.Cos(dblStartAngle) * (dblPD / 2 + dblDed - dblFR)
                dblSW = (DegToRad * 90) - dblX5

                ' Six points lie on the fillet at fractions 0.875 down to 0.25 of the sweep, using
                ' +sin and +cos around the center.
                dblFenPtX = Math.Sin(dblStartAngle + (dblSW) * 0.875) * dblFR
                dblFenPtY = Math.Cos(dblStartAngle + (dblSW) * 0.875) * dblFR
                dblFenPtX = dblFenPtX + dblX4
                dblFenPtY = dblFenPtY + dblY4
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = Math.Sin(dblStartAngle + (dblSW) * 0.75) * dblFR
                dblFenPtY = Math.Cos(dblStartAngle + (dblSW) * 0.75) * dblFR
                dblFenPtX = dblFenPtX + dblX4
                dblFenPtY = dblFenPtY + dblY4
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = Math.Sin(dblStartAngle + (dblSW) * 0.625) * dblFR
                dblFenPtY = Math.Cos(dblStartAngle + (dblSW) * 0.625) * dblFR
                dblFenPtX = dblFenPtX + dblX4
                dblFenPtY = dblFenPtY + dblY4
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = Math.Sin(dblStartAngle + (dblSW) * 0.5) * dblFR
                dblFenPtY = Math.Cos(dblStartAngle + (dblSW) * 0.5) * dblFR
                dblFenPtX = dblFenPtX + dblX4
                dblFenPtY = dblFenPtY + dblY4
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = Math.Sin(dblStartAngle + (dblSW) * 0.375) * dblFR
                dblFenPtY = Math.Cos(dblStartAngle + (dblSW) * 0.375) * dblFR
                dblFenPtX = dblFenPtX + dblX4
                dblFenPtY = dblFenPtY + dblY4
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY
                dblFenPtX = Math.Sin(dblStartAngle + (dblSW) * 0.25) * dblFR
                dblFenPtY = Math.Cos(dblStartAngle + (dblSW) * 0.25) * dblFR
                dblFenPtX = dblFenPtX + dblX4
                dblFenPtY = dblFenPtY + dblY4
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY

                ' This is the root point on radius PD / 2 + dedendum, stored with X negated.
                dblX4 = Math.Sin(dblStartAngle) * (dblPD / 2 + dblDed)
                dblY4 = Math.Cos(dblStartAngle) * (dblPD / 2 + dblDed)
                ReDim Preserve myDB(myDB.Length + 1)            '---------------------Bottom Left-----------------
                myDB(myDB.Length - 1) = -dblX4
                myDB(myDB.Length - 2) = dblY4

                ' The next point halves that X and takes Y so it stays on the same root circle.
                ' For example, root radius 1.1 and X -0.2 give X -0.1 and Y √(1.21 - 0.01) ≈
                ' 1.095.
                dblFenPtX = -dblX4 / 2
                dblFenPtY = dblPD / 2 + dblDed
                dblFenPtY = Math.Sqrt(dblFenPtY ^ 2 - dblFenPtX ^ 2)

                ReDim Preserve myDB(myDB.Length + 1)         '---------------------Bottom Left-----------------
                myDB(myDB.Length - 1) = dblFenPtX
                myDB(myDB.Length - 2) = dblFenPtY


                ' The half-profile closes on the Y axis at the root radius.
                ReDim Preserve myDB(myDB.Length + 1)
                myDB(myDB.Length - 2) = dblPD / 2 + dblDed
                myDB(myDB.Length - 1) = 0

                'Find Teeth less than 0

                For n = 1 To myDB.Length Step 2
                    ' Odd indexes hold X. At the first negative X, that pair and everything after
                    ' it is cut off. For example, n = 7 keeps indexes 0 to 5, which is three
                    ' pairs.
                    If myDB(n) < 0 Then
                        ReDim Preserve myDB(n - 2)
                        Exit For
                    End If
                Next
            End If

            '-------------------------------------------------------
            'This is to add the other half of the rootfillet profile
            '------------------------------------------------
            o = myDB.Length - 1
            ' The new length is 2 × (o + 1), which mirrors every pair, including the axis point.
            ' For example, length 10 becomes 20, with indexes 9, 7, …, 1 copied into 10 to 19.
            ReDim Preserve myDB(o * 2 + 1)

            p = 1
            For n = o To 1 Step -2
                myDB(o + p) = myDB(n - 1)
                myDB(o + p + 1) = -myDB(n)
                p += 2
            Next
            '------------------------------------------------
        End If

        intCT = intilfp - 1

        Exit Sub
    End Sub
End Module
