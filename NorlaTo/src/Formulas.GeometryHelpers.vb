' Provides numeric helpers for gear geometry: crossing points between a point polyline (dblX) and
' a trochoid polyline, oblique-triangle solutions, small numeric utilities, and several gear
' quantities (a tooth-thickness search against a center distance, the involute form diameter, a
' planet angular position and a DIN tooth count). The intersection path starts in
' FindIntersectingLines, which pairs segments. It calls GetIntersection for the infinite-line
' crossing, then CheckIntersection to keep only points inside both segments' bounding boxes. Gear
' members hold angles in degrees and are converted with PI/180 before each trig call, while the
' triangle functions take radians. The routines keep no shared state.
Imports System.Math

Partial Module Formulas

#Region " Involute Stuff  "
    ''' <summary>
    ''' Walks dblX segments backwards from index intStep-4 and, for each one, scans trochoid
    ''' segments 1 through Points, reading columns 1-2 of dblX and columns 3-4 of dblTrochoid as
    ''' X,Y. The first pair whose crossing lies on both segments sets intInvolute and intTrochoid to
    ''' the segment start indices and returns. IntersectionX/Y are rewritten on every test, so when
    ''' nothing is found IntersectionFound stays False and they hold the last candidate tried.
    ''' dblTrochoid needs a row at Points+1.
    ''' </summary>
    Sub FindIntersectingLines(ByRef IntersectionX As Double, ByRef IntersectionY As Double, dblTrochoid As Array, dblX As Array, ByRef intInvolute As Integer, ByRef intTrochoid As Integer, ByRef IntersectionFound As Boolean, Points As Integer, intStep As Integer)

        IntersectionFound = False
        Dim TemporaryTrochoidPoints As Integer, TemporaryUndercutPoints As Integer

        For TemporaryUndercutPoints = intStep - 4 To 1 Step -1
            ' Segments whose four coordinates add up to zero are skipped, so unfilled all-zero
            ' rows never form a segment.
            If dblX(TemporaryUndercutPoints, 1) + dblX(TemporaryUndercutPoints, 2) + dblX(TemporaryUndercutPoints + 1, 1) + dblX(TemporaryUndercutPoints + 1, 2) <> 0 Then
                For TemporaryTrochoidPoints = 1 To Points
                    ' Each trochoid endpoint is checked on its own, so a segment is used only when
                    ' neither end sums to zero.
                    If dblTrochoid(TemporaryTrochoidPoints, 3) + dblTrochoid(TemporaryTrochoidPoints, 4) <> 0 And dblTrochoid(TemporaryTrochoidPoints + 1, 3) + dblTrochoid(TemporaryTrochoidPoints + 1, 4) <> 0 Then
                        GetIntersection(dblX(TemporaryUndercutPoints, 1), dblX(TemporaryUndercutPoints, 2), dblX(TemporaryUndercutPoints + 1, 1), dblX(TemporaryUndercutPoints + 1, 2), dblTrochoid(TemporaryTrochoidPoints, 3), dblTrochoid(TemporaryTrochoidPoints, 4), dblTrochoid(TemporaryTrochoidPoints + 1, 3), dblTrochoid(TemporaryTrochoidPoints + 1, 4), IntersectionX, IntersectionY)
                        CheckIntersection(dblX(TemporaryUndercutPoints, 1), dblX(TemporaryUndercutPoints, 2), dblX(TemporaryUndercutPoints + 1, 1), dblX(TemporaryUndercutPoints + 1, 2), dblTrochoid(TemporaryTrochoidPoints, 3), dblTrochoid(TemporaryTrochoidPoints, 4), dblTrochoid(TemporaryTrochoidPoints + 1, 3), dblTrochoid(TemporaryTrochoidPoints + 1, 4), IntersectionX, IntersectionY, IntersectionFound)
                        If IntersectionFound = True Then
                            intInvolute = TemporaryUndercutPoints
                            intTrochoid = TemporaryTrochoidPoints
                            TemporaryUndercutPoints = 0
                            TemporaryTrochoidPoints = Points + 1
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Next TemporaryUndercutPoints

    End Sub

    ''' <summary>
    ''' Intersects the infinite lines through (x1,Y1)-(x2,Y2) and (x3,Y3)-(x4,y4) using slope b and
    ''' Y-intercept C for each; whether the point lies on the segments is left to CheckIntersection.
    ''' Example: (0,0)-(2,2) and (0,2)-(2,0) give b1=1, C1=0, b2=-1, C2=2, so X=(2-0)/(1+1)=1 and
    ''' Y=1.
    ''' </summary>
    Sub GetIntersection(ByVal x1 As Double, ByVal Y1 As Double, ByVal x2 As Double, ByVal Y2 As Double, ByVal x3 As Double, ByVal Y3 As Double, ByVal x4 As Double, ByVal y4 As Double, ByRef IntersectionX As Double, _
                  ByRef IntersectionY As Double)

        Dim b1 As Double, a1 As Double, b2 As Double, a2 As Double
        Dim C1 As Double, C2 As Double

        If (x2 - x1 <> 0) Then
            '
            b1 = (Y2 - Y1) / (x2 - x1)
            a1 = x1 - Y1 / b1
            C1 = Y1 - b1 * x1
            '
        Else
            ' A vertical first line fixes X at x1; Y is read off the second line there, or stays
            ' Y1 when both lines are vertical.
            IntersectionX = x1
            IntersectionY = Y1
            If (x4 - x3 <> 0) Then
                b2 = (y4 - Y3) / (x4 - x3)
                C2 = Y3 - b2 * x3
                IntersectionY = b2 * x1 + C2
            End If
            Exit Sub
        End If


        If (x4 - x3 <> 0) Then
            '
            b2 = (y4 - Y3) / (x4 - x3)
            a2 = x3 - Y3 / b2
            C2 = Y3 - b2 * x3
            '
        Else
            ' A vertical second line fixes X at x3, and Y is taken from the first line at that X.
            IntersectionX = x3
            C2 = Y3 - b2 * x3
            IntersectionY = b1 * x3 + C1

            Exit Sub
        End If

        ' Parallel lines make b1 - b2 zero, so the Double division yields an infinity or NaN;
        ' every range comparison in CheckIntersection is then false and the pair is rejected.
        IntersectionX = (C2 - C1) / (b1 - b2)
        IntersectionY = b1 * IntersectionX + C1
        ' For a horizontal second line Y is set to its intercept, which equals Y3, instead of
        ' being computed through the first line's equation.
        If b2 = 0 Then IntersectionY = C2

    End Sub

    ''' <summary>
    ''' Accepts the computed point only when it lies within the X and Y ranges of both segments,
    ''' testing first-segment X, first-segment Y, second-segment X, then second-segment Y, and
    ''' returning with LinesIntersect False at the first failure. Since the point already lies on
    ''' both infinite lines, being inside both bounding boxes places it on both segments, endpoints
    ''' included.
    ''' </summary>
    Sub CheckIntersection(ByVal x1 As Double, ByVal Y1 As Double, ByVal x2 As Double, ByVal Y2 As Double, ByVal x3 As Double, ByVal Y3 As Double, ByVal x4 As Double, ByVal y4 As Double, IntX As Double, IntY As Double, ByRef LinesIntersect As Boolean)

        Dim LinesIntersectX As Boolean
        Dim LinesIntersectY As Boolean
        Dim LinesIntersectSlopeX As Boolean
        Dim LinesIntersectSlopeY As Boolean


        LinesIntersect = False

        ' When x1 equals x2 the second branch accepts only IntX equal to x1. The same holds for
        ' equal y values and for the second segment.
        If x1 > x2 Then

            If IntX >= x2 And IntX <= x1 Then
                LinesIntersectX = True
            End If

        Else

            If IntX <= x2 And IntX >= x1 Then
                LinesIntersectX = True
            End If

        End If

        If LinesIntersectX = False Then
            Exit Sub
        End If

        If Y1 > Y2 Then

            If IntY >= Y2 And IntY <= Y1 Then
                LinesIntersectY = True
            End If

        Else

            If IntY <= Y2 And IntY >= Y1 Then
                LinesIntersectY = True
            End If

        End If

        If LinesIntersectY = False Then
            Exit Sub
        End If

        'Check Slope X
        If x3 > x4 Then

            If IntX >= x4 And IntX <= x3 Then
                LinesIntersectSlopeX = True
            End If

        Else

            If IntX <= x4 And IntX >= x3 Then
                LinesIntersectSlopeX = True
            End If

        End If

        If LinesIntersectSlopeX = False Then
            Exit Sub
        End If

        'Check Slope Y
        If Y3 > y4 Then

            If IntY >= y4 And IntY <= Y3 Then
                LinesIntersectSlopeY = True
            End If

        Else

            If IntY <= y4 And IntY >= Y3 Then
                LinesIntersectSlopeY = True
            End If

        End If

        If LinesIntersectSlopeY = False Then
            Exit Sub
        End If

        If LinesIntersectX = True And LinesIntersectSlopeX = True And LinesIntersectY = True And LinesIntersectSlopeY = True Then
            LinesIntersect = True
        End If

    End Sub
#End Region

    
    ''' <summary>
    ''' Law of cosines solved for the angle opposite side a, in radians. For a=5, b=3, c=4 the
    ''' argument is (9+16-25)/24 = 0 and the result is PI/2. Sides that cannot form a triangle push
    ''' the argument outside -1..1, and Math.Acos then returns NaN.
    ''' </summary>
    Public Function ObliqueTriangleSolveA(a As Double, b As Double, c As Double) As Double
        Return Math.Acos((b ^ 2 + c ^ 2 - a ^ 2) / (2 * b * c))
    End Function
    ''' <summary>
    ''' A is in radians, as Math.Sin requires; the first step takes an angle from the law-of-sines
    ''' ratio sin(A)·b/a.
    ''' </summary>
    Public Function ObliqueTriangleSolvec(A As Double, _a As Double, _b As Double) As Double
        ' c_Seitenl?nge gegen?ber Winkel _c
        Dim angleB As Double = ArcSin(Math.Sin(A) / _a * _b)
        Dim _c As Double = PI - (A - angleB)

        ' Scales sin(_c) by the common law-of-sines ratio a / sin(A).
        Return _a / Math.Sin(A) * Math.Sin(_c)
    End Function

    ''' <summary>
    ''' Law of cosines for the side opposite the included angle Crad (radians); a=3, b=4, Crad=PI/2
    ''' gives Sqrt(9+16-0)=5.
    ''' </summary>
    Public Function ObliqueTriangleSolvecGivenCab(Crad As Double, a As Double, b As Double) As Double
        Return Math.Sqrt(a ^ 2 + b ^ 2 - 2 * a * b * Math.Cos(Crad))
    End Function

    ''' <summary>
    ''' Change of base to base 10; as with Math.Log, zero gives negative infinity and negative input
    ''' gives NaN.
    ''' </summary>
    Function Log10(X As Double) As Double
        Return Math.Log(X) / Math.Log(10)
    End Function
    Function IsEven(ByVal intIN As Integer) As Boolean
        Dim A As Integer
        ' intIN / 2 is floating-point division, and CInt rounds halves to the even integer, so odd
        ' input never matches: 5 gives 2.5, rounded to 2, and 4 ≠ 5; 7 gives 3.5, rounded to 4,
        ' and 8 ≠ 7.
        A = CInt(intIN / 2)

        If intIN = A * 2 Then Return True Else Return False
    End Function
    Function IsOdd(ByVal intIN As Integer) As Boolean
        Dim A As Integer
        ' Same test as IsEven with the result inverted.
        A = CInt(intIN / 2)

        If intIN = A * 2 Then Return False Else Return True
    End Function
    ''' <summary>
    ''' Only an external G meshing with an external myParent is handled; any other pairing leaves
    ''' through Exit Function and returns 0. Repeated passes find the first extra thickness Ri at
    ''' which the center distance m, computed from the summed tooth counts and thickness, exceeds
    ''' Dist, and then convert that Ri into the returned value.
    ''' </summary>
    Public Function TestCenterDistance(ByVal G As Spur, ByVal myParent As Spur, ByVal Dist As Double) As Double
        Dim alpha_t, m, p As Double, Ri, RiMax, RiStepSize, t1 As Double
        Dim All, b, op As Double, IntRi As Short, IntRiMax As Short, op1 As Double
        Dim Pd As Double
        p = 0
        Ri = 0
        IntRi = 0
        IntRiMax = 0
        alpha_t = myParent.dblPressureAngle * PI / 180
        Pd = myParent.dblDiametralPitch
        ' The first pass steps Ri in hundredths of G's circular pitch, up to twice that pitch.
        RiStepSize = G.dblCirclePitch * 0.01

        ' involute
        All = Tan(alpha_t) - alpha_t
        t1 = (myParent.dblToothThickness + myParent.dblBacklash) / myParent.inch
        ' ext to ext
        If G.External_Internal_Rack = Spur.ExternalInternalRack.External And myParent.External_Internal_Rack = Spur.ExternalInternalRack.External Then

            Do
                ' Each pass starts at RiMax, which is 0 on the first pass and afterwards one step
                ' below the last hit, so the crossing stays bracketed while the step shrinks
                ' tenfold.
                For Ri = RiMax To G.dblCirclePitch * 2 Step RiStepSize
                    'involute function
                    op = All + (Pd * (t1 + Ri) - PI) / (myParent.intNumberOfTeeth + G.intNumberOfTeeth)
                    ' opposite angle
                    b = (myParent.intNumberOfTeeth + G.intNumberOfTeeth) / (2 * Pd)
                    ' base
                    op1 = Involute(op)
                    ' b is the tooth-count sum over 2·Pd, and m scales it by cos of the parent's
                    ' pressure angle over cos(op1), times G.inch.
                    m = Cos(myParent.dblPressureAngle * PI / 180) / Cos(op1) * b * G.inch
                    If m > Dist Then
                        p = Ri
                        ' Moving Ri to the loop limit ends the For after the first crossing, so p
                        ' keeps the lowest Ri of this pass that exceeds Dist.
                        Ri = G.dblCirclePitch * 2
                    End If
                Next
                ' Ends early when no crossing has been recorded once the step is below 1e-5.
                ' Otherwise passes run until the step drops below 1e-8; a circular pitch of 0.5
                ' gives six passes, with steps from 0.005 down to 5e-8.
                If p = 0 And RiStepSize < 0.00001 Then Exit Do
                RiMax = p - RiStepSize
                RiStepSize = RiStepSize / 10
            Loop Until RiStepSize < 0.00000001
        Else
            Exit Function
        End If
        ' Takes half of G's circular pitch (divided by G.inch) from p and halves the rest; the
        ' next steps divide by tan of the pressure angle and multiply by Pd.
        op1 = ((p - G.dblCirclePitch / 2 / G.inch) / 2)
        op1 = op1 / Tan(alpha_t)
        op1 = op1 * Pd

        Return op1
    End Function


    ''' <summary>
    ''' returns the involute form diameter
    ''' </summary>
    ''' <returns>The value in Inches</returns>
    Function GetTrueInvoluteFormDiameter(ByVal S As Object) As Double
        Dim myP As Double, h As Double

        ' S is late bound; reading dblFilletCoef from an object without that member throws, so
        ' such objects return 0 before any formula runs.
        Try
            h = S.dblFilletCoef
        Catch
            Return 0
        End Try

        If TypeOf S Is WormGearSet Then
            With DirectCast(S, WormGearSet)
                ' Each branch computes a tangent: tan(α) minus 4/N times a term built from the
                ' addendum, clearance and modification coefficients and the fillet coefficient h.
                ' The worm set reads the wheel modification coefficient instead.
                myP = Math.Tan(.dblPressureAngle * Math.PI / 180) - (4 / .intNumberOfTeeth) * ((.dblAddendumCoef + .dblClearanceCoef - .dblAddModCoef_Wheel - h) / Math.Sin(2 * .dblPressureAngle * Math.PI / 180) + h / (2 * Math.Cos(.dblPressureAngle * Math.PI / 180)))
            End With
        ElseIf TypeOf S Is Spur Then
            With DirectCast(S, Spur)
                If .External_Internal_Rack = Spur.ExternalInternalRack.External Then
                    myP = Math.Tan(S.dblPressureAngle * Math.PI / 180) - (4 / .intNumberOfTeeth) * ((.dblAddendumCoef + .dblClearanceCoef - .dblAddModCoef - h) / Math.Sin(2 * .dblPressureAngle * Math.PI / 180) + h / (2 * Math.Cos(.dblPressureAngle * Math.PI / 180)))
                ElseIf .External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                    ' Internal spur gears return a diameter directly. On each side, the major
                    ' diameter loses the fillet radius minus the radius times tan of omega, which
                    ' is converted from degrees and divided by 1.5.
                    Dim omega As Double = dblRollAngle(.dblMajorDiameter / 2 - .dblFilletRadius, .dblBaseDiameter)
                    myP = .dblMajorDiameter - (.dblFilletRadius - .dblFilletRadius * Math.Tan(omega * Math.PI / 180 / 1.5)) * 2
                    Return myP
                Else
                    ' Spur objects that are neither External nor Internal return 0.
                    Return 0
                End If
            End With
        ElseIf TypeOf S Is SplineExternal Then
            With DirectCast(S, SplineExternal)

                myP = Math.Tan(.dblPressureAngle * Math.PI / 180) - (4 / .intNumberOfTeeth) * ((.dblAddendumCoef + .dblClearanceCoef - .dblAddModCoef - h) / Math.Sin(2 * .dblPressureAngle * Math.PI / 180) + h / (2 * Math.Cos(.dblPressureAngle * Math.PI / 180)))

            End With
        Else
            ' Any other type reaches the same formula through late binding of the named members.
            myP = Math.Tan(S.dblPressureAngle * Math.PI / 180) - (4 / S.intNumberOfTeeth) * ((S.dblAddendumCoef + S.dblClearanceCoef - S.dblAddModCoef - h) / Math.Sin(2 * S.dblPressureAngle * Math.PI / 180) + h / (2 * Math.Cos(S.dblPressureAngle * Math.PI / 180)))
        End If
        Try
            myP = Math.Atan(myP)
            ' The angle becomes a diameter: the base diameter N·cos(α)/Pd divided by cos(myP),
            ' times S.inch. For example N=20, α=20°, Pd=10 and myP=10° give 1.879/0.985 ≈ 1.908. A
            ' missing late-bound member lands in the Catch and returns 0.
            Return S.intNumberOfTeeth * Math.Cos(S.dblPressureAngle * Math.PI / 180) / (S.dblDiametralPitch * Math.Cos(myP)) * S.inch
        Catch
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' returns the larger of two values
    ''' </summary>
    ''' <returns>The larger value of the two</returns>
    Function GreaterValue(ByVal Dim1 As Double, ByVal Dim2 As Double) As Double
        ' Ties and NaN comparisons fall through to Dim2.
        If Dim1 > Dim2 Then
            Return Dim1
        Else : Return Dim2
        End If
    End Function


    Function LesserValue(ByVal Dim1 As Double, ByVal Dim2 As Double) As Double
        ' Ties and NaN comparisons fall through to Dim2.
        If Dim1 < Dim2 Then
            Return Dim1
        Else : Return Dim2
        End If
    End Function

    ''' <summary>
    ''' Places position Pos of Positions on a whole tooth by rounding the tooth count at the
    ''' fraction Pos/Positions and turning it back into degrees. With 100 teeth and 3 positions, Pos
    ''' 1 gives 33.33, rounded to 33, so 118.8°; Pos 2 gives 66.67, rounded to 67, so 241.2°. Pos 0
    ''' and totals above 99999 return 0.
    ''' </summary>
    Public Function GetPlanetAnglePosByDeg(dblTotalTeeth As Double, Pos As Short, Positions As Short) As Single
        If Pos = 0 Then Return 0
        If dblTotalTeeth > 99999 Then Return 0
        Dim intCloseToPos As Short = Math.Round(dblTotalTeeth / (Positions / CDbl(Pos)), 0)
        Return (intCloseToPos / dblTotalTeeth) * 360
    End Function
    ''' <summary>
    ''' Derives a tooth count from the tooth count, helix angle, modification coefficient and
    ''' transverse and normal pressure angles, all given in degrees; internal gears return one more
    ''' than external ones.
    ''' </summary>
    Function GetChordalNumberOfTeethDIN(ByVal S As Spur) As Integer
        Dim dblMeanTeethNumber As Double, value1 As Double, value2 As Double, out As Integer
        ' Scales the tooth count by the ratio of INV at the transverse and normal pressure angles.
        dblMeanTeethNumber = S.intNumberOfTeeth * (INV(S.dblPressureAngle * Math.PI / 180) / INV(S.dblNormalPressureAngle * Math.PI / 180))
        ' Multiplies the tangent of the helix angle by (N + 2x·cos β)/N before taking the
        ' arctangent.
        value1 = Math.Atan(((S.intNumberOfTeeth + 2 * S.dblAddModCoef * Math.Cos(S.dblHelicalAngle * Math.PI / 180)) / S.intNumberOfTeeth) * Math.Tan(S.dblHelicalAngle * Math.PI / 180))
        value2 = ArcCos((Math.Cos(S.dblNormalPressureAngle * Math.PI / 180) * Math.Cos(S.dblHelicalAngle * Math.PI / 180)) / (Math.Cos(value1) * (1 + 2 * (S.dblAddModCoef / S.intNumberOfTeeth) * Math.Cos(S.dblHelicalAngle * Math.PI / 180))))
        Try
            ' Assigning the Double to the Integer rounds to nearest with halves to even, so adding
            ' 0.5 shifts results upward: 2.3 becomes 2.8 and then 3. If the conversion throws, for
            ' example on NaN, the empty Catch leaves out at 0.
            out = ((dblMeanTeethNumber / Math.PI * (Math.Tan(value2) - ((2 * (S.dblAddModCoef / dblMeanTeethNumber)) * Math.Tan(S.dblNormalPressureAngle * Math.PI / 180)) - INV(S.dblNormalPressureAngle * Math.PI / 180))) + 0.5)
        Catch ex As Exception
        End Try
        If S.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then Return out + 1
        Return out
    End Function
End Module
