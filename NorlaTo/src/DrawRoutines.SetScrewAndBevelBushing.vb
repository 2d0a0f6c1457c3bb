' Draws wireframe hardware on a GDI+ Graphics surface: a tapped hole for a hub set screw, and a
' split taper bushing in a bevel gear with its flange, taper, bore, keyway slot and cap-screw
' holes. Both routines turn part dimensions into 3D circles, cylinder edges, lines, arcs and
' holes. Each shape goes to a shared Rev2 drawing helper together with the assembly position, the
' east-west and north-south view values and a scale, and the helper places and projects it.
' Lengths along the shaft carry a sign for the side that holds the hub or bushing, so one set of
' formulas serves both sides. Strokes use an alpha of 120, so the hardware draws as a faint
' overlay.
Partial Module DrawRoutines


    ''' <summary>
    ''' Draws the tapped hole for the set screw that bears on the key, on the hub of the given side.
    ''' s is late-bound, so any object with these members works, and a missing member raises an
    ''' error only at run time.
    ''' </summary>
    Public Sub DrawKeySetScrew(ByVal g As Graphics, ByVal s As Object, ByVal myAP As AssyPosition, ByVal intSide As Short, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Scale As Single, ByVal penSL As Pen)
        ' Keeps the colour of penSL but sets alpha to 120. The width is the reciprocal of the
        ' horizontal DPI, which is one device pixel when the page unit is inches.
        Dim pen3 As Pen = New Pen(Color.FromArgb(120, penSL.Color), 1 / g.DpiX)
        ' GDI+ scales dash lengths by the pen width: 4 on, 2 off, repeated.
        Dim dash1(3) As Single
        dash1(0) = 4
        dash1(1) = 2
        dash1(2) = 4
        dash1(3) = 2
        pen3.DashPattern = dash1
        ' The hole is drawn with this new pen, so the caller's pen is not changed here, unlike in
        ' DrawTaperBushingBevel.
        Dim penHole As Pen = New Pen(Color.FromArgb(120, penSL.Color), 1 / g.DpiX)
        ' Holds the part's Inch value, which goes into the size lookups below.
        Dim sngKeySetScrewSize As Single = s.Inch
        ' The screw size follows from the keyway and the key width, and the key width follows from
        ' the keyway and the bore.
        Dim dblKeySetScrewSize As Double = s.dblKeySetScrewSize(s.Keyway, s.dblKeyWidth(s.Keyway, s.dblBore(s), s.Inch), sngKeySetScrewSize)
        Dim dblTapDrillSize As Double = s.Bushing.sngTapDrillSize(dblKeySetScrewSize, sngKeySetScrewSize)
        ' Wall thickness between the bore and the hub outside diameter. For example, hub 3 and
        ' bore 1 give 1. It is passed in the drill-depth and tap-depth positions, so the hole runs
        ' through the whole wall.
        Dim sngDistance As Single = (s.dblHubDiameterSide(intSide) - s.dblBore(s)) / 2
        ' Hub radius, which puts the hole on the hub's outer surface. A hub of 3 gives 1.5.
        Dim dblCenter As Double = s.dblHubDiameterSide(intSide) / 2
        Dim dblX As Double = 0
        ' Axial position at the middle of the hub projection, offset by the mid plane. Projection
        ' 0.5 and mid plane 0.25 give 0.5, and side 2 mirrors this to -0.5.
        Dim dblY As Double = s.dblHubProjectionSide(intSide) / 2 + s.dblMidPlane
        If intSide = 2 Then dblY = -dblY

        'This is a tapped hole
        If TypeOf s Is WormGearSet Then
            ' For a worm gear set, the radius and axial position go in as local offsets, and the
            ' assembly Y is shifted by the set's center distance.
            DrawTappedHoleRev2(g, penHole, -1, "Z", dblKeySetScrewSize, dblTapDrillSize, sngDistance, sngDistance, 2.059, dblCenter, dblX, dblY, 0, 0, _
                               myAP.dblZ, myAP.dblY + s.dblCenterDistance, myAP.dblX, sngDistance, myAP.sngMateCompensateAngle, sngEW, sngNS, Scale / s.Inch)
        Else
            ' Other parts pass zero local offsets with a -90 rotation and fold the offsets into
            ' the assembly coordinates instead: Z plus the hub radius, Y plus dblX, X minus the
            ' axial position. Both branches divide the scale by the part's Inch value, just as
            ' sngScale does in the bevel routine.
            DrawTappedHoleRev2(g, penHole, -1, "Z", dblKeySetScrewSize, dblTapDrillSize, sngDistance, sngDistance, 2.059, 0, 0, 0, 0, -90, _
                               myAP.dblZ + dblCenter, myAP.dblY + dblX, myAP.dblX - dblY, sngDistance, myAP.sngMateCompensateAngle, sngEW, sngNS, Scale / s.Inch)
        End If
        ' GDI+ pens hold unmanaged handles, so both pens made here are disposed before returning.
        pen3.Dispose()
        penHole.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a split taper bushing in a bevel gear. Larger styles also get a flange and undercut.
    ''' The routine then draws the tapered barrel, the keyed bore, either a slot of width W through
    ''' the taper or the taper outline, and the tapped cap-screw holes with their screws. Yadder
    ''' shifts the drawing centre in Y.
    ''' </summary>
    Public Sub DrawTaperBushingBevel(ByVal g As Graphics, ByVal B As Bevel, ByVal myAP As AssyPosition, _
                                     ByVal Yadder As Double, ByVal sngMateAngleDeg As Single, ByVal sngShaftAngle As Single, _
                                     ByVal sngEW As Single, ByVal sngNS As Single, ByVal Scale As Single, ByVal penSL As Pen)
        ' Changes the caller's pen, which stays at alpha 120 after return. FromArgb replaces the
        ' alpha rather than scaling it, so repeated calls do not fade the pen further.
        penSL.Color = Color.FromArgb(120, penSL.Color)
        Dim dblXc As Double = myAP.dblX
        Dim dblYc As Double = myAP.dblY + Yadder
        ' +1 for the first side and -1 for the second. Signed lengths are multiplied by it, so the
        ' second side builds the same shape facing the other way along Z.
        Dim intSides As Short = 1
        Dim sngScale As Single = Scale / B.Inch

        If B.Mounting_Bushing_Side = HubBore.BushingSide.Bushing_on_2nd_Side Then
            intSides = -1
        End If
        Dim dblUC As Double = B.Bushing.dblUnderCutWidth(B.Mounting_Split_Taper_Bushing, B.Inch)
        ' The undercut width is signed now, so later additions of dblUC step away from the flange
        ' in the direction of the bushing side.
        dblUC = dblUC * intSides
        Dim dblFillet As Double = B.Bushing.dblFillet(B.Mounting_Split_Taper_Bushing, B.Inch)
        Dim dblOD As Double = B.Bushing.dblOD(B.Mounting_Split_Taper_Bushing, B.Inch)
        Dim dblbushingBore As Double = B.Bushing.dblBushingBore(B.Mounting_Split_Taper_Bushing, B.Inch)
        ' Bushing bore minus a fillet at each edge. Bore 2 and fillet 0.0625 give 1.875.
        Dim dblBore1 As Double = dblbushingBore - dblFillet * 2
        Dim dblSmallEnd As Double = B.Bushing.dblSmallEnd(B.Mounting_Split_Taper_Bushing, B.Inch)
        ' Length and flange thickness are signed here. Some expressions below read the unsigned
        ' flange thickness straight from Bushing instead, so a change of sign in one place must be
        ' matched in the other.
        Dim dblBushingLength As Double = B.Bushing.dblLength(B.Mounting_Split_Taper_Bushing, B.Inch) * intSides
        Dim dblFlangeThickness As Double = B.Bushing.dblFlangeThickness(B.Mounting_Split_Taper_Bushing, B.Inch) * intSides
        Dim dblHubMidPlane As Double = B.dblMidPlane
        Dim ZTopPLane As Double
        ' Top plane: assembly Z plus the undercut plus the signed sum of mid plane and flange
        ' thickness. The hub projection on the bushing side is added only when that hub's diameter
        ' is above 0.01. The hub index is the bushing-side value plus one.
        If B.dblHubDiameterSide(B.Mounting_Bushing_Side + 1) > 0.01 Then
            ZTopPLane = myAP.dblZ + dblUC + (intSides * (B.dblMidPlane + B.Bushing.dblFlangeThickness(B.Mounting_Split_Taper_Bushing, B.Inch) + B.dblHubProjectionSide(B.Mounting_Bushing_Side + 1)))
        Else
            ZTopPLane = myAP.dblZ + dblUC + (intSides * (B.dblMidPlane + B.Bushing.dblFlangeThickness(B.Mounting_Split_Taper_Bushing, B.Inch)))
        End If

        Dim shpMountingFace() As PointF = Nothing

        With B
            ' For the second side, the value above is replaced. It becomes apex-to-web when the
            ' web is positive, otherwise apex-to-face, plus the undercut, minus the flange and the
            ' projection. This value does not include myAP.dblZ.
            If intSides = -1 Then
                If B.dblWeb > 0 Then
                    ZTopPLane = .dblApexToWeb + dblUC - (B.Bushing.dblFlangeThickness(B.Mounting_Split_Taper_Bushing, B.Inch) + B.dblHubProjectionSide(B.Mounting_Bushing_Side + 1))
                Else
                    ZTopPLane = .dblApexToFace + dblUC - (B.Bushing.dblFlangeThickness(B.Mounting_Split_Taper_Bushing, B.Inch) + B.dblHubProjectionSide(B.Mounting_Bushing_Side + 1))
                End If
            End If
            ' Only styles at or above this enum value get the flange, undercut and hex screws, so
            ' the order of the MountingStyle values matters.
            If B.Mounting_Split_Taper_Bushing >= Bushing.MountingStyle.B_Bushing_0_500_to_1_938_Bore Then
                'Outer cylinder of the taper portion of bushing
                DrawCircle3dRev2(g, penSL, dblOD - dblFillet * 2, dblXc, dblYc, ZTopPLane, 0, sngShaftAngle, _
                                 myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, Scale, 0.25, shpMountingFace)


                ' The outer flange edge is a chamfer: the OD less two fillets sits on the top
                ' plane, and the full OD sits one signed fillet inward. The edges drawn next join
                ' the two circles.
                DrawCircle3dRev2(g, penSL, dblOD, dblXc, dblYc, ZTopPLane - dblFillet * intSides, 0, sngShaftAngle, _
                                 myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, Scale, 0.25, shpMountingFace)
                ' DRAW the fillet
                DrawCylinderEdgesRev2(g, penSL, "X", dblOD - dblFillet * 2, dblXc, dblYc, ZTopPLane, _
                                              dblOD, dblXc, dblYc, ZTopPLane - dblFillet * intSides, _
                                              myAP.dblX, myAP.dblY, myAP.dblZ, sngShaftAngle, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, Scale)
                'DRAw the cylinder part
                'OuterRing
                DrawCircle3dRev2(g, penSL, dblOD, dblXc, dblYc, ZTopPLane - dblFlangeThickness + dblFillet * intSides, 0, sngShaftAngle, _
                                 myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, Scale, 0.25, shpMountingFace)
                'Cylinder side of outer ring
                DrawCylinderEdgesRev2(g, penSL, "X", dblOD, dblXc, dblYc, ZTopPLane - dblFillet * intSides, _
                                    dblOD, dblXc, dblYc, ZTopPLane - dblFlangeThickness + dblFillet * intSides, _
                                    myAP.dblX, myAP.dblY, myAP.dblZ, sngShaftAngle, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, Scale)
                ' The bottom of the flange mirrors the top: the full OD is one fillet short of the
                ' flange face, and the reduced OD is on that face.
                DrawCircle3dRev2(g, penSL, dblOD - dblFillet * 2, dblXc, dblYc, ZTopPLane - dblFlangeThickness, 0, sngShaftAngle, _
                                 myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, Scale, 0.25, shpMountingFace)
                ' DRAW the fillet
                DrawCylinderEdgesRev2(g, penSL, "X", dblOD, dblXc, dblYc, ZTopPLane - dblFlangeThickness + dblFillet * intSides, _
                                               dblOD - dblFillet * 2, dblXc, dblYc, ZTopPLane - dblFlangeThickness, _
                                              myAP.dblX, myAP.dblY, myAP.dblZ, sngShaftAngle, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, Scale)
                'DRAw the cylinder part
                DrawCircle3dRev2(g, penSL, dblBore1, dblXc, dblYc, ZTopPLane - dblFlangeThickness, 0, sngShaftAngle, _
                                 myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, Scale, 0.25, shpMountingFace)
                ' The undercut is a short cylinder of the reduced bore. It extends dblUC past the
                ' flange face, and the signed dblUC keeps it on the same side.
                DrawCircle3dRev2(g, penSL, dblBore1, dblXc, dblYc, ZTopPLane - dblFlangeThickness - dblUC, 0, sngShaftAngle, _
                     myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, Scale, 0.25, shpMountingFace)
                DrawCylinderEdgesRev2(g, penSL, "X", dblBore1, dblXc, dblYc, ZTopPLane - dblFlangeThickness, _
                             dblBore1, dblXc, dblYc, ZTopPLane - dblFlangeThickness - dblUC, _
                             myAP.dblX, myAP.dblY, myAP.dblZ, sngShaftAngle, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, Scale)
            End If
            If intSides = 1 Then
                ' Side 1: the large end of the taper sits below the top plane by the undercut and
                ' the unsigned flange thickness. The small end is at the signed bushing length,
                ' and the cylinder edges join the two.
                DrawCircle3dRev2(g, penSL, dblbushingBore, dblXc, dblYc, ZTopPLane - dblUC - B.Bushing.dblFlangeThickness(B.Mounting_Split_Taper_Bushing, B.Inch), 0, sngShaftAngle, _
                                myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, Scale, 0.25, shpMountingFace)
                DrawCircle3dRev2(g, penSL, dblSmallEnd, dblXc, dblYc, ZTopPLane - dblBushingLength, 0, sngShaftAngle, _
                                  myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, Scale, 0.25, shpMountingFace)

                DrawCylinderEdgesRev2(g, penSL, "X", dblbushingBore, dblXc, dblYc, ZTopPLane - dblUC - B.Bushing.dblFlangeThickness(B.Mounting_Split_Taper_Bushing, B.Inch), _
                                 dblSmallEnd, dblXc, dblYc, ZTopPLane - dblBushingLength, _
                                  myAP.dblX, myAP.dblY, myAP.dblZ, sngShaftAngle, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, Scale)
                ' The bore with its keyway runs from the small-end plane to the top plane. The
                ' second-side call passes these two planes in the reverse order.
                DrawBoreRev2(g, penSL, "X", .dblBore(B), .dblBoreChamfer, ZTopPLane - dblBushingLength, ZTopPLane, .Keyway, _
                            B.dblKeyWidth(.Keyway, .dblBore(B), .Inch), .dblKeyHeight(.Keyway, .dblBore(B), .Inch), myAP.sngMateCompensateAngle, 0, 0, 0, 0, 0, myAP.dblX, myAP.dblY, myAP.dblZ, myAP.dblBevelShaftAngle, myAP.sngMateCompensateAngle, sngEW, sngNS, sngScale)
            Else
                ' Side 2 adds the unsigned flange thickness, which matches the subtraction used on
                ' side 1.
                DrawCircle3dRev2(g, penSL, dblbushingBore, dblXc, dblYc, ZTopPLane - dblUC + B.Bushing.dblFlangeThickness(B.Mounting_Split_Taper_Bushing, B.Inch), 0, sngShaftAngle, _
                             myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, Scale, 0.25, shpMountingFace)
                DrawCircle3dRev2(g, penSL, dblSmallEnd, dblXc, dblYc, ZTopPLane - dblBushingLength, 0, sngShaftAngle, _
                                 myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, Scale, 0.25, shpMountingFace)
                DrawCylinderEdgesRev2(g, penSL, "X", dblbushingBore, dblXc, dblYc, ZTopPLane - dblUC + B.Bushing.dblFlangeThickness(B.Mounting_Split_Taper_Bushing, B.Inch), _
                                 dblSmallEnd, dblXc, dblYc, ZTopPLane - dblBushingLength, _
                                 myAP.dblX, myAP.dblY, myAP.dblZ, sngShaftAngle, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, Scale)

                DrawBoreRev2(g, penSL, "X", .dblBore(B), .dblBoreChamfer, ZTopPLane, ZTopPLane - dblBushingLength, .Keyway, _
                           B.dblKeyWidth(.Keyway, .dblBore(B), .Inch), .dblKeyHeight(.Keyway, .dblBore(B), .Inch), myAP.sngMateCompensateAngle, 0, 0, 0, 0, 0, myAP.dblX, myAP.dblY, myAP.dblZ, myAP.dblBevelShaftAngle, myAP.sngMateCompensateAngle, sngEW, sngNS, sngScale)
            End If

            ' The face width is signed a few lines below. For example, mounting distance 3 and
            ' apex-to-face 2 give 1, and on side 2 this becomes -1.
            Dim dblFaceWidth As Double = B.dblMountingDistance - B.dblApexToFace
            ' The shaded hub-bore diameters of both sides are sorted, so LT1 is always the larger
            ' and LT2 the smaller, whatever their order.
            Dim dblOD1 As Double = B.Bushing.dblHubBoreDiaShaded(1, B)
            Dim dblOD2 As Double = B.Bushing.dblHubBoreDiaShaded(2, B)
            Dim dblLT1 As Double = GreaterValue(dblOD1, dblOD2)
            Dim dblLT2 As Double = LesserValue(dblOD1, dblOD2)
            Dim dblST1 As Double = B.Bushing.dblSmallEndDia(B)

            'Draw the lines if they should show
            dblFaceWidth = dblFaceWidth * intSides
            ' A positive sK means the slot of width W through the taper is drawn. Otherwise the
            ' taper is outlined with plain circles.
            If B.Bushing.sK(B.Mounting_Split_Taper_Bushing, B.Inch) > 0 Then
                ' Index 0 is unused. The profile on the +W/2 edge is held in 1 to 6 and its mirror
                ' on the -W/2 edge in 7 to 12, so point j pairs with point j+6.
                Dim dblIY(6), dblZ(6), dblRY(12), dblRZ(12) As Double

                Dim dblK As Double = B.Bushing.sK(B.Mounting_Split_Taper_Bushing, B.Inch)
                Dim dblW As Double = B.Bushing.sW(B.Mounting_Split_Taper_Bushing, B.Inch)
                Dim dblTT As Double = dblW / 2
                Dim dblTB As Double = -dblW / 2
                ' sqrt(D² − W²)/2 is the distance along the slot at which a line offset W/2 from
                ' the centre meets a circle of diameter D. D 4 and W 2 give about 1.732. If W
                ' exceeds D, Math.Sqrt returns NaN.
                dblIY(1) = Math.Sqrt((dblLT1 ^ 2) - (dblW ^ 2)) / 2  'going clockwise from top top of taper surface
                dblIY(2) = Math.Sqrt((dblbushingBore ^ 2) - (dblW ^ 2)) / 2
                dblIY(3) = Math.Sqrt((dblST1 ^ 2) - (dblW ^ 2)) / 2
                dblIY(4) = Math.Sqrt((dblLT2 ^ 2) - (dblW ^ 2)) / 2
                dblIY(5) = dblK  ' negative hieght to the lower plane 
                dblIY(6) = dblK  ' negative hieght to the lower plane

                ' Points 1 to 4 run from the mounting-distance end through both fillets to the
                ' face end, and points 5 and 6 come back at height K. Side 2 swaps the ends.
                If intSides = 1 Then
                    dblZ(1) = B.dblMountingDistance
                    dblZ(2) = B.dblMountingDistance - dblFillet
                    dblZ(3) = B.dblApexToFace + dblFillet
                    dblZ(4) = B.dblApexToFace
                    dblZ(5) = B.dblApexToFace
                    dblZ(6) = B.dblMountingDistance
                Else
                    dblZ(1) = B.dblApexToFace
                    dblZ(2) = B.dblApexToFace + dblFillet
                    dblZ(3) = B.dblMountingDistance - dblFillet
                    dblZ(4) = B.dblMountingDistance
                    dblZ(5) = B.dblMountingDistance
                    dblZ(6) = B.dblApexToFace
                End If

                ' The rotation angle is 90 minus the bushing's taper start angle, in radians. A
                ' start angle of 80° gives 10°.
                Dim dblTaperangle As Double = (90 - B.Bushing.sngTapStartAngle(B.Mounting_Split_Taper_Bushing)) * DEG2RAD
                Dim j As Short
                'rotate the points to the taper angle
                For j = 1 To 6
                    ' A 2D rotation of (IY, W/2) by the taper angle. At angle 0 this gives RY = IY
                    ' and RZ = W/2.
                    dblRY(j) = dblIY(j) * Math.Cos(dblTaperangle) - dblTT * Math.Sin(dblTaperangle)
                    dblRZ(j) = dblIY(j) * Math.Sin(dblTaperangle) + dblTT * Math.Cos(dblTaperangle)
                Next

                ' Joins 1→2 through 5→6, and the next call closes the loop 6→1.
                For j = 1 To 5
                    DrawLine3dRev2(g, penSL, dblRY(j), dblRZ(j), dblZ(j), dblRY(j + 1), dblRZ(j + 1), dblZ(j + 1) _
                    , 0, sngShaftAngle, myAP.dblX, myAP.dblY, myAP.dblZ, sngEW, sngNS, myAP.sngMateCompensateAngle, sngScale, 1)
                Next
                DrawLine3dRev2(g, penSL, dblRY(6), dblRZ(6), dblZ(6), dblRY(1), dblRZ(1), dblZ(1) _
                    , 0, sngShaftAngle, myAP.dblX, myAP.dblY, myAP.dblZ, sngEW, sngNS, myAP.sngMateCompensateAngle, sngScale, 1)

                ' The same rotation is applied to the -W/2 edge, which fills slots 7 to 12.
                For j = 1 To 6
                    dblRY(j + 6) = dblIY(j) * Math.Cos(dblTaperangle) - dblTB * Math.Sin(dblTaperangle)
                    dblRZ(j + 6) = dblIY(j) * Math.Sin(dblTaperangle) + dblTB * Math.Cos(dblTaperangle)
                Next
                For j = 1 To 5
                    DrawLine3dRev2(g, penSL, dblRY(j + 6), dblRZ(j + 6), dblZ(j), dblRY(j + 7), dblRZ(j + 7), dblZ(j + 1) _
                    , 0, sngShaftAngle, myAP.dblX, myAP.dblY, myAP.dblZ, sngEW, sngNS, myAP.sngMateCompensateAngle, sngScale, 1)
                Next
                DrawLine3dRev2(g, penSL, dblRY(12), dblRZ(12), dblZ(6), dblRY(7), dblRZ(7), dblZ(1) _
                    , 0, sngShaftAngle, myAP.dblX, myAP.dblY, myAP.dblZ, sngEW, sngNS, myAP.sngMateCompensateAngle, sngScale, 1)

                'Only the width connecters
                DrawLine3dRev2(g, penSL, dblRY(5), dblRZ(5), dblZ(1), dblRY(11), dblRZ(11), dblZ(1) _
                    , 0, sngShaftAngle, myAP.dblX, myAP.dblY, myAP.dblZ, sngEW, sngNS, myAP.sngMateCompensateAngle, sngScale, 1)

                ' Joins point 6 to its mirror, point 12, across the slot width at Z(5).
                DrawLine3dRev2(g, penSL, dblRY(6), dblRZ(6), dblZ(5), dblRY(12), dblRZ(12), dblZ(5) _
                    , 0, sngShaftAngle, myAP.dblX, myAP.dblY, myAP.dblZ, sngEW, sngNS, myAP.sngMateCompensateAngle, sngScale, 1)
                ' Points 1 to 4 lie on circles around the shaft, so each is joined to its mirror
                ' by an arc centred at dblXc, dblYc at that point's Z.
                For j = 1 To 4
                    DrawArc3dByCSERev2(g, penSL, "Z", dblRY(j), dblRZ(j), dblRY(j + 6), dblRZ(j + 6), sngShaftAngle _
                                       , 0, 0, 0, dblXc, dblYc, dblZ(j), myAP.sngMateCompensateAngle, sngEW, sngNS, 60, sngScale, 1)
                Next
            Else
                ' No slot: the taper is outlined with four circles. The larger diameter is on the
                ' top plane and the bore is one fillet in. The smaller diameter sits at the signed
                ' face width, and the small end is one fillet back. These fillet offsets are not
                ' signed.
                DrawCircle3dRev2(g, penSL, dblLT1, dblXc, dblYc, ZTopPLane, 0, sngShaftAngle, _
                            myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, sngScale, 0.25, shpMountingFace)
                DrawCircle3dRev2(g, penSL, dblbushingBore, dblXc, dblYc, ZTopPLane - dblFillet, 0, sngShaftAngle, _
                                 myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, sngScale, 0.25, shpMountingFace)
                DrawCircle3dRev2(g, penSL, dblLT2, dblXc, dblYc, ZTopPLane - dblFaceWidth, 0, sngShaftAngle, _
                                 myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, sngScale, 0.25, shpMountingFace)
                DrawCircle3dRev2(g, penSL, dblST1, dblXc, dblYc, ZTopPLane - dblFaceWidth + dblFillet, 0, sngShaftAngle, _
                                      myAP.dblX, myAP.dblY, myAP.dblZ, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, 60, sngScale, 0.25, shpMountingFace)
            End If

            ' Side edges that join the outline circles: side 1 runs between apex-to-back and
            ' apex-to-face, and side 2 between apex-to-face and the mounting distance.
            If intSides = 1 Then

                DrawCylinderEdgesRev2(g, penSL, "X", dblLT1, dblXc, dblYc, .dblApextoBack - dblFillet, _
                                            dblbushingBore, dblXc, dblYc, .dblApextoBack - dblFillet, _
                                            myAP.dblX, myAP.dblY, myAP.dblZ, sngShaftAngle, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, Scale)
                DrawCylinderEdgesRev2(g, penSL, "X", dblLT2, dblXc, dblYc, .dblApexToFace, _
                                           dblST1, dblXc, dblYc, .dblApexToFace + dblFillet, _
                                           myAP.dblX, myAP.dblY, myAP.dblZ, sngShaftAngle, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, Scale)
                DrawCylinderEdgesRev2(g, penSL, "X", dblST1, dblXc, dblYc, .dblApexToFace + dblFillet, _
                                           dblbushingBore, dblXc, dblYc, .dblApextoBack - dblFillet, _
                                           myAP.dblX, myAP.dblY, myAP.dblZ, sngShaftAngle, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, Scale)

            Else
                DrawCylinderEdgesRev2(g, penSL, "X", dblLT1, dblXc, dblYc, .dblApexToFace, _
                                           dblbushingBore, dblXc, dblYc, .dblApexToFace + dblFillet, _
                                           myAP.dblX, myAP.dblY, myAP.dblZ, sngShaftAngle, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, Scale)
                DrawCylinderEdgesRev2(g, penSL, "X", dblLT2, dblXc, dblYc, .dblMountingDistance, _
                                           dblST1, dblXc, dblYc, .dblMountingDistance - dblFillet, _
                                           myAP.dblX, myAP.dblY, myAP.dblZ, sngShaftAngle, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, Scale)
                DrawCylinderEdgesRev2(g, penSL, "X", dblST1, dblXc, dblYc, .dblMountingDistance - dblFillet, _
                                           dblbushingBore, dblXc, dblYc, .dblApexToFace + dblFillet, _
                                           myAP.dblX, myAP.dblY, myAP.dblZ, sngShaftAngle, sngMateAngleDeg * DEG2RAD, sngEW, sngNS, Scale)
            End If

            'Draw the tapped holes
            Dim sngTapSize As Single = B.Bushing.sngBushingTapSize(B.Mounting_Split_Taper_Bushing, B.Inch)
            ' Depth, drill size and drill depth are all looked up from the tap size.
            Dim sngTapDepth As Single = B.Bushing.sngTapDepth(sngTapSize)
            Dim sngTapDrill As Single = B.Bushing.sngTapDrillSize(sngTapSize, B.Inch)
            Dim sngTapDrillDepth As Single = B.Bushing.sngTapDrillDepth(sngTapSize)
            Dim sngBoltCircleRadius As Single = B.Bushing.sngBoltCircle(B.Mounting_Split_Taper_Bushing, B.Inch) / 2 ' /2 because is diameter not radius
            ' Twice the mid plane, plus the projection of each side whose hub diameter is
            ' positive. Mid plane 0.5 with projections 0.25 and 0.375 on both hubs gives 1.625.
            Dim dblMidPlanePosition1 As Single = B.dblMidPlane * 2
            Dim sngModifiedTurnedZ As Single
            sngModifiedTurnedZ = dblMidPlanePosition1
            If B.dblHubDiameterSide(1) > 0 Then sngModifiedTurnedZ += B.dblHubProjectionSide(1)

            If B.dblHubDiameterSide(2) > 0 Then sngModifiedTurnedZ += B.dblHubProjectionSide(2)

            Dim intNumberOfHoles As Short
            ' With zero holes the loop below runs 0 to -1, so nothing is drawn.
            intNumberOfHoles = B.Bushing.intNumberOfTapHoles(B.Mounting_Split_Taper_Bushing, B.Inch)
            Dim j1 As Short
            Dim Ang As Double
            Dim sinx, cosx As Double
            For j1 = 0 To intNumberOfHoles - 1
                ' VB's / divides as floating point, so the holes are spaced evenly. Three holes
                ' give 0, 2π/3 and 4π/3. The mate compensate angle then turns the whole pattern,
                ' and sinx and cosx go in as the X and Y offsets on the bolt circle.
                Ang = (j1 / intNumberOfHoles) * Math.PI * 2
                sinx = Math.Sin(Ang + myAP.sngMateCompensateAngle) * sngBoltCircleRadius
                cosx = Math.Cos(Ang + myAP.sngMateCompensateAngle) * sngBoltCircleRadius
                If intSides = 1 Then
                    ' On side 1 the hole starts at the mounting distance, and direction -intSides
                    ' points it into the part.
                    DrawTappedHoleRev2(g, penSL, -intSides, "Z", sngTapSize, sngTapDrill, sngTapDrillDepth, sngTapDepth, 2.059, sinx, cosx, B.dblMountingDistance, 0, _
                                       sngShaftAngle, dblXc, dblYc, 0, sngModifiedTurnedZ, 0, sngEW, sngNS, sngScale)
                    If B.Mounting_Split_Taper_Bushing >= Bushing.MountingStyle.B_Bushing_0_500_to_1_938_Bore Then
                        ' The screw head sits at the mounting distance plus the signed undercut
                        ' and flange thickness, so on side 2 it lands past the face on the other
                        ' side.
                        DrawHexScrew3dRev2(g, penSL, intSides, sngTapSize, dblFlangeThickness, dblFlangeThickness + dblUC, sinx, cosx, B.dblMountingDistance + dblUC + dblFlangeThickness, 0, _
                                       sngShaftAngle, dblXc, dblYc, 0, 0, myAP.sngMateCompensateAngle, sngEW, sngNS, B.Inch, sngScale)
                    End If
                Else
                    DrawTappedHoleRev2(g, penSL, -intSides, "Z", sngTapSize, sngTapDrill, sngTapDrillDepth, sngTapDepth, 2.059, sinx, cosx, B.dblApexToFace, 0, _
                                      sngShaftAngle, dblXc, dblYc, 0, sngModifiedTurnedZ, 0, sngEW, sngNS, sngScale)
                    If B.Mounting_Split_Taper_Bushing >= Bushing.MountingStyle.B_Bushing_0_500_to_1_938_Bore Then
                        DrawHexScrew3dRev2(g, penSL, intSides, sngTapSize, dblFlangeThickness, dblFlangeThickness + dblUC, sinx, cosx, B.dblApexToFace + dblUC + dblFlangeThickness, 0, _
                                       sngShaftAngle, dblXc, dblYc, 0, 0, myAP.sngMateCompensateAngle, sngEW, sngNS, B.Inch, sngScale)
                    End If
                End If
            Next j1
        End With
    End Sub

End Module
