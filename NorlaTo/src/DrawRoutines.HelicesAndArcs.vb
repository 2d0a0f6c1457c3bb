' Projects 3D gear geometry onto a 2D GDI+ surface: bevel pitch and spiral tooth lines,
' cylindrical helices, arcs, circles, straight lines and worm thread paths. Each routine builds
' points in a local frame and turns them by shaft, mate or mate-comp angles. It then shifts them
' to the gear centre and turns them by the EW and NS view angles. It keeps the resulting X and Y,
' multiplied by Scale, appends each point through AddPoint, and draws with DrawCurve or DrawLine.
' Most angles arrive in degrees and are converted with PI180, but parameters ending in Rad or
' Radians, and a few mate-comp angles, are used as radians directly. Several routines negate the Z
' centre before projecting, so callers must pass Z in the same sense for every routine.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.CallType
Imports NorlaTo.Formulas
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Drawing.Printing

Partial Module DrawRoutines
    ''' <summary>
    ''' Draws one pitch-cone tooth line per tooth for a bevel gear, plus a dashed pitch circle. The
    ''' guide points for one tooth are generated once. Each tooth repeats them, turned about the
    ''' gear axis, then passed through shaft angle, mate angle, gear centre and view rotations.
    ''' </summary>
    Sub DrawSpiralPitchLines(ByVal g As Graphics, ByVal myPen As Pen, ByVal PitchDiameter As Double, ByVal ApexOffset As Double, ByVal Length As Double, _
                             ByVal myDB() As Double, ByVal intInvolute As Short, ByVal PitchAngle As Double, ByVal SpiralAngle As Double, Hand As Bevel.SpiralDirection, ByVal sngMateCompAngleRad As Single, _
                             ByVal sngShaftAngle As Single, ByVal sngMateAngle As Single, ByVal sngEW As Single, ByVal sngNS As Single, _
                             ByVal Xc As Double, ByVal Yc As Double, ByVal Zc As Double, ByVal NumOfTeeth As Short, _
                             ByVal Rotation As Single, ByVal OnTooth As Boolean, ByVal Scale As Single, ByVal in_mm As Single, _
                             ByVal B As Bevel)
        ' myDB serves only as a guard and for its length (NumOfPoints), so a Nothing array skips
        ' all drawing.
        If myDB Is Nothing Then Exit Sub


        If blnMouseDownSmoothing Then

        End If

        If B.intNumOfSketches > 8 Then B.intNumOfSketches = B.intNumOfSketches + 1 - 1
        Dim BoxXMin As Single, BoxXMax As Single, BoxYMin As Single, BoxYMax As Single, YTranslation As Single, XTranslation As Single

        Dim mySinMate As Single = Math.Sin(sngMateCompAngleRad)
        Dim myCos As Single = Math.Cos(sngMateCompAngleRad)

        '*******Find Gear Center Coordinates
        Dim mySinZ As Single = -Math.Sin(sngNS * PI180) 'find angle on this line
        Dim myCosZ As Single = Math.Cos(sngNS * PI180)  'find angle on this line
        Dim mySinX As Single = Math.Sin(sngEW * PI180)
        Dim myCosX As Single = Math.Cos(sngEW * PI180)

        Dim RadiusPitchDiameter As Single = PitchDiameter / 2
        Dim myTempX As Double
        Dim myTempY As Double
        Dim myTempZ As Double
        Dim LoBTwist As Single
        Dim sngDelta As Single
        ' VB array bounds are inclusive, so this holds intNumOfSketches + 1 points. It is passed
        ' as scratch storage to DrawCircle3dRev2.
        Dim myPoint(B.intNumOfSketches) As PointF


        '*******Find Gear Center Coordinates

        mySinZ = -Math.Sin(sngNS * PI180) 'find angle on this line
        myCosZ = Math.Cos(sngNS * PI180)  'find angle on this line
        mySinX = Math.Sin(sngEW * PI180)
        myCosX = Math.Cos(sngEW * PI180)
        'Length of Line
        Dim Slope As Double
        Dim ColorIntensity As Integer
        Dim NewColor As Drawing.Color

        ' The alpha comes from the intensity option's hash code, and Color.FromArgb throws if that
        ' value falls outside 0 to 255. The pen width is the reciprocal of the horizontal DPI, in
        ' the current page units.
        Dim myPitchPen As New Pen(System.Drawing.Color.FromArgb(objOptions.Color_Pitch_Line_Intensity.GetHashCode, objOptions.Color_Pitch_Line), 1 / g.DpiX)
        myPitchPen.Color = System.Drawing.Color.FromArgb(objOptions.Color_Pitch_Line_Intensity.GetHashCode, objOptions.Color_Pitch_Line)
        Dim MyLoB() As Double
        Dim mySpiralAngleRad As Double
        Dim myOrigSpiral(,) As Double
        Dim Offset As Double
        Dim radiusAtBoxLen1 As Double
        Dim radiusAtBoxLen2 As Double
        Dim radiusAtBoxLen3 As Double
        Dim X1 As Single
        Dim Y1 As Single
        Dim Z1 As Single
        ' myOrigSpiral is a 2D array whose rows 1, 2 and 3 hold X, Y and Z for each sketch point
        ' along one tooth, from column 0 to intNumOfSketches - 1. Only the four bevel types listed
        ' here fill it, and the indexing after the Select relies on it being set.
        Select Case B.Bevel_Type


            Case Bevel.BevelType.Oblavio_TruSpiral

                ' The start is moved along the cone by (sngFWFactor2 - 1) face widths. For
                ' example, with a factor of 1.2, a face width of 10 and a pitch angle of 60°, the
                ' axial distance grows by 0.2*10*cos60 = 1 and the radius grows by 0.2*10*sin60 ≈
                ' 1.73. A factor of 1 leaves both unchanged.
                radiusAtBoxLen1 = B.dblApexToPitchDiameter + (objOptions.sngFWFactor2 - 1) * B.dblFaceWidth * Math.Cos(B.dblPitchAngle * PI180)
                radiusAtBoxLen2 = B.dblPitchDiameter / 2 + (objOptions.sngFWFactor2 - 1) * B.dblFaceWidth * Math.Sin(B.dblPitchAngle * PI180)

                myOrigSpiral = GetSpiralGuidePointsTruSpiral(SpiralAngle, radiusAtBoxLen2, 0.0, _
                                            radiusAtBoxLen1, 0.0, 0.0, _
                                            Hand.GetHashCode, Length, B.dblPitchAngle, B.intNumOfSketches)

            Case Bevel.BevelType.Straight

                radiusAtBoxLen3 = B.dblApexToPitchDiameter + (objOptions.sngFWFactor2 - 1) * B.dblFaceWidth * Math.Cos(B.dblPitchAngle * PI180)
                radiusAtBoxLen2 = B.dblPitchDiameter / 2 + (objOptions.sngFWFactor2 - 1) * B.dblFaceWidth * Math.Sin(B.dblPitchAngle * PI180)

                ' This is the same call as the TruSpiral branch, but with 0 in place of
                ' SpiralAngle.
                myOrigSpiral = GetSpiralGuidePointsTruSpiral(0.0, radiusAtBoxLen2, 0.0, _
                                                             radiusAtBoxLen3, 0.0, 0.0, _
                                                             Hand.GetHashCode, Length, B.dblPitchAngle, B.intNumOfSketches)

            Case Bevel.BevelType.Spiral, Bevel.BevelType.Zerol
                ' Spiral and Zerol gears take their guide points from the cutter radius data held
                ' in B, not from the explicit radii above.
                myOrigSpiral = GetSpiralGuidePointsByCutterRadius(B)

        End Select

        Dim aAngle As Double = 0
        'Box coordinates

        X1 = myOrigSpiral(1, 0)
        Y1 = myOrigSpiral(2, 0)
        Z1 = myOrigSpiral(3, 0)
        Slope = Math.Sqrt(X1 ^ 2 + Y1 ^ 2 + Z1 ^ 2)
        Dim NumOfPoints As Short = myDB.Length
        Dim nn As Integer = 0
        Dim PinionRotation1 As Double = 0.0
        Dim myRotation As Single
        Dim myPoints() As PointF = Nothing
        Dim dblTemp As Double
        ' Dividing by PI180 converts Rotation from radians to degrees. RotatePointSNG below
        ' receives degrees, as the tooth angle myRotation shows.
        Rotation /= PI180

        Dim MySinYShaftAngle As Single = Math.Sin((sngShaftAngle) * PI180)
        Dim MyCosYShaftAngle As Single = Math.Cos((sngShaftAngle) * PI180)
        Dim MySinYMateAngle As Single = Math.Sin((sngMateAngle) * PI180)
        Dim MyCosYMateAngle As Single = Math.Cos((sngMateAngle) * PI180)
        '*******************************************************
        '*******Pinion
        '*******************************************************


        For nn = 1 To NumOfTeeth
            ' Teeth are spaced evenly around 360°. For example, with 20 teeth, tooth 3 sits at (3
            ' - 1) / 20 * 360 = 36°.
            myRotation = CSng(CDbl(nn - 1) / NumOfTeeth * 360)
            ' The array is cleared so that each tooth gets its own curve instead of one polyline
            ' joining every tooth.
            myPoints = Nothing
            For n1 As Short = 0 To B.intNumOfSketches - 1
                X1 = myOrigSpiral(1, n1)
                Y1 = myOrigSpiral(2, n1)
                Z1 = myOrigSpiral(3, n1)
                ' The first turn is in the X-Y plane about the gear axis, by the tooth's angle
                ' plus the overall rotation.
                RotatePointSNG(X1, Y1, 0, 0, myRotation + Rotation)

                ' The shaft-angle rotation mixes X and Z, tilting the tooth line out of the X-Y
                ' plane before the mate-angle turn.
                myTempX = Z1 * MySinYShaftAngle + X1 * MyCosYShaftAngle
                myTempZ = Z1 * MyCosYShaftAngle - X1 * MySinYShaftAngle

                myTempY = Y1

                ' The mate-angle rotation works in the X-Y plane, using the already shaft-rotated
                ' X.
                X1 = myTempY * MySinYMateAngle + myTempX * MyCosYMateAngle
                Y1 = myTempY * MyCosYMateAngle - myTempX * MySinYMateAngle
                Z1 = myTempZ

                'move origin to bevel center
                X1 += Xc
                ' The gear-centre offset is added after the gear's own rotations and before the
                ' view rotation, so the centre is itself seen through the EW/NS view.
                Y1 += Yc
                Z1 += Zc

                RotatePoint3d(X1, Y1, Z1, sngEW, sngNS, 1)

                If SpiralAngle < 0.01 Then
                    AddPoint(myPoints, X1, Y1, Scale)
                Else
                    AddPoint(myPoints, X1, Y1, Scale)
                End If
            Next
            ' The curve is drawn once per tooth, with tension 0.5 smoothing between sketch points.
            g.DrawCurve(myPitchPen, myPoints, 0.5)
        Next nn
        ' The dash pattern is set only after all tooth lines are drawn, so just the pitch circle
        ' comes out dashed.
        Dim pattern() As Single = {2.0F, 2.0F, 15.0F, 2.0F, 2.0F, 2.0F}
        myPitchPen.DashPattern = pattern
        ' The shaft angle is passed negated, which matches the sense of rotation used for the
        ' tooth lines above.
        DrawCircle3dRev2(g, myPitchPen, PitchDiameter, 0, 0, ApexOffset, sngMateAngle, _
                           -sngShaftAngle, Xc, Yc, Zc, 0, sngEW, sngNS, 60, Scale, 0.25, myPoint)
        ' Only the locally created pen is disposed here. myPen belongs to the caller.
        myPitchPen.Dispose()
    End Sub
    ''' <summary>
    ''' Draws one helix line on a cylinder of the given Diameter, sampled from axial position Width1
    ''' to Width2. Each sample's angular position comes from the helix angle, and the shaft angle
    ''' picks one of two projection routes.
    ''' </summary>
    Sub DrawHelix3d(ByVal g As Graphics, ByVal myPen As Pen, ByVal Diameter As Double, _
                                  ByVal Width1 As Single, ByVal Width2 As Single, _
                                  ByVal sngEW As Single, ByVal sngNS As Single, ByVal Xc As Double, ByVal Yc As Double, _
                                  ByVal Zc As Double, ByVal HelixAngle As Double, _
                                  Hand As HelixDirection, _
                                  ByVal NumOfTeeth As Short, ByVal Rotation As Single, ByVal myShaftAngle As Double, _
                                  ByVal Scale As Single)
        Dim Rise As Double
        Dim X1 As Double
        Dim Y1 As Double
        Dim myCurve() As PointF = Nothing
        ' BoxDiameter holds half of Diameter, so it is the radius at which points are placed.
        Dim BoxDiameter As Double = Diameter / 2
        Dim X1Box As Single
        Dim Y1Box As Single
        Dim ZRotation As Double
        Dim FaceWidth As Double = Width2 - Width1
        ' Dividing by slightly more than 20 makes the step a hair short, so 20 steps land just
        ' inside FaceWidth and the loop still emits 21 points despite floating accumulation.
        ' Width2 must differ from Width1, or the step becomes zero.
        Dim inc As Double = (Width2 - Width1) / 20.00001
        For X1 = 0.0 To FaceWidth Step inc
            ' Axial distance times tan(helix angle) gives the arc length travelled around the
            ' cylinder. The next line turns that into an angle by dividing by the circumference
            ' and multiplying by 2π. For example, with Diameter 2, an axial position of 1 and a
            ' helix angle of 45°, the arc length is 1 and the angle is 2π * 1 / (2π) = 1 radian.
            Rise = (X1 + Width1) * Math.Tan(HelixAngle * PI180)
            Rise = TWOPI * (Rise / (Diameter * Math.PI))
            ' With a 90° shaft the point goes through RotatePoint3dRev3 with Yc negated. Any other
            ' shaft angle adds the centre directly and uses RotatePoint3d. Hand flips the sign of
            ' Rise in opposite senses on the two routes.
            If myShaftAngle = 90.0 Then
                If Hand = HelixDirection.Left_hand Then Rise = -Rise
                X1Box = CSng(BoxDiameter * Math.Cos(ZRotation - Rotation + Rise))
                Y1Box = CSng(BoxDiameter * Math.Sin(ZRotation - Rotation + Rise))
                Dim myRotated() As Double = RotatePoint3dRev3(X1Box, Y1Box, Width1 + X1, Xc, -Yc, Zc, 0, CSng(myShaftAngle), 0, sngEW, sngNS)
                X1Box = CSng(myRotated(0))
                Y1Box = CSng(myRotated(1))
            Else
                If Hand = HelixDirection.Right_Hand Then Rise = -Rise
                X1Box = CSng(BoxDiameter * Math.Cos(ZRotation - Rotation + Rise) + Xc)
                Y1Box = CSng(BoxDiameter * Math.Sin(ZRotation - Rotation + Rise) + Yc)
                ' The Z coordinate is the absolute axial position (Width1 + X1) plus the centre Z.
                Dim myTempStoreZ As Single = CSng((X1 + Width1 + Zc))
                RotatePoint3d(X1Box, Y1Box, myTempStoreZ, sngEW, sngNS, 1)
            End If


            AddPoint(myCurve, X1Box, Y1Box, Scale)

        Next
        ' The default-tension DrawCurve overload is used here, unlike the other routines, which
        ' pass an explicit tension.
        g.DrawCurve(myPen, myCurve)
    End Sub
    ''' <summary>
    ''' Projects one point through an EW rotation in the X-Z plane, with gZc as the depth, then an
    ''' NS rotation, and appends the scaled screen X and Y to objPoints.
    ''' </summary>
    Sub AddPoint3d(ByRef objPoints() As PointF, ByVal X As Double, ByVal Y As Double, ByVal gXc As Double, _
                  ByVal gYc As Double, ByVal gZc As Double, _
                  ByVal EWd As Double, ByVal NSd As Double, ByVal Scale As Double)
        Dim intN As Int32
        Dim mySinX As Single = Math.Sin(EWd * PI180)
        Dim myCosX As Single = Math.Cos(EWd * PI180)

        Dim myTempX As Single = X * myCosX - gZc * mySinX
        Dim myTempZ As Single = X * mySinX + gZc * myCosX

        Dim myCosYm As Single = Math.Cos(NSd * PI180)
        Dim mySinYm As Single = Math.Sin(NSd * PI180)
        ' myTempZ is reassigned here, before the next line reads it for the screen Y.
        myTempZ = Y * myCosYm + mySinYm * myTempZ
        Dim myTempY As Single = Y * mySinYm - myCosYm * myTempZ

        ' The array grows by one slot per call. From Nothing, intN stays 0 and the array becomes
        ' one element long. From length n, index n is the new slot. Because ReDim Preserve copies
        ' the array each time, building n points costs on the order of n² copies.
        If objPoints IsNot Nothing Then intN = objPoints.Length
        ReDim Preserve objPoints(intN)
        objPoints(intN) = New PointF(CSng(myTempX * Scale), CSng(myTempY * Scale))
    End Sub
    ''' <summary>
    ''' Draws a circular arc about the origin of the local frame, from the angle of (Xs, Ys) to the
    ''' angle of (Xe, Ye), at the radius of the start point. Each sample goes through
    ''' RotatePoint3dRev3 with the gear centre, shaft angle, negated mate-comp angle and view
    ''' angles.
    ''' </summary>
    Sub DrawArc3dByCSERev3(ByVal g As Graphics, ByVal myPen As Pen, ByVal Axis As Char, ByVal Xs As Double, _
                           ByVal Ys As Double, ByVal Xe As Double, ByVal Ye As Double, _
                           ByVal ShaftAngle As Single, _
                           ByVal sngZX As Single, ByVal gXc As Double, _
                           ByVal gYc As Double, ByVal gZc As Double, _
                           ByVal sngMateCompAngleRad As Single, ByVal sngEW As Single, ByVal sngNS As Single, _
                           ByVal NumOfPnts As Short, ByVal Scale As Single, ByVal Direction As Short)

        ' The Z centre is negated before use, so callers pass Z in the opposite sense to the
        ' projection routine.
        gZc = -gZc

        Dim Radius As Single
        Dim SA1 As Double
        Dim SAE As Double
        Dim Incr As Single
        Dim Sa As Short
        Dim SAEd As Single
        Dim X1 As Double
        ' Only the start point sets the radius. The end point contributes nothing but its angle.
        Radius = CSng(Math.Sqrt(Xs ^ 2 + Ys ^ 2))
        SA1 = CalculateLineAngle(0.0, 0.0, Xs, Ys)
        SAE = Formulas.CalculateLineAngle(0.0, 0.0, Xe, Ye)
        Dim myPoints() As PointF = Nothing
        ' Equal start and end angles fall into this branch, and nothing is drawn, since all
        ' sampling and drawing live in the Else part.
        If SA1 = SAE Then
            SA1 += 1
        Else
            ' Sometimes the new angle is zero so we need all of the arc
            If Direction = 1 Then
                ' When Direction is 1, angles increase, so the end is pushed past the start by
                ' 360° if needed. For example, start 350 and end 10 become 350 and 370, a 20°
                ' sweep. The other branch does the opposite: start 10 and end 350 become 10 and
                ' -10, again a 20° sweep.
                If SAE < SA1 Then
                    SAE = SAE + 360
                End If
                SAEd = SAE - SA1

            Else

                If SA1 < SAE Then
                    SAE = SAE - 360
                End If
                SAEd = SA1 - SAE
            End If

            Dim SinZX As Single
            Dim SinYx As Single
            Dim CosZX As Single
            Dim CosYX As Single
            Dim CosYM As Single
            Dim SinYM As Single

            Dim CosYm2a As Single
            Dim CosYm2 As Single
            Dim SinYm2a As Single
            Dim SinYm2 As Single

            Dim CosZ2 As Single
            Dim SinZ2 As Single
            Dim CosX2 As Single
            Dim SinX2 As Single
            Dim SinYmr As Single = 0
            Dim CosYmr As Single = 0
            SinZX = Math.Sin(sngZX * PI180)
            CosZX = Math.Cos(sngZX * PI180)

            SinYx = Math.Sin(ShaftAngle * PI180)
            CosYX = Math.Cos(ShaftAngle * PI180)

            'Mate Comp Angle 
            SinYM = Math.Sin(sngMateCompAngleRad)
            CosYM = Math.Cos(sngMateCompAngleRad)

            SinYM = Math.Sin(sngMateCompAngleRad)
            CosYM = Math.Cos(sngMateCompAngleRad)

            SinYm2a = -Math.Sin(CosYmr + sngNS * PI180)
            CosYm2a = Math.Cos(CosYmr + sngNS * PI180)

            SinZ2 = Math.Sin(SinYmr + sngEW * PI180)
            CosZ2 = Math.Cos(SinYmr + sngEW * PI180)

            'get the number of points
            Sa = CShort(SAEd / 6)

            ' Samples are about 6° apart, but never fewer than 5. For example, a 20° sweep gives
            ' CShort(3.33) = 3, raised to 5, so the step is 4°. A 90° sweep gives 15 steps of 6°.
            If Sa < 5 Then Sa = 5
            Incr = SAEd / Sa
            ' The step takes the sign of Direction so that a clockwise sweep counts downward. Any
            ' Direction other than 1 or -1 also rescales the step.
            Incr *= Direction

            'we can lose the little point 
            If SA1 > SAE Then
                ' The end is nudged 0.001° further in the sweep direction, so floating-point
                ' accumulation does not stop the loop just short of the final sample.
                SAE -= 0.001
            Else
                SAE += 0.001
            End If

            Dim X As Single
            Dim Y As Single

            ' The loop runs in radians, with start, end and step all converted from degrees.
            For SAD As Double = SA1 * PI180 To SAE * PI180 Step Incr * PI180
                X = CSng(Math.Cos(SAD) * Radius)
                Y = CSng(Math.Sin(SAD) * Radius)
                Dim Z As Single = 0
                Dim myRotated() As Double = RotatePoint3dRev3(X, Y, Z, gXc, gYc, gZc, 0, ShaftAngle, -sngMateCompAngleRad, sngEW, sngNS)
                AddPoint(myPoints, myRotated(0), myRotated(1), Scale)
            Next
            If myPoints IsNot Nothing Then g.DrawCurve(myPen, myPoints, 0.25!)
        End If


    End Sub
    ''' <summary>
    ''' Draws an arc about the centre (Xc, Yc), with each rotation written out inline. The order is:
    ''' mate-comp angle in X-Y, shaft angle in X-Z, sngZX in X-Y, the gear-centre offset, EW in X-Z,
    ''' and NS in Y-Z. Only X and Y are kept for the screen.
    ''' </summary>
    Sub DrawArc3dByCSERev2(ByVal g As Graphics, ByVal myPen As Pen, ByVal Axis As Char, ByVal Xs As Double, _
                           ByVal Ys As Double, ByVal Xe As Double, ByVal Ye As Double, _
                           ByVal ShaftAngle As Single, _
                           ByVal sngZX As Single, ByVal Xc As Double, ByVal Yc As Double, ByVal gXc As Double, _
                           ByVal gYc As Double, ByVal gZc As Double, _
                           ByVal sngMateCompAngleRad As Single, ByVal sngEW As Single, ByVal sngNS As Single, _
                           ByVal NumOfPnts As Short, ByVal Scale As Single, ByVal Direction As Short)

        gZc = -gZc

        Dim Slope As Single
        Dim Incr As Single
        Dim SA1 As Double
        Dim SAE As Double
        Dim Sa As Short
        Dim SAEd As Single
        Dim X1 As Single
        ' The radius is the distance from the centre to the start point. As in Rev3, the end point
        ' supplies only its angle.
        Slope = CSng(Math.Sqrt((Xs - Xc) ^ 2 + (Ys - Yc) ^ 2))
        SA1 = CalculateLineAngle(Xc, Yc, Xs, Ys)
        SAE = Formulas.CalculateLineAngle(Xc, Yc, Xe, Ye)
        Dim myPoints() As PointF = Nothing
        If SA1 = SAE Then
            SA1 += 1
        Else
            ' Sometimes the new angle is zero so we need all of the arc
            If Direction = 1 Then
                If SAE < SA1 Then
                    SAE = SAE + 360
                End If
                SAEd = SAE - SA1

            Else

                If SA1 < SAE Then
                    SAE = SAE - 360
                End If
                SAEd = SA1 - SAE
            End If
            Dim SinZX As Single
            Dim SinYx As Single
            Dim CosZX As Single
            Dim CosYX As Single
            Dim CosYM As Single
            Dim SinYM As Single

            Dim CosYm2a As Single
            Dim CosYm2 As Single
            Dim SinYm2a As Single
            Dim SinYm2 As Single

            Dim CosZ2 As Single
            Dim SinZ2 As Single
            Dim CosX2 As Single
            Dim SinX2 As Single
            Dim SinYmr As Single = 0
            Dim CosYmr As Single = 0
            SinZX = Math.Sin(sngZX * PI180)
            CosZX = Math.Cos(sngZX * PI180)

            SinYx = Math.Sin(ShaftAngle * PI180)
            CosYX = Math.Cos(ShaftAngle * PI180)

            'Mate Comp Angle 
            SinYM = Math.Sin(sngMateCompAngleRad)
            CosYM = Math.Cos(sngMateCompAngleRad)

            SinYM = Math.Sin(sngMateCompAngleRad)
            CosYM = Math.Cos(sngMateCompAngleRad)

            ' The NS sine is negated, which matches the NS convention used by the other routines
            ' in this module.
            SinYm2a = -Math.Sin(CosYmr + sngNS * PI180)
            CosYm2a = Math.Cos(CosYmr + sngNS * PI180)

            SinZ2 = Math.Sin(SinYmr + sngEW * PI180)
            CosZ2 = Math.Cos(SinYmr + sngEW * PI180)

            'get the number of points
            Sa = CShort(SAEd / 6)

            ' This uses the same sampling rule as Rev3: about 6° per step with a floor of 5 steps.
            ' It has no end nudge, so the last sample can fall just short of the end angle.
            If Sa < 5 Then Sa = 5
            Incr = SAEd / Sa
            Incr *= Direction

            Dim myNewPointX As Single
            Dim myNewPointY As Single
            Dim Y1 As Single
            Dim Z1 As Single
            Dim myTempZ As Single
            For SAD As Double = SA1 * PI180 To SAE * PI180 Step Incr * PI180
                X1 = CSng(Math.Cos(SAD) * Slope + Xc)
                Y1 = CSng(Math.Sin(SAD) * Slope + Yc)
                ' Z starts at the already negated gZc, which is why only X and Y receive a centre
                ' offset after the rotations.
                Z1 = CSng(gZc)

                'Rotate by Mate Comp Angle
                myNewPointX = CosYM * X1 + SinYM * Y1
                myNewPointY = CosYM * Y1 - SinYM * X1
                myTempZ = Z1

                'Rotate by Shaft Angle  
                X1 = CosYX * myNewPointX + SinYx * myTempZ
                Y1 = myNewPointY
                ' The shaft-angle step turns X toward Z and leaves Y alone.
                Z1 = CosYX * myTempZ - SinYx * myNewPointX

                'Now rotate by sngZX
                myNewPointX = CosZX * X1 + SinZX * Y1
                myNewPointY = CosZX * Y1 - SinZX * X1
                myTempZ = Z1

                'Find Gear Center
                X1 = CSng(myNewPointX + gXc)
                Y1 = CSng(myNewPointY + gYc)
                ' gZc is already in Z1 from the start of the loop, so no Z offset is added here.
                Z1 = myTempZ + 0

                'rotate by EW
                myNewPointX = X1 * CosZ2 - Z1 * SinZ2
                ' The EW turn is applied after the centre offset, so the gear centre is also seen
                ' from the view angle.
                myTempZ = X1 * SinZ2 + Z1 * CosZ2
                myNewPointY = Y1

                'rotate by NS
                Z1 = myNewPointY * SinYm2a + CosYm2a * myTempZ
                Y1 = myNewPointY * CosYm2a - SinYm2a * myTempZ
                X1 = myNewPointX

                AddPoint(myPoints, X1, Y1, Scale)
            Next
            If myPoints IsNot Nothing Then g.DrawCurve(myPen, myPoints, 0.25!)
        End If


    End Sub
    ''' <summary>
    ''' Draws an arc about (Xc, Yc) after first turning the start, end and centre points in the X-Y
    ''' plane about the origin by RotationDEG. Each sample is offset by both the arc centre and the
    ''' gear centre, placed at depth gZc, and projected with RotatePoint3d.
    ''' </summary>
    Sub DrawArc3dByCSE(ByVal g As Graphics, ByVal myPen As Pen, ByVal Axis As Char, ByVal Xs As Double, ByVal Ys As Double, _
                             ByVal Xe As Double, ByVal Ye As Double, _
                             ByVal Xc As Double, ByVal Yc As Double, ByVal gXc As Double, ByVal gYc As Double, _
                             ByVal gZc As Double, ByVal sngEW As Single, ByVal sngNS As Single, _
                             ByVal RotationDEG As Single, ByVal NumOfPnts As Short, ByVal Scale As Single, ByVal Direction As Short)
        Dim X1 As Single
        Dim Y1 As Single
        Dim Z1 As Single
        Dim X2 As Single
        Dim Y2 As Single
        Dim mySinX As Single
        Dim myCosX As Single
        Dim mySinXm As Single
        Dim myCosXm As Single
        Dim Slope As Single
        Dim Incr As Single
        Dim SA1 As Double
        Dim SAE As Double
        Dim Sa As Short
        Dim SAEd As Single
        Dim Roller As Double
        Dim Delta As Single

        Dim myPoints() As PointF = Nothing
        X1 = CSng(Xs)
        Y1 = CSng(Ys)
        ' The start, end and centre are all turned by the same angle, so their angles relative to
        ' one another are kept.
        RotatePointSNG(X1, Y1, 0, 0, RotationDEG)
        Ys = Y1
        Xs = X1
        Y1 = CSng(Ye)
        X1 = CSng(Xe)
        RotatePointSNG(X1, Y1, 0, 0, RotationDEG)
        Ye = Y1
        Xe = X1

        X1 = CSng(Xc)
        Y1 = CSng(Yc)
        RotatePointSNG(X1, Y1, 0, 0, RotationDEG)
        Yc = Y1
        Xc = X1


        Dim SinYm As Single = Math.Sin(sngNS * PI180)
        Dim CosYm As Single = Math.Cos(sngNS * PI180)
        mySinX = Math.Sin(sngEW * PI180)
        myCosX = Math.Cos(sngEW * PI180)
        Dim myd2 As Single
        Slope = CSng(Math.Sqrt((Xs - Xc) ^ 2 + (Ys - Yc) ^ 2))
        SA1 = CalculateLineAngle(Xc, Yc, Xs, Ys)
        SAE = Formulas.CalculateLineAngle(Xc, Yc, Xe, Ye)
        ' As in the other arc routines, equal angles skip the drawing.
        If SA1 = SAE Then
            SA1 += 1
        Else
            ' Sometimes the new angle is zero so we need all of the arc
            If Direction = 1 Then
                If SAE < SA1 Then
                    SAE = SAE + 360
                End If
                SAEd = CSng(SAE - SA1)

            Else

                If SA1 < SAE Then
                    SAE = SAE - 360
                End If
                SAEd = CSng(SA1 - SAE)

            End If


            'get the number of points
            Sa = CShort(SAEd / 6)

            ' The sampling rule is the same as the other arc routines: about 6° per step, with at
            ' least 5 steps.
            If Sa < 5 Then Sa = 5
            Incr = SAEd / Sa
            Incr *= Direction

            'we can lose the little point 


            For SAD As Double = SA1 To SAE Step Incr

                ' The loop counter is clamped so the final sample sits exactly on the end angle.
                ' For example, with start 0, end 20 and step 4, the samples are 0, 4, 8, 12, 16,
                ' and then 20, because 20 > 16. After the clamp, the next increment passes the end
                ' and the loop exits.
                If Direction = 1 Then
                    If SAD > SAE - Incr Then SAD = SAE
                Else
                    If SAD < SAE - Incr Then SAD = SAE
                End If

                X1 = CSng(Math.Cos(SAD * PI180) * Slope)
                Y1 = CSng(Math.Sin(SAD * PI180) * Slope)
                ' The arc centre and the gear centre are both added. Here, unlike the Rev2 and
                ' Rev3 routines, gZc is used as given, not negated.
                X1 = CSng(X1 + Xc + gXc)
                Y1 = CSng(Y1 + Yc + gYc)

                Z1 = gZc
                RotatePoint3d(X1, Y1, Z1, sngEW, sngNS, 1)
                AddPoint(myPoints, X1, Y1, Scale)
            Next
            If myPoints IsNot Nothing Then g.DrawCurve(myPen, myPoints, 0.25!)
        End If


    End Sub
    ''' <summary>
    ''' Draws a full circle of diameter Dia centred on (Xc, Yc), with Zc as its depth. It tilts the
    ''' circle by the mate angle in the Y-Z plane, then applies EW and NS rotations. It can
    ''' optionally fill the circle with a translucent colour and mark its centre.
    ''' </summary>
    Sub DrawCircle3d(ByVal g As Graphics, ByVal myPen As Pen, ByVal Dia As Double, ByVal Xc As Double, ByVal Yc As Double, _
                           ByVal Zc As Double, ByVal sngMateAngle As Single, ByVal sngEW As Single, ByVal sngNS As Single, ByVal NumOfPnts As Integer, ByVal Scale As Single, _
                           ByVal Tension As Single, ByVal CenterMark As Boolean, ByVal Transperent As Integer)
        Dim X1 As Single
        Dim Y1 As Single
        Dim X2 As Single
        Dim Y2 As Single
        Dim Z2 As Single
        Dim myCurve()() As PointF
        Dim myTempx As Single
        Dim myTempy As Single
        Dim myTempZ As Single
        Dim mySinYm As Single = Math.Sin(sngMateAngle * PI180)
        Dim myCosYm As Single = Math.Cos(sngMateAngle * PI180)

        Dim myTempNSsin As Single = -Math.Sin(sngNS * PI180)
        Dim myTempNScos As Single = Math.Cos(sngNS * PI180)

        Dim myTempEWsin As Single = Math.Sin(sngEW * PI180)
        Dim myTempEWcos As Single = Math.Cos(sngEW * PI180)
        Dim myInc As Double = TwoPi / NumOfPnts
        Dim SA As Single
        Dim TinyNumber As Single
        Dim Radius As Single = CSng(Dia / 2)
        Dim LoadRadius2 As Single
        Dim sab As Double
        Dim Increment As Single
        Dim LoadRadius As Single
        Dim Incr As Single
        Dim myData(,) As Double
        ' The upper limit is half a step past a full turn, so the closing sample at 2π is still
        ' emitted despite single-precision accumulation, and the curve meets its start.
        Dim mySAMax As Single = CSng(TwoPi + Math.PI / NumOfPnts)
        Dim mySinYs As Single
        Dim myCosYs As Single
        Dim myPointSNG() As PointF = Nothing
        Dim myValueAdded As Double
        Dim X1Rot As Single
        Dim X1EW As Single
        Dim X1NS As Single
        Dim myY2rot As Single
        Dim Y1rot As Single
        Dim myX1Rot As Single
        Dim myY1Rot As Single
        Dim Z1Rot As Single

        For SA = 0.0 To mySAMax Step CSng(myInc)

            ' The sin/cos pairs are precomputed outside the loop. Each sample needs only its own
            ' cos and sin of SA.
            X2 = CSng(Math.Cos(CDbl(SA)) * Radius + Xc)
            Y2 = CSng(Math.Sin(CDbl(SA)) * Radius + Yc)
            Z2 = CSng(myCosYm * Zc + mySinYm * Y2)
            Y2 = (CSng(myCosYm * Y2 - mySinYm * Zc))
            myX1Rot = Z2


            ' The EW turn mixes screen X with the mate-tilted depth that is held in myX1Rot.
            myY1Rot = X2 * myTempEWcos - myX1Rot * -myTempEWsin
            myX1Rot = X2 * myTempEWsin + myX1Rot * -myTempEWcos

            Z1Rot = Y2
            Z2 = Y2 * myTempNSsin + myTempNScos * myX1Rot
            Y2 = Y2 * myTempNScos - myTempNSsin * myX1Rot
            ' The screen Y is the NS-rotated Y. The Z2 computed just above does not reach the
            ' drawn point.
            Z1Rot = Y2
            AddPoint(myPointSNG, myY1Rot, Z1Rot, Scale)
        Next SA
        g.DrawCurve(myPen, myPointSNG, Tension)
        ' Transperent serves as the alpha value for the fill colour. Color.FromArgb accepts only 0
        ' to 255, and 0 skips the fill.
        If Transperent > 0 Then

            Dim br1 As Drawing.SolidBrush
            br1 = New Drawing.SolidBrush(Drawing.Color.FromArgb(Transperent, myPen.Color))

            ' The polygon is filled from the same projected points as the outline, using the
            ' Alternate fill rule.
            g.FillPolygon(br1, myPointSNG, Drawing2D.FillMode.Alternate)
            br1.Dispose()
        End If
        If CenterMark Then DrawCenterPoint2DRev2(g, CSng(Xc), CSng(Yc), CSng(Zc), 0, sngEW, sngNS, Scale)
    End Sub
    ''' <summary>
    ''' Draws the curve only when at least one of its points lies strictly inside the Graphics clip
    ''' bounds. A curve that is partly visible is drawn whole and left for GDI+ to clip.
    ''' </summary>
    Sub DrawCurveCI(ByVal G As Graphics, ByVal myPen As Pen, ByVal Points() As PointF, ByVal Tension As Single)
        Dim ptF As PointF
        Dim Clipped As Boolean = False
        Dim Left As Single = G.ClipBounds.Left
        Dim Right As Single = G.ClipBounds.Right
        Dim Top As Single = G.ClipBounds.Top
        Dim Bottom As Single = G.ClipBounds.Bottom

        ' The scan stops at the first point found inside the bounds, since one visible point is
        ' enough to draw.
        For Each ptF In Points

            If ptF.X < Right And ptF.X > Left Then
                If ptF.Y > Top And ptF.Y < Bottom Then
                    Clipped = True
                    Exit For
                Else
                    If Clipped = True Then
                        Exit For
                    End If
                End If

            End If


        Next
        If Clipped = True Then
            ' At least two points are required before DrawCurve is called.
            If Points.Length > 1 Then G.DrawCurve(myPen, Points, Tension)
        End If
    End Sub
    Sub DrawLine3d(ByVal g As Graphics, ByVal myPen As Pen, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, _
                   ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal xc As Double, ByVal yc As Double, ByVal zc As Double, _
                   ByVal sngMateAngle As Single, ByVal sngEW As Single, ByVal sngNS As Single, ByVal myRotationRadians As Single, _
                   ByVal Scale As Single, ByVal Direction As Short)
        'same projection as DrawCirclePoint3d: z plane reversed, only the z centre applied
        Dim myX1, myY1, myZ1, myX2, myY2, myZ2 As Double
        ' Both endpoints pass through the same projection routine with the same centre and angles,
        ' so the line stays consistent with points drawn by that routine. Only the returned X and
        ' Y are multiplied by Scale here.
        RotatePoint3dWithOrigin(x1, y1, -z1, myX1, myY1, myZ1, xc, yc, -zc, sngMateAngle, sngEW, sngNS, myRotationRadians, Scale, Direction)
        RotatePoint3dWithOrigin(x2, y2, -z2, myX2, myY2, myZ2, xc, yc, -zc, sngMateAngle, sngEW, sngNS, myRotationRadians, Scale, Direction)
        g.DrawLine(myPen, CSng(myX1 * Scale), CSng(myY1 * Scale), CSng(myX2 * Scale), CSng(myY2 * Scale))
    End Sub
    Sub DrawLine3dRev1(ByVal g As Graphics, ByVal myPen As Pen, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, _
                       ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal xc As Double, ByVal yc As Double, ByVal zc As Double, _
                       ByVal sngEW As Single, ByVal sngNS As Single, ByVal myRotationRadians As Single, _
                       ByVal Scale As Single, ByVal Direction As Short)
        ' Delegates to Rev2 with sngZX and sngZY set to zero, leaving only the in-plane rotation,
        ' the centre offset and the view rotations.
        DrawLine3dRev2(g, myPen, x1, y1, z1, x2, y2, z2, 0, 0, xc, yc, zc, sngEW, sngNS, myRotationRadians, Scale, Direction)
    End Sub
    Sub DrawLine3dRev2(ByVal g As Graphics, ByVal myPen As Pen, ByVal x1 As Double, ByVal y1 As Double, _
                       ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal sngZX As Single, _
                       ByVal sngZY As Single, ByVal xc As Double, ByVal yc As Double, ByVal zc As Double, _
                       ByVal sngEW As Single, ByVal sngNS As Single, ByVal myRotationRadians As Single, _
                       ByVal Scale As Single, ByVal Direction As Short)
        ' The centre Z and both endpoint Zs are negated, following the same Z sense as the arc
        ' routines.
        zc = -zc
        z1 = -z1
        z2 = -z2
        Dim myX1 As Single
        Dim myY1 As Single
        Dim myZ1 As Single
        Dim myX2 As Single
        Dim myY2 As Single
        Dim myZ2 As Single
        Dim myTempRotX As Single
        Dim SinZX As Single
        Dim CosZX As Single
        Dim SinXY As Single
        Dim CosXY As Single
        SinZX = Math.Sin(sngZX * PI180)
        CosZX = Math.Cos(sngZX * PI180)
        SinXY = Math.Sin(sngZY * PI180)
        CosXY = Math.Cos(sngZY * PI180)
        '*****rotate by Myrotation ... used to align surface grind with face angle of gear
        myRotationRadians *= -Direction
        'rotation was not in same direction
        myX1 = Math.Cos(myRotationRadians) * x1 - Math.Sin(myRotationRadians) * y1
        ' Both endpoints are turned in the X-Y plane by the rotation, whose sign was set by
        ' Direction on the line above.
        myY1 = Math.Sin(myRotationRadians) * x1 + Math.Cos(myRotationRadians) * y1
        myZ1 = z1
        myX2 = Math.Cos(myRotationRadians) * x2 - Math.Sin(myRotationRadians) * y2
        myY2 = Math.Sin(myRotationRadians) * x2 + Math.Cos(myRotationRadians) * y2
        myZ2 = z2

        'rotate by ShaftAngle in Z-X plane initially along Z Axis
        x1 = CosXY * myX1 + SinXY * myZ1
        ' This rotation in the X-Z plane uses sngZY, despite the sine/cosine being named XY.
        y1 = myY1
        z1 = CosXY * myZ1 - SinXY * myX1

        x2 = CosXY * myX2 + SinXY * myZ2
        y2 = myY2
        z2 = CosXY * myZ2 - SinXY * myX2

        ' now rotate by moving along X Axis
        myX1 = CosZX * x1 + SinZX * y1
        myY1 = CosZX * y1 - SinZX * x1
        myZ1 = z1

        myX2 = CosZX * x2 + SinZX * y2
        myY2 = CosZX * y2 - SinZX * x2
        myZ2 = z2

        ' The centres are added after the sngZX and sngZY turns, so the centre itself is not
        ' rotated by them. zc is applied inside the EW step below.
        x1 = myX1 + xc
        x2 = myX2 + xc

        myY1 += yc
        myY2 += yc

        Dim mySinNS As Single = CSng(-Math.Sin(sngNS * PI180)) 'find angle on this line
        Dim myCosNS As Single = CSng(Math.Cos(sngNS * PI180)) 'find angle on this line
        Dim mySinEW As Single = Math.Sin(sngEW * PI180)
        Dim myCosEW As Single = Math.Cos(sngEW * PI180)


        ' The EW turn in the X-Z plane folds in the Z centre here.
        myX1 = CSng(x1 * myCosEW - (z1 + zc) * mySinEW)
        myZ1 = CSng(x1 * mySinEW + (z1 + zc) * myCosEW)

        myX2 = CSng(x2 * myCosEW - (z2 + zc) * mySinEW)
        myZ2 = CSng(x2 * mySinEW + (z2 + zc) * myCosEW)

        ' The NS turn uses the negated sine, as the other routines do. The resulting Z values are
        ' not needed for drawing.
        myTempRotX = myY1 * myCosNS - myZ1 * mySinNS
        myZ1 = myY1 * mySinNS + myZ1 * myCosNS
        myY1 = myTempRotX

        myTempRotX = myY2 * myCosNS - myZ2 * mySinNS
        myZ2 = myY2 * mySinNS + myZ2 * myCosNS
        myY2 = myTempRotX


        ' Only screen X and Y are drawn, both multiplied by Scale.
        g.DrawLine(myPen, myX1 * Scale, myY1 * Scale, myX2 * Scale, myY2 * Scale)
    End Sub
    ''' <summary>
    ''' Traces the path of a worm pitch point as seen from the rotating gear, for dblRevs worm
    ''' turns. The gear turns Threads/Teeth radians per worm radian. The path is tilted by the
    ''' mate-comp and tooth rotation, offset by CenterDistance and the centre, turned by the mate
    ''' angle, and viewed through EW and NS.
    ''' </summary>
    Sub DrawCycloidalHelix(ByVal g As Graphics, ByVal myPen As Pen, ByVal DiaWorm As Double, ByVal CenterDistance As Double, ByVal ZDistance As Double, ByVal Threads As Integer, ByVal Teeth As Integer, ByVal dblRevs As Double, ByVal sngStartAngle As Single, ByVal intDirection As Integer, ByVal blnCCW As Boolean, ByVal Xc As Double, ByVal Yc As Double, ByVal Zc As Double, ByVal sngMateCompAngle As Single, ByVal sngMateAngle As Single, ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngToothRotation As Single, ByVal NumOfPnts As Integer, ByVal Scale As Single, ByVal Tension As Single)
        ' The point count is per revolution, so it is multiplied by the number of turns, with a
        ' floor of 60. For example, 36 points over 3.5 turns gives 126.
        NumOfPnts = CInt(NumOfPnts * dblRevs)
        If NumOfPnts < 60 Then NumOfPnts = 60
        Dim myCurve() As PointF = Nothing
        ' sngMateCompAngle is added as radians, while sngToothRotation is converted from degrees.
        Dim mySinYm As Single = Math.Sin(sngMateCompAngle + sngToothRotation * PI180)
        Dim myCosYm As Single = Math.Cos(sngMateCompAngle + sngToothRotation * PI180)

        Dim myTempNSsin As Single = -Math.Sin(sngNS * PI180)
        Dim myTempNScos As Single = Math.Cos(sngNS * PI180)

        Dim myTempEWsin As Single = Math.Sin(sngEW * PI180)
        Dim myTempEWcos As Single = Math.Cos(sngEW * PI180)


        Dim MySinYShaft As Single = Math.Sin(sngMateAngle * PI180)
        Dim MyCosYShaft As Single = Math.Cos(sngMateAngle * PI180)

        Dim myInc As Double = TwoPi / NumOfPnts
        ' Radians is Threads/Teeth. For example, with 2 threads and 40 teeth it is 0.05, so one
        ' worm turn (2π) moves the gear 0.314 rad, or 18°, which is two 9° tooth pitches.
        Dim Radians As Double = 1 / (Teeth / Threads)
        Dim X1 As Single
        Dim Y1 As Single
        Dim Z1 As Single


        Dim TempZ1 As Single
        Dim TempY2 As Single
        Dim TempX2rot As Single
        Dim radiusDiaWorm As Single = CSng(DiaWorm / 2)
        Dim Direction As Short = 1
        If blnCCW Then
            Direction = -1
        End If
        Dim MySAMax As Single = CSng(TwoPi * dblRevs)

        For SA As Single = 0 To MySAMax Step CSng(myInc)
            ' The distance from the gear axis is CenterDistance minus the worm radius times
            ' cos(SA), swung in the Y-Z plane by the gear angle SA * Radians. intDirection sets
            ' the sense of that swing.
            Z1 = CSng((CenterDistance - radiusDiaWorm * Math.Cos(SA)) * Math.Sin(SA * Radians) * -intDirection)
            Y1 = CSng((CenterDistance - radiusDiaWorm * Math.Cos(SA)) * Math.Cos(SA * Radians))
            ' The axial X position follows sin(SA) at the worm radius. Its sign is flipped by both
            ' intDirection and the CCW Direction.
            X1 = CSng(Math.Sin(SA) * radiusDiaWorm * intDirection * Direction)

            'rotate by Mate Comp Angle
            TempZ1 = myCosYm * Z1 + mySinYm * Y1
            TempY2 = myCosYm * Y1 - mySinYm * Z1

            X1 = CSng(X1 + Xc)
            ' CenterDistance is added back after the mate-comp turn, on top of the Y centre.
            Y1 = CSng(TempY2 + Yc + CenterDistance)
            Z1 = CSng(TempZ1 + Zc)

            'rotate by Mate Angle
            TempX2rot = X1 * MyCosYShaft + Y1 * MySinYShaft
            TempY2 = X1 * -MySinYShaft + Y1 * MyCosYShaft
            TempZ1 = Z1
            ' X is negated after the mate-angle turn, mirroring the path left to right on screen.
            X1 = -TempX2rot
            Y1 = TempY2
            Z1 = TempZ1

            'rotate by EW
            TempX2rot = X1 * myTempEWcos - Z1 * myTempEWsin
            TempZ1 = X1 * myTempEWsin + Z1 * myTempEWcos
            TempY2 = Y1

            'rotate by NS
            TempY2 = TempY2 * myTempNScos - myTempNSsin * TempZ1
            Y1 = TempY2
            X1 = TempX2rot
            AddPoint(myCurve, X1, Y1, Scale)
        Next

        ' The curve is drawn only when more than two points were produced.
        If myCurve.Length > 2 Then g.DrawCurve(myPen, myCurve, Tension)

    End Sub
    ''' <summary>
    ''' Draws a worm thread as a cylindrical helix with one lead of dblPitch per worm turn, starting
    ''' at sngStartAngle. It is placed and viewed through the same mate-comp, mate-angle, EW and NS
    ''' chain as DrawCycloidalHelix.
    ''' </summary>
    Sub DrawHelixWormGearTeethLines(ByVal g As Graphics, ByVal myPen As Pen, ByVal DiaWorm As Double, _
                                ByVal CenterDistance As Double, ByVal ZDistance As Double, _
                                ByVal dblPitch As Double, ByVal dblRevs As Double _
                                , ByVal sngStartAngle As Single, _
                                ByVal intDirection As Integer, ByVal blnCCW As Boolean, ByVal Xc As Double, ByVal Yc As Double, ByVal Zc As Double, ByVal sngMateCompAngle As Single, ByVal sngMateAngle As Single, ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngToothRotation As Single, ByVal NumOfPnts As Integer, ByVal Scale As Single, ByVal Tension As Single)
        ' The per-revolution point count is multiplied by the number of turns, with a floor of 60.
        NumOfPnts = CInt(NumOfPnts * dblRevs)
        If NumOfPnts < 60 Then NumOfPnts = 60
        Dim myCurve() As PointF = Nothing
        Dim mySinYm As Single = Math.Sin(sngMateCompAngle + sngToothRotation * PI180)
        Dim myCosYm As Single = Math.Cos(sngMateCompAngle + sngToothRotation * PI180)

        Dim myTempNSsin As Single = -Math.Sin(sngNS * PI180)
        Dim myTempNScos As Single = Math.Cos(sngNS * PI180)

        Dim myTempEWsin As Single = Math.Sin(sngEW * PI180)
        Dim myTempEWcos As Single = Math.Cos(sngEW * PI180)

        Dim MySinYShaft As Single = Math.Sin(sngMateAngle * PI180)
        Dim MyCosYShaft As Single = Math.Cos(sngMateAngle * PI180)


        Dim myInc As Double = TwoPi / NumOfPnts
        Dim X1 As Single
        Dim Y1 As Single
        Dim Z1 As Single


        Dim TempZ1 As Single
        Dim TempY2 As Single
        Dim TempX2rot As Single
        Dim radiusDiaWorm As Single = CSng(DiaWorm / 2)
        Dim Direction As Short = 1
        If blnCCW Then
            Direction = -1
        End If
        Dim MySAMax As Single = CSng(TwoPi * dblRevs)

        For SA As Single = 0 To MySAMax Step CSng(myInc)
            ' The start angle is converted from degrees and signed by intDirection. X is flipped
            ' for CCW and Y by intDirection, which sets the hand of the helix.
            X1 = CSng(Math.Cos(SA + Math.PI * sngStartAngle * intDirection / 180) * radiusDiaWorm * Direction)
            Y1 = CSng(Math.Sin(SA + Math.PI * sngStartAngle * intDirection / 180) * radiusDiaWorm * intDirection)

            ' The axial advance is one pitch per 2π of SA. For example, with a pitch of 0.5, SA =
            ' π gives Z = 0.25, negated by intDirection.
            Z1 = CSng(SA / TWOPI * dblPitch * -intDirection)

            ' Shifting by -CenterDistance before the mate-comp turn, and adding it back
            ' afterwards, makes the turn pivot about an axis at Y = CenterDistance in the worm's
            ' own frame.
            Y1 = CSng(-CenterDistance + Y1)

            'rotate by Mate Comp Angle
            TempZ1 = myCosYm * Z1 + mySinYm * Y1
            TempY2 = myCosYm * Y1 - mySinYm * Z1

            X1 = CSng(X1 + Xc)
            Y1 = CSng(TempY2 + Yc + CenterDistance)
            Z1 = CSng(TempZ1 + Zc)

            'rotate by Mate Angle
            TempX2rot = X1 * MyCosYShaft + Y1 * MySinYShaft
            TempY2 = X1 * -MySinYShaft + Y1 * MyCosYShaft
            TempZ1 = Z1
            ' X is negated after the mate-angle turn, as in DrawCycloidalHelix.
            X1 = -TempX2rot
            Y1 = TempY2
            Z1 = TempZ1

            'rotate by EW
            TempX2rot = X1 * myTempEWcos - Z1 * myTempEWsin
            TempZ1 = X1 * myTempEWsin + Z1 * myTempEWcos
            TempY2 = Y1

            'rotate by NS
            TempY2 = TempY2 * myTempNScos - myTempNSsin * TempZ1
            Y1 = TempY2
            X1 = TempX2rot
            AddPoint(myCurve, X1, Y1, Scale)
        Next

        ' The curve is drawn with no point-count check.
        g.DrawCurve(myPen, myCurve, Tension)

    End Sub

    ''' <summary>
    ''' Draws the thread path of a double-enveloping worm. The worm turns in 10° steps while the
    ''' gear turns Threads/Teeth as far. The thread radius grows as the gear angle leaves centre,
    ''' giving the hourglass shape. Points are turned by the mate angle, offset by Xc, ZDistance and
    ''' Yc, and viewed through EW and NS.
    ''' </summary>
    Sub DrawDoubleEnvelopingWormPath(ByVal g As Graphics, _
                                     ByVal myPen As Pen, ByVal ZDistance As Double, _
                                     ByVal WGS As WormGearSet, ByVal Xc As Double, _
                                     ByVal Yc As Double, ByVal Zc As Double, ByVal sngMateAngle As Single, _
                                     ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngToothRotation As Single, _
                                     ByVal NumOfPnts As Integer, ByVal Scale As Single, ByVal Tension As Single, _
                                     ByVal sngStartAngleRad As Single, ByVal intDirection As Integer)
        Dim myCurve() As PointF = Nothing
        ' The limit is in degrees. For example, with a worm length of 3 and a pitch diameter of 6,
        ' it is atan(0.5) ≈ 26.57°.
        Dim dblMaxWormTwoAngleRot As Double = Math.Atan(WGS.dblWormLength / WGS.dblPitchDiameter) / PI180 'back out of gearsubs
        Dim RevAngle As Double
        Dim Rev2 As Double
        ' Each iteration advances the worm angle by 10°.
        Dim Rev As Double = 10.0
        Dim Worm2pre1 As Double
        Dim myTempx As Single
        Dim myTempZ As Single

        Dim myTempNSsin As Single
        Dim myTempNScos As Single

        Dim myTempEWsin As Single
        Dim myTempEWcos As Single

        ' The mate angle is used as radians here, without the PI180 conversion applied to the EW
        ' and NS angles.
        Dim MySinYm As Single = Math.Sin(sngMateAngle)
        Dim MyCosYm As Single = Math.Cos(sngMateAngle)

        myTempNSsin = -Math.Sin(sngNS * PI180)
        myTempNScos = Math.Cos(sngNS * PI180)

        myTempEWsin = Math.Sin(sngEW * PI180)
        myTempEWcos = Math.Cos(sngEW * PI180)

        Dim Radians As Double = TwoPi / NumOfPnts

        Dim X1 As Single
        Dim Y1 As Single
        Dim Z1 As Single
        Dim TempX2rot As Single
        Dim TempY2rot As Single
        Dim radiusDiaWorm As Single = CSng(WGS.dblWormPitchDiameter / 2.0)
        Dim Direction As Short = 1
        If WGS.Direction_Gear = WormGearSet.Direction.Left_hand Then
            Direction = -1
        End If
        Dim r3 As Single = CSng(WGS.dblWormPitchDiameter / 2.0)
        Dim radiusCenterLine As Single = CSng(WGS.dblPitchDiameter / 2.0)
        ' The exit test reads Rev2 from the previous pass, so the first point to exceed the limit
        ' is still drawn. For example, with 1 thread and 30 teeth, Rev2 grows by 1/3° per step.
        ' The pass at RevAngle 800 gives Rev2 ≈ 26.67 and is the last one, so 81 points are drawn.
        Do Until Rev2 > dblMaxWormTwoAngleRot
            Rev2 = RevAngle * WGS.intThreads / WGS.intNumberOfTeeth
            ' The radius is the throat radius r3, plus how far the gear pitch circle has curved
            ' away at this gear angle. For example, with r3 0.5, R 3 and Rev2 20°, it is 0.5 + 3 *
            ' (1 - cos 20°) ≈ 0.681.
            Worm2pre1 = r3 + (radiusCenterLine - Math.Cos(Rev2 * PI180) * radiusCenterLine)

            ' X and Y circle with the worm rotation, starting from sngStartAngleRad. Z is the
            ' axial position along the gear pitch arc, R * sin(Rev2).
            X1 = CSng(Math.Sin(RevAngle * PI180 + sngStartAngleRad) * Worm2pre1 * intDirection * Direction)
            Y1 = CSng(-Math.Cos(RevAngle * PI180 + sngStartAngleRad) * Worm2pre1)
            Z1 = CSng(Math.Sin(Rev2 * PI180) * radiusCenterLine * intDirection)

            'rotate by Mate Angle
            TempX2rot = X1 * MyCosYm - Y1 * MySinYm
            ' The mate-angle turn is applied in the X-Y plane, before any centre offset.
            TempY2rot = X1 * MySinYm + Y1 * MyCosYm
            X1 = TempX2rot
            Y1 = TempY2rot

            'rotate by EW
            TempX2rot = CSng((X1 + Xc) * myTempEWcos - (Z1 + ZDistance) * myTempEWsin)
            ' The EW turn folds in Xc on X and ZDistance on Z, so the offsets are applied to the
            ' already mate-rotated point.
            myTempZ = CSng((X1 + Xc) * myTempEWsin + (Z1 + ZDistance) * myTempEWcos)
            X1 = TempX2rot

            'rotate by NS
            TempY2rot = Y1
            ' Yc is added inside the NS turn, which also mixes in the EW-rotated depth.
            Y1 = CSng((TempY2rot + Yc) * myTempNScos - myTempNSsin * myTempZ)

            AddPoint(myCurve, X1, Y1, Scale)

            RevAngle += Rev
        Loop

        ' The path is drawn in a single call with the caller's tension.
        g.DrawCurve(myPen, myCurve, Tension)
    End Sub


End Module
