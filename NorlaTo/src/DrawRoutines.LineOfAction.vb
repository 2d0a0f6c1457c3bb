' Draws the line of action between a gear and the gear it meshes with, as lines and point markers
' on a Graphics surface. DrawLineOfAction takes a child assembly position and its parent, requires
' both components to be non-face spurs, and then picks one of three geometries: an internal gear
' pair, a spur with a rack, or two external spurs. Each branch divides positions and dimensions by
' each component's Inch value, negates Y, finds base-circle tangency points and the ends of the
' contact segment, and rotates them into the mesh orientation. The points go to DrawLine3d,
' DrawLine3dRev1 and DrawCirclePoint3d with the shared view values sngEW, sngNS and Scale, and the
' pens are created and disposed inside the call.
Partial Module DrawRoutines

#Region "Gears"

    ''' <summary>
    ''' Draws the pair formed by myAP1 and myAP1.objParentAssyPosition. sngEW, sngNS and Scale are
    ''' passed unchanged to every drawing call. Fig30 only matters in the internal-gear branch,
    ''' where it adds a mirrored second line.
    ''' </summary>
    Public Sub DrawLineOfAction(g As Graphics, myAP1 As AssyPosition, sngEW As Single, sngNS As Single, Scale As Single, Fig30 As Boolean)
        If objOptions.Show_Line_of_Action = False Then
            Exit Sub
        End If

        ' Nothing is drawn in high-speed quality mode or while blnMouseDownSmoothing is set.
        If objOptions.Image_Quality = Options.Smoothing.HighSpeed Then Exit Sub
        If blnMouseDownSmoothing = True Then Exit Sub

        Dim myAP2 As AssyPosition

        myAP2 = myAP1.objParentAssyPosition

        Dim myC1 As Object = myAP1.objComponent
        Dim myC2 As Object

        ' A position without a parent has no mate, so there is nothing to draw.
        If myAP2 Is Nothing Then Exit Sub

        myC2 = myAP2.objComponent

        If myC1 Is Nothing Then Exit Sub

        ' The TypeOf checks come before any member is read; myC1 and myC2 are typed Object, so
        ' calls such as External_Internal_Rack are late bound.
        If Not TypeOf myC1 Is Spur Then Exit Sub

        If myC2 Is Nothing Then Exit Sub

        If Not TypeOf myC2 Is Spur Then Exit Sub

        If myC1.External_Internal_Rack = Spur.ExternalInternalRack.Face Then Exit Sub
        If myC2.External_Internal_Rack = Spur.ExternalInternalRack.Face Then Exit Sub

        ' The names cross over: sngWP2 is myC1's divisor and sngWP1 is myC2's. Every X, Y, Z and
        ' diameter is divided by the matching one.
        Dim sngWP2 As Single = myC1.Inch
        Dim sngWP1 As Single = myC2.Inch

        Dim blnTwoInternal As Boolean
        Dim blnOneRack As Boolean
        Dim dblPr As Double

        Dim sngX2W As Single
        Dim sngY2W As Single
        Dim sngZ2W As Single
        Dim sngX1W As Single
        Dim sngY1W As Single
        Dim sngZ1W As Single

        Dim dblChordLength As Double
        Dim dblBeta As Double
        Dim dblSpurTip As Single

        Dim sngRackX1W As Single
        Dim sngRackY1W As Single

        Dim sngRackX2W As Single
        Dim sngRackY2W As Single

        Dim sngLineAngle As Single

        Dim floOD() As Single

        Dim pn1 As Pen
        Dim pn2 As Pen
        Dim pn3 As Pen
        Dim pn4 As Pen
        Dim pn5 As Pen

        ' Each width is divided by the horizontal DPI, so a width of 1 or 2 becomes that fraction
        ' of a world unit.
        pn1 = New Pen(Color.Black, 1.0! / g.DpiX)
        pn2 = New Pen(Color.Blue, 2.0! / g.DpiX)
        pn3 = New Pen(Color.Red, 1.0! / g.DpiX)
        pn4 = New Pen(Color.Green, 2.0! / g.DpiX)
        pn5 = New Pen(Color.Yellow, 2.0! / g.DpiX)

        ' The internal case wins if either gear is internal. Otherwise only myC1 is tested for
        ' Rack, so a rack held by myC2 falls through to the two-spur branch.
        If myC2.External_Internal_Rack = Spur.ExternalInternalRack.Internal Or _
            myC1.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then _
            blnTwoInternal = True Else If myC1.External_Internal_Rack = Spur.ExternalInternalRack.Rack = True Then _
            blnOneRack = True

        If blnTwoInternal = True Then
            Dim intInternY As Integer = 1
            Dim mySpur1 As Spur
            Dim mySpur2 As Spur
            Dim myAP3 As AssyPosition
            Dim myAP4 As AssyPosition

            ' Working pressure angle in degrees, converted to radians and given the sign of
            ' intLineOfActionDirection so the line tilts to the chosen side.
            dblPr = myAP1.dblWorkingPressureAngle(myAP1, myAP2) * dblToRadians * myAP1.intLineOfActionDirection

            ' Orders the pair so that mySpur1, myAP3 and sngX2W/sngY2W always belong to the
            ' internal gear, and mySpur2, myAP4 and sngX1W/sngY1W belong to its mate.
            If myC1.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                mySpur1 = CType(myC1, Spur)
                mySpur2 = CType(myC2, Spur)

                sngWP1 = myC1.Inch
                sngWP2 = myC2.Inch

                myAP3 = myAP1
                myAP4 = myAP2
            Else
                mySpur1 = CType(myC2, Spur)
                mySpur2 = CType(myC1, Spur)

                sngWP2 = myC1.Inch
                sngWP1 = myC2.Inch

                myAP3 = myAP2
                myAP4 = myAP1
            End If

            sngX2W = myAP3.dblX
            sngY2W = -myAP3.dblY
            sngZ2W = myAP3.dblZ

            sngX1W = myAP4.dblX
            sngY1W = -myAP4.dblY
            sngZ1W = myAP4.dblZ

            Dim dblDistance As Double
            Dim dblDistance2 As Double

            sngLineAngle = CalculateLineAngle(sngX2W, sngY2W, sngX1W, sngY1W)

            sngLineAngle = -sngLineAngle

            ' Tangency point on the mate's base circle, relative to its own center and before
            ' rotation. For example, base diameter 2, Inch 1 and 20 degrees give (0.940, 0.342).
            sngRackY1W = Math.Sin(dblPr) * mySpur2.dblBaseDiameter / 2.0 / mySpur2.Inch
            sngRackX1W = Math.Cos(dblPr) * mySpur2.dblBaseDiameter / 2.0 / mySpur2.Inch

            ' Tangent length from the base circle out to the major circle: sqrt(Ra² − Rb²). Base
            ' diameter 2 and major diameter 2.5 give sqrt(1.5625 − 1) = 0.75.
            dblSpurTip = Math.Sqrt(-(mySpur2.dblBaseDiameter / 2.0) ^ 2 + (mySpur2.dblMajorDiameter / 2.0) ^ 2) / mySpur2.Inch

            ' Steps along (sin, −cos), which is perpendicular to the tangency radius. rack2
            ' therefore lies on the major circle: sqrt(1² + 0.75²) = 1.25 in the example above.
            sngRackY2W = sngRackY1W - Math.Cos(dblPr) * dblSpurTip
            sngRackX2W = sngRackX1W + Math.Sin(dblPr) * dblSpurTip

            ' The mate's distance from the origin is used as the center distance. If the mate sits
            ' at the origin, the internal gear's distance is used instead.
            Dim dblCenterDistance As Double = Math.Sqrt(sngX1W ^ 2 + sngY1W ^ 2) / mySpur2.Inch
            If dblCenterDistance = 0.0 Then dblCenterDistance = Math.Sqrt(sngX2W ^ 2 + sngY2W ^ 2) / mySpur2.Inch

            ' Distance from rack2 to (−dblCenterDistance, 0), where the internal gear's center
            ' lies in this unrotated frame.
            dblChordLength = Math.Sqrt((sngRackX2W + dblCenterDistance) ^ 2 + sngRackY2W ^ 2)

            dblBeta = Math.Atan(-sngRackY2W / (sngRackX2W + dblCenterDistance))

            ' The triangle's angle is formed from the line of action and the chord direction.
            ' ObliqueTriangleSolvec then returns the side whose magnitude is how far back along
            ' the line the internal gear's minor circle is reached.
            Dim dblAngle As Double = Math.PI / 2 - dblPr - dblBeta
            Dim dblMinorRadius As Double = mySpur1.dblMinorDiameter / 2.0 / mySpur1.Inch
            Dim dblSide As Double = ObliqueTriangleSolvec(dblAngle, dblMinorRadius, dblChordLength)

            ' Moves from rack2 by |dblSide| in direction (−sin, cos), which is back along the same
            ' line toward rack1 and possibly past it.
            dblDistance2 = Math.Abs(dblSide) * Math.Cos(dblPr)
            dblDistance = Math.Abs(dblSide) * -Math.Sin(dblPr)

            dblDistance = sngRackX2W + dblDistance
            dblDistance2 = sngRackY2W + dblDistance2

            Dim sngTemp As Single
            Dim sngTemp2 As Single

            ' Copies into Singles because RotatePointSNG writes its first two arguments back. The
            ' swapped names must be undone after the call.
            sngTemp2 = dblDistance
            sngTemp = dblDistance2

            RotatePointSNG(sngTemp2, sngTemp, 0.0#, 0.0#, sngLineAngle)

            dblDistance2 = sngTemp
            dblDistance = sngTemp2

            ' Adds the mate's scaled center so that the rotated local point becomes a drawing
            ' position.
            dblDistance = sngX1W / mySpur2.Inch + dblDistance
            dblDistance2 = sngY1W / mySpur2.Inch + dblDistance2

            DrawCirclePoint3d(g, pn2, dblDistance, dblDistance2, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch, _
                sngZ1W / mySpur2.Inch, 0.0#, sngEW, sngNS, Scale)

            ' rack1 and rack2 get the same rotation and translation as the minor-circle point, so
            ' all three stay on one line.
            RotatePointSNG(sngRackX1W, sngRackY1W, 0.0#, 0.0#, sngLineAngle)
            RotatePointSNG(sngRackX2W, sngRackY2W, 0.0#, 0.0#, sngLineAngle)
            sngRackX1W = sngX1W / mySpur2.Inch + sngRackX1W
            sngRackY1W = sngY1W / mySpur2.Inch + sngRackY1W
            sngRackX2W = sngX1W / mySpur2.Inch + sngRackX2W
            sngRackY2W = sngY1W / mySpur2.Inch + sngRackY2W

            ' Dash 1, gap 2, dash 1, gap 2, measured in pen widths. This gives the dashed
            ' construction lines.
            ReDim floOD(3)
            floOD(0) = 1
            floOD(1) = 2
            floOD(2) = 1
            floOD(3) = 2

            pn1.DashPattern = floOD

            ' Dashed radius from the mate's center to its base tangency point, followed by a
            ' marker there.
            DrawLine3d(g, pn1, sngRackX1W, sngRackY1W, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch, sngZ1W / mySpur2.Inch, 0, sngEW, sngNS, 0, Scale, 1)
            DrawCirclePoint3d(g, pn2, sngRackX1W, sngRackY1W, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch, sngZ1W / mySpur2.Inch, 0.0#, sngEW, sngNS, Scale)

            ' Red segment: the active part of the line, from the internal gear's minor circle to
            ' the mate's major circle.
            DrawLine3d(g, pn3, dblDistance, dblDistance2, 0.0#, sngRackX2W, sngRackY2W, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch, sngZ1W / mySpur2.Inch, 0, sngEW, sngNS, 0, Scale, 1)

            ' Dashed remainder of the line back to the base tangency point.
            DrawLine3d(g, pn1, dblDistance, dblDistance2, 0.0#, sngRackX1W, sngRackY1W, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch, sngZ1W / mySpur2.Inch, 0, sngEW, sngNS, 0, Scale, 1)

            DrawCirclePoint3d(g, pn2, sngRackX2W, sngRackY2W, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch, sngZ1W / mySpur2.Inch, 0.0#, sngEW, sngNS, Scale)

            ' Recomputes the same local points, rotates them by the opposite angle and subtracts
            ' Y. Reflecting and then rotating the other way equals rotating the reflected point,
            ' so this draws the mirror image across the line of centers.
            If Fig30 = True Then

                sngRackY1W = Math.Sin(dblPr) * mySpur2.dblBaseDiameter / 2.0 / mySpur2.Inch
                sngRackX1W = Math.Cos(dblPr) * mySpur2.dblBaseDiameter / 2.0 / mySpur2.Inch

                sngRackY2W = sngRackY1W - Math.Cos(dblPr) * dblSpurTip
                sngRackX2W = sngRackX1W + Math.Sin(dblPr) * dblSpurTip

                dblDistance2 = Math.Abs(dblSide) * Math.Cos(dblPr)
                dblDistance = Math.Abs(dblSide) * -Math.Sin(dblPr)

                dblDistance = sngRackX2W + dblDistance
                dblDistance2 = sngRackY2W + dblDistance2

                sngTemp2 = dblDistance
                sngTemp = dblDistance2

                RotatePointSNG(sngTemp2, sngTemp, 0.0#, 0.0#, -sngLineAngle)

                dblDistance2 = sngTemp
                dblDistance = sngTemp2

                dblDistance = sngX1W / mySpur2.Inch + dblDistance
                dblDistance2 = sngY1W / mySpur2.Inch - dblDistance2

                ' intInternY is fixed at 1, so these multiplications leave the coordinates
                ' unchanged.
                DrawCirclePoint3d(g, pn2, dblDistance, dblDistance2 * intInternY, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch, _
                    sngZ1W / mySpur2.Inch, 0.0#, sngEW, sngNS, Scale)

                RotatePointSNG(sngRackX1W, sngRackY1W, 0.0#, 0.0#, -sngLineAngle)
                RotatePointSNG(sngRackX2W, sngRackY2W, 0.0#, 0.0#, -sngLineAngle)
                sngRackX1W = sngX1W / mySpur2.Inch + sngRackX1W
                sngRackY1W = sngY1W / mySpur2.Inch - sngRackY1W
                sngRackX2W = sngX1W / mySpur2.Inch + sngRackX2W
                sngRackY2W = sngY1W / mySpur2.Inch - sngRackY2W

                pn1.DashPattern = floOD

                DrawLine3d(g, pn1, sngRackX1W, sngRackY1W * intInternY, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch * intInternY, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch, sngZ1W / mySpur2.Inch, 0, sngEW, sngNS, 0, Scale, 1)
                DrawCirclePoint3d(g, pn2, sngRackX1W, sngRackY1W * intInternY, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch, sngZ1W / mySpur2.Inch, 0.0#, sngEW, sngNS, Scale)

                DrawLine3d(g, pn3, dblDistance, dblDistance2 * intInternY, 0.0#, sngRackX2W, sngRackY2W * intInternY, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch, sngZ1W / mySpur2.Inch, 0, sngEW, sngNS, 0, Scale, 1)

                DrawLine3d(g, pn1, dblDistance, dblDistance2 * intInternY, 0.0#, sngRackX1W, sngRackY1W * intInternY, 0.0#, sngX1W / mySpur2.Inch, sngY1W / mySpur2.Inch, sngZ1W / mySpur2.Inch, 0, sngEW, sngNS, 0, Scale, 1)
                DrawCirclePoint3d(g, pn2, sngRackX2W, sngRackY2W * intInternY, 0.0#, sngX1W / mySpur2.Inch * intInternY, sngY1W / mySpur2.Inch, sngZ1W / mySpur2.Inch, 0.0#, sngEW, sngNS, Scale)
            End If

        ElseIf blnOneRack = True Then
            'Show Spur with Rack

            sngX1W = myAP1.dblX
            sngY1W = -myAP1.dblY
            sngZ1W = myAP1.dblZ

            sngX2W = myAP2.dblX
            sngY2W = -myAP2.dblY
            sngZ2W = myAP2.dblZ

            ' The rack's own pressure angle is used here, not a working angle.
            dblPr = myC1.dblPressureAngle * dblToRadians

            ' rack1 is the tangency point on the spur's base circle. rack2 is placed the rack
            ' dedendum beyond the actual center distance.
            sngRackY1W = sngY2W + Math.Sin(dblPr) * myC2.dblBaseDiameter / 2 / sngWP1
            sngRackX1W = sngX2W + Math.Cos(dblPr) * myC2.dblBaseDiameter / 2 / sngWP1
            sngRackX2W = sngX2W + (myAP1.dblCenterDistanceActual + myC1.dblDedendum) / sngWP2
            sngRackY2W = sngY2W - myC1.dblDedendum / Math.Tan(dblPr) / sngWP2

            ReDim floOD(3)
            floOD(0) = 1
            floOD(1) = 2
            floOD(2) = 1
            floOD(3) = 2

            pn1.DashPattern = floOD

            ' Both points turn about the spur's center by sngMateAngle, so the drawing follows the
            ' rack's mounting direction.
            RotatePointSNG(sngRackX2W, sngRackY2W, sngX2W, sngY2W, myAP1.sngMateAngle)
            RotatePointSNG(sngRackX1W, sngRackY1W, sngX2W, sngY2W, myAP1.sngMateAngle)

            ' Dashed lines from the spur center to the tangency point, then from there to rack2,
            ' with a marker at the tangency point.
            DrawLine3d(g, pn1, sngX2W / sngWP1, sngY2W / sngWP1, 0.0#, sngX2W / sngWP1 + sngRackX1W, sngY2W / sngWP1 + sngRackY1W, 0.0#, _
                sngX1W / sngWP2, sngY1W / sngWP2, sngZ1W / sngWP2, 0, sngEW, sngNS, 0, Scale, 1)
            DrawLine3d(g, pn1, sngX2W / sngWP1 + sngRackX1W, sngY2W / sngWP1 + sngRackY1W, 0.0#, _
                sngX2W / sngWP1 + sngRackX2W, sngY2W / sngWP1 + sngRackY2W, 0.0#, _
                sngX1W / sngWP2, sngY1W / sngWP2, sngZ1W / sngWP2, 0, sngEW, sngNS, 0, Scale, 1)

            DrawCirclePoint3d(g, pn2, sngX2W / sngWP1 + sngRackX1W, sngY2W / sngWP1 + sngRackY1W, 0.0#, sngX1W / sngWP2, _
                sngY1W / sngWP2, sngZ1W / sngWP2, 0.0#, sngEW, sngNS, Scale)

            ' First candidate start of contact: where the rack addendum line, one addendum inside
            ' the pitch radius, crosses the line through the pitch point. Y grows by addendum /
            ' tan(angle).
            sngRackX1W = myC2.dblPitchDiameter / 2 / sngWP1 - myC1.dblAddendum / sngWP2

            sngRackY1W = myC1.dblAddendum / sngWP2 / Math.Tan(myC2.dblPressureAngle * dblToRadians)

            Dim dblPointX As Double
            Dim dblPointY As Double
            Dim dblRadius As Double
            Dim dblPitchRadius As Double
            Dim dblSide As Double

            ' Law of sines on the triangle made by the spur center, the pitch point and the form
            ' circle. The pitch-point angle is 90° minus the pressure angle, and dblAngle2 is the
            ' angle opposite the pitch radius.
            Dim dblAngle As Double = (90 - myC2.dblPressureAngle) * dblToRadians

            dblRadius = myC2.dblFormDiameter / 2 / sngWP1
            dblPitchRadius = myC2.dblPitchDiameter / 2 / sngWP1

            Dim dblAngle2 As Double = Math.Sin(dblAngle) / dblRadius * dblPitchRadius

            dblAngle2 = ArcSin(dblAngle2)

            Dim dblAngle3 As Double = Math.PI - (dblAngle + dblAngle2)

            ' dblSide is the length from the pitch point along the line of action to the form
            ' circle.
            dblSide = dblRadius / Math.Sin(dblAngle) * Math.Sin(dblAngle3)

            ' Moves from the pitch point (R, 0) in direction (−sin, cos), the same direction as
            ' the addendum-based candidate.
            dblPointX = myC2.dblPitchDiameter / 2 / sngWP1 - Math.Sin(myC2.dblPressureAngle * dblToRadians) * dblSide

            dblPointY = Math.Cos(myC2.dblPressureAngle * dblToRadians) * dblSide

            ' The foot of the perpendicular from the spur center to the line, which is the base
            ' tangency point rb·(cos, sin).
            Dim dblBaseX As Double = Math.Cos(myC2.dblPressureAngle * dblToRadians) * myC2.dblBaseDiameter / 2 / sngWP1
            Dim dblBaseY As Double = Math.Sin(myC2.dblPressureAngle * dblToRadians) * myC2.dblBaseDiameter / 2 / sngWP1

            ' If the form point lies past the tangency point, it is reflected through that point:
            ' x becomes 2·baseX − x and y becomes 2·baseY − y.
            If dblBaseX > dblPointX Then
                dblPointX += 2 * (dblBaseX - dblPointX)
                dblPointY -= 2 * (dblPointY - dblBaseY)
            End If

            ' Of the two candidates, the start of contact with the larger X is kept.
            If dblPointX > sngRackX1W Then
                sngRackX1W = dblPointX
                sngRackY1W = dblPointY
            End If

            ' Same triangle solution with the major radius and an angle of 90° plus the pressure
            ' angle. This finds the crossing on the other side of the pitch point, where contact
            ' ends.
            dblAngle = (myC2.dblPressureAngle + 90) * dblToRadians

            dblRadius = myC2.dblMajorDiameter / 2 / sngWP1
            dblPitchRadius = myC2.dblPitchDiameter / 2 / sngWP1

            dblAngle2 = Math.Sin(dblAngle) / dblRadius * dblPitchRadius

            dblAngle2 = ArcSin(dblAngle2)

            dblAngle3 = Math.PI - (dblAngle + dblAngle2)

            dblSide = dblRadius / Math.Sin(dblAngle) * Math.Sin(dblAngle3)

            sngRackY2W = -(Math.Cos(myC2.dblPressureAngle * dblToRadians) * dblSide)

            sngRackX2W = Math.Sin(myC2.dblPressureAngle * dblToRadians) * dblSide + myC2.dblPitchDiameter / 2 / sngWP1

            ' These points are relative to the spur center, so they are rotated about the origin
            ' and the center is added when drawing.
            RotatePointSNG(sngRackX2W, sngRackY2W, 0.0#, 0.0#, myAP1.sngMateAngle)
            RotatePointSNG(sngRackX1W, sngRackY1W, 0.0#, 0.0#, myAP1.sngMateAngle)

            ' Red contact segment between the chosen start and the tip crossing, with a marker at
            ' each end.
            DrawLine3d(g, pn3, sngX2W / sngWP1 + sngRackX1W, sngY2W / sngWP1 + sngRackY1W, 0.0#, _
                sngX2W / sngWP1 + sngRackX2W, sngY2W / sngWP1 + sngRackY2W, 0.0#, _
                sngX1W / sngWP2, sngY1W / sngWP2, sngZ1W / sngWP2, 0, sngEW, sngNS, 0, Scale, 1)

            DrawCirclePoint3d(g, pn2, sngX2W / sngWP1 + sngRackX1W, sngY2W / sngWP1 + sngRackY1W, 0.0#, sngX1W / sngWP2, _
                sngY1W / sngWP2, sngZ1W / sngWP2, 0.0#, sngEW, sngNS, Scale)
            DrawCirclePoint3d(g, pn2, sngX2W / sngWP1 + sngRackX2W, sngY2W / sngWP1 + sngRackY2W, 0.0#, sngX1W / sngWP2, _
                sngY1W / sngWP2, sngZ1W / sngWP2, 0.0#, sngEW, sngNS, Scale)
        Else
            'Show Two normal Spurs

            sngX1W = myAP1.dblX
            sngY1W = -myAP1.dblY
            sngZ1W = myAP1.dblZ

            sngX2W = myAP2.dblX
            sngY2W = -myAP2.dblY
            sngZ2W = myAP2.dblZ

            ReDim floOD(3)
            floOD(0) = 1
            floOD(1) = 2
            floOD(2) = 1
            floOD(3) = 2

            pn1.DashPattern = floOD

            ' Working pressure angle is acos((rb1 + rb2) / C). With both base diameters at 1.8794,
            ' divisors of 1 and C = 2, the cosine is 0.9397, giving 20 degrees.
            dblPr = ArcCos((myC2.dblBaseDiameter / sngWP1 + myC1.dblBaseDiameter / sngWP2) / 2.0 / ((myAP1.dblCenterDistanceSpur + myAP1.dblCenterDistanceExtension) / sngWP2))

            dblPr = dblPr * myAP1.intLineOfActionDirection

            ' Direction from gear 1 to gear 2, negated. It is multiplied by dblToRadians below, so
            ' it is in degrees.
            sngLineAngle = -CalculateLineAngle(sngX1W, sngY1W, sngX2W, sngY2W)

            ' Base tangency points on opposite sides: rack1 on gear 2's base circle and rack2 on
            ' gear 1's. Both lie on one line tangent to both base circles.
            sngRackX1W = sngX2W / sngWP1 - Math.Cos(dblPr - sngLineAngle * dblToRadians) * (myC2.dblBaseDiameter / 2 / sngWP1)
            sngRackY1W = sngY2W / sngWP1 - Math.Sin(dblPr - sngLineAngle * dblToRadians) * (myC2.dblBaseDiameter / 2 / sngWP1)

            sngRackX2W = sngX1W / sngWP2 + Math.Cos(dblPr - sngLineAngle * dblToRadians) * (myC1.dblBaseDiameter / 2 / sngWP2)
            sngRackY2W = sngY1W / sngWP2 + Math.Sin(dblPr - sngLineAngle * dblToRadians) * (myC1.dblBaseDiameter / 2 / sngWP2)

            ' Dashed radii to each tangency point and the full tangent between them.
            DrawLine3dRev1(g, pn1, sngX1W / sngWP2, sngY1W / sngWP2, sngZ1W / sngWP2, _
                sngRackX2W, sngRackY2W, sngZ1W / sngWP2, 0.0#, 0.0#, 0.0#, sngEW, sngNS, 0.0#, Scale, 1.0#)

            DrawLine3dRev1(g, pn1, sngX2W / sngWP1, sngY2W / sngWP1, sngZ2W / sngWP1, _
                 sngRackX1W, sngRackY1W, sngZ1W / sngWP2, 0.0#, 0.0#, 0.0#, sngEW, sngNS, 0.0#, Scale, 1.0#)

            DrawLine3dRev1(g, pn1, sngRackX2W, sngRackY2W, sngZ1W / sngWP2, _
                 sngRackX1W, sngRackY1W, sngZ1W / sngWP2, 0.0#, 0.0#, 0.0#, sngEW, sngNS, 0.0#, Scale, 1.0#)

            DrawCirclePoint3d(g, pn2, sngRackX1W, sngRackY1W, 0.0#, sngX1W / sngWP2, _
               sngY1W / sngWP2, sngZ1W / sngWP2, 0.0#, sngEW, sngNS, Scale)

            DrawCirclePoint3d(g, pn2, sngRackX2W, sngRackY2W, 0.0#, sngX1W / sngWP2, _
               sngY1W / sngWP2, sngZ1W / sngWP2, 0.0#, sngEW, sngNS, Scale)

            ' When intLineOfActionDirection is 1 or −1, a second multiplication cancels the sign
            ' applied earlier.
            dblPr = dblPr * myAP1.intLineOfActionDirection

            Dim A As Single
            Dim myAngle As Single
            Dim myAngle2 As Single
            Dim myAngle3 As Single

            ' A is the angle at gear 1's center toward gear 2's tangency point. It is then turned
            ' into the triangle angle used for the law of sines.
            A = Math.Atan(Math.Sin(dblPr) * myC2.dblBaseDiameter / 2 / sngWP1 / _
                ((myAP1.dblCenterDistanceSpur + myAP1.dblCenterDistanceExtension) / sngWP2 - _
                Math.Cos(dblPr) * (myC2.dblBaseDiameter / 2 / sngWP1)))

            A = Math.PI / 2 - A - dblPr

            ' myAngle2 holds a radius here, gear 1's tip radius, not an angle.
            myAngle2 = (myC1.dblPitchDiameter / 2 + myC1.dblAddendum) / sngWP2

            Dim dblHypotenuse As Single

            ' Distance from gear 1's center to gear 2's base tangency point.
            dblHypotenuse = Math.Sqrt((Math.Sin(dblPr) * (myC2.dblBaseDiameter / 2 / sngWP1)) ^ 2 + _
                ((myAP1.dblCenterDistanceSpur + myAP1.dblCenterDistanceExtension) / sngWP2 - _
                Math.Cos(dblPr) * (myC2.dblBaseDiameter / 2 / sngWP1)) ^ 2)

            Dim dblLine As Single

            Dim dblLine2 As Single

            ' Pi minus ArcSin takes the obtuse solution of the two-solution law-of-sines case.
            myAngle = Math.PI - ArcSin(Math.Sin(A) / myAngle2 * dblHypotenuse)

            myAngle3 = Math.PI - (A + myAngle)

            ' dblLine is the length from gear 2's tangency point along the line to gear 1's tip
            ' circle.
            dblLine = myAngle2 / Math.Sin(A) * Math.Sin(myAngle3)

            ' Contact start on gear 2's side, offset from gear 2's center. Only Y carries the
            ' direction sign.
            sngRackY1W = sngY2W / sngWP1 + _
                (Math.Sin(dblPr) * (myC2.dblBaseDiameter / 2 / sngWP1) - Math.Cos(dblPr) * _
                dblLine) * myAP1.intLineOfActionDirection

            sngRackX1W = sngX2W / sngWP1 + (Math.Cos(dblPr) * (myC2.dblBaseDiameter / 2 / sngWP1) + _
                Math.Sin(dblPr) * dblLine)

            A = Math.Atan(Math.Sin(dblPr) * myC1.dblBaseDiameter / 2 / sngWP2 / _
                ((myAP1.dblCenterDistanceSpur + myAP1.dblCenterDistanceExtension) / sngWP2 - _
                Math.Cos(dblPr) * (myC1.dblBaseDiameter / 2 / sngWP2)))

            A = Math.PI / 2 - A - dblPr

            ' Gear 2's tip radius, a fallback limit for the other end.
            Dim sngTipRadius As Single = (myC2.dblPitchDiameter / 2 + myC2.dblAddendum) / sngWP1

            'Form
            Dim dblTooth1 As Double
            Dim dblTooth2 As Double

            ' Uses the form diameter and the roll angle from the base circle to get the tangential
            ' and radial offsets. Their hypotenuse dblLine2 is one candidate radius.
            dblTooth1 = myC1.dblFormDiameter / 2 * Math.Tan(dblPr - ArcCos(myC1.dblBaseDiameter / myC1.dblFormDiameter)) / sngWP2
            dblTooth2 = (myAP1.dblCenterDistanceSpur + myAP1.dblCenterDistanceExtension - Math.Sqrt((myC1.dblFormDiameter / 2) ^ 2 - dblTooth1 ^ 2)) / sngWP2

            dblLine2 = Math.Sqrt(dblTooth1 ^ 2 + dblTooth2 ^ 2)

            ' dblInvoluteTrochoidRadius supplies two radii. When they differ, sqrt(r1² − r0²)
            ' defines a second candidate dblGD.
            dblTooth2 = myC1.dblInvoluteTrochoidRadius(0) / sngWP2
            dblTooth1 = myC1.dblInvoluteTrochoidRadius(1) / sngWP2

            myAngle2 = Math.Sqrt(dblTooth1 ^ 2 - dblTooth2 ^ 2)

            ' With equal radii, the smaller of the tip radius and dblLine2 is used; otherwise, the
            ' larger of dblLine2 and dblGD.
            If myAngle2 = 0 Then
                If sngTipRadius < dblLine2 Then
                    myAngle2 = sngTipRadius
                Else : myAngle2 = dblLine2
                End If
            Else
                Dim dblGD As Double

                dblGD = Math.Sqrt(((myAP1.dblCenterDistanceSpur + myAP1.dblCenterDistanceExtension) / sngWP2 - myAngle2) ^ 2 + dblTooth2 ^ 2)

                If dblLine2 < dblGD Then
                    myAngle2 = dblGD
                Else : myAngle2 = dblLine2
                End If
            End If

            ' Distance from gear 2's center to gear 1's base tangency point, computed unscaled and
            ' then divided by sngWP2.
            dblHypotenuse = Math.Sqrt((Math.Sin(dblPr) * (myC1.dblBaseDiameter / 2)) ^ 2 + _
                ((myAP1.dblCenterDistanceSpur + myAP1.dblCenterDistanceExtension) - _
                Math.Cos(dblPr) * (myC1.dblBaseDiameter / 2)) ^ 2) / sngWP2

            myAngle = Math.PI - ArcSin(Math.Sin(A) / myAngle2 * dblHypotenuse)

            myAngle3 = Math.PI - (A + myAngle)

            dblLine = myAngle2 / Math.Sin(A) * Math.Sin(myAngle3)

            ' The same construction in a frame rotated by −90°, because this end is measured from
            ' gear 1's side.
            sngRackX2W = Math.Sin(dblPr - Math.PI / 2) * (myC1.dblBaseDiameter / 2 / sngWP2) - Math.Cos(dblPr - Math.PI / 2) * dblLine

            sngRackY2W = (Math.Cos(dblPr - Math.PI / 2) * (myC1.dblBaseDiameter / 2 / sngWP2) + Math.Sin(dblPr - Math.PI / 2) * dblLine) * myAP1.intLineOfActionDirection

            ' Shifts by the center distance, then negates Y to match the frame of the first end.
            sngRackX2W = (myAP1.dblCenterDistanceSpur + myAP1.dblCenterDistanceExtension) / sngWP2 + sngRackX2W

            sngRackY2W = -sngRackY2W

            ' rack2 turns about the origin, while rack1, which already includes gear 2's center,
            ' turns about that center.
            RotatePointSNG(sngRackX2W, sngRackY2W, 0.0#, 0.0#, sngLineAngle)
            RotatePointSNG(sngRackX1W, sngRackY1W, sngX2W / sngWP1, sngY2W / sngWP1, sngLineAngle)

            ' Each red-segment end is gear 2's scaled center minus the rotated point, and markers
            ' mark both ends.
            DrawLine3dRev1(g, pn3, (-sngRackX1W + sngX2W / sngWP1), (-sngRackY1W + sngY2W / sngWP1), 0.0#, _
                (-sngRackX2W + sngX2W / sngWP1), (-sngRackY2W + sngY2W / sngWP1), 0.0#, 0.0#, 0.0#, sngZ1W / sngWP2, sngEW, sngNS, 0.0#, Scale, 1.0#)

            DrawCirclePoint3d(g, pn2, (-sngRackX1W + sngX2W / sngWP1), (-sngRackY1W + sngY2W / sngWP1), 0.0#, sngX1W / sngWP2, _
               sngY1W / sngWP2, sngZ1W / sngWP2, 0.0#, sngEW, sngNS, Scale)

            DrawCirclePoint3d(g, pn2, (-sngRackX2W + sngX2W / sngWP1), (-sngRackY2W + sngY2W / sngWP1), 0.0#, sngX1W / sngWP2, _
               sngY1W / sngWP2, sngZ1W / sngWP2, 0.0#, sngEW, sngNS, Scale)

        End If

        ' The pens hold GDI+ resources, so they are released only after every branch has finished
        ' drawing with them.
        pn1.Dispose()
        pn2.Dispose()
        pn3.Dispose()

        pn4.Dispose()
        pn5.Dispose()

    End Sub

#End Region

End Module
