' Draws a split taper bushing and the hub seat it fits into as a 3D wireframe on a Graphics
' surface. Diameters and axial offsets come from the late-bound component S and its Bushing
' lookups, and are passed to the shared DrawCircle3dRev2, DrawCylinderEdgesRev2, DrawLine3dRev2,
' DrawArc3dByCSERev2, DrawBoreRev2, DrawTappedHoleRev2 and DrawHexScrew3dRev2 routines. The
' bushing body is drawn first: the flange and undercut for flanged styles, then the tapered body
' and the shaft bore. The hub seat follows, then the tap holes with optional screws. A sign factor
' of plus or minus one mirrors the axial offsets so one path serves both mounting sides.
Partial Module DrawRoutines
#Region "Taper Bushing"

    Public Sub DrawTaperBushingRev2(ByVal g As Graphics, _
   ByVal S As Object, _
   ByVal myAP As AssyPosition, _
   ByVal Yadder As Double, _
   ByVal sngMateCompAngleRAD As Single, _
   ByVal sngShaftAngle As Single, _
   ByVal sngZX As Single, _
   ByVal sngZY As Single, _
   ByVal sngEW As Single, _
   ByVal sngNS As Single, _
   ByVal Scale As Single, _
   ByVal penSL As Pen)
        ' Bevel components are refused here with a message, so every later use of S in this
        ' routine is for a non-Bevel component.
        If TypeOf (S) Is Bevel Then
            MessageBox.Show("Public Sub DrawTaperBushing should be Public Sub DrawTaperBushingBevel")
            Exit Sub
        End If
        ' This sets the alpha of the caller's own Pen object to 120, so the change is still in
        ' effect after the routine returns.
        penSL.Color = Color.FromArgb(120, penSL.Color)


        Dim points() As PointF = Nothing
        Dim XPos As Double = myAP.dblX
        ' The Y coordinate is sign-flipped and then shifted by Yadder, while X and Z are taken
        ' unchanged from the assembly position.
        Dim YPos As Double = (-myAP.dblY) + Yadder
        Dim ZPos As Double = myAP.dblZ
        'private variables
        Dim dblCenterOfFlange As Double
        ' shortSide is +1 for the first side and -1 for the second. Lengths multiplied by it flip
        ' their axial direction, so the second side draws as a mirror image of the first.
        Dim shortSide As Short = 1
        ' The drawing scale is divided by S.inch, and this per-unit scale is what the circle,
        ' line, arc and bore helpers receive. The cylinder edge helper receives the raw Scale
        ' instead.
        Dim sngScaleInch As Single = Scale / S.inch
        If S.Mounting_Bushing_Side = HubBore.BushingSide.Bushing_on_2nd_Side Then
            shortSide = -1
        End If


        ' The undercut width, length and flange thickness are stored already signed by shortSide.
        ' Later expressions therefore add or subtract them without checking which side is in use.
        Dim dblUnderCutWidth As Double = S.Bushing.dblUnderCutWidth(S.Mounting_Split_Taper_Bushing, S.Inch) * shortSide


        Dim dblFillet As Double = S.Bushing.dblFillet(S.Mounting_Split_Taper_Bushing, S.Inch)
        Dim dblOD As Double = S.Bushing.dblOD(S.Mounting_Split_Taper_Bushing, S.Inch)
        Dim dblBushingBore As Double = S.Bushing.dblBushingBore(S.Mounting_Split_Taper_Bushing, S.Inch)
        ' The bore face is the bushing bore reduced by one fillet on each side, which gives the
        ' inner diameter of the undercut ring.
        Dim dblBoreFace As Double = dblBushingBore - dblFillet * 2
        Dim dblSmallEndRadius As Double = S.Bushing.dblSmallEnd(S.Mounting_Split_Taper_Bushing, S.Inch)
        Dim dblLength As Double = S.Bushing.dblLength(S.Mounting_Split_Taper_Bushing, S.Inch) * shortSide
        Dim dblFlange As Double = S.Bushing.dblFlangeThickness(S.Mounting_Split_Taper_Bushing, S.Inch) * shortSide

        Dim dblMidPlane As Double = S.dblMidPlane

        ' GetHashCode on the enum returns its underlying value, so value + 1 picks the index 1 or
        ' 2 side arrays. A hub diameter above 0.01 counts as a hub, and its projection is then
        ' added. Example on side 1: undercut 0.1, midplane 1.0, flange 0.5, projection 0.75 gives
        ' 0.1 + (1.0 + 0.5 + 0.75) = 2.35. The same numbers on side 2 give -0.1 - 2.25 = -2.35.
        If S.dblHubDiameterSide(S.Mounting_Bushing_Side.GetHashCode + 1) > 0.01 Then
            dblCenterOfFlange = dblUnderCutWidth + (shortSide * (dblMidPlane + S.Bushing.dblFlangeThickness(S.Mounting_Split_Taper_Bushing, S.Inch) + S.dblHubProjectionSide(S.Mounting_Bushing_Side.GetHashCode + 1)))
        Else
            dblCenterOfFlange = dblUnderCutWidth + (shortSide * (dblMidPlane + S.Bushing.dblFlangeThickness(S.Mounting_Split_Taper_Bushing, S.Inch)))

        End If


        ' The flange, its fillets and the undercut ring are drawn only for mounting styles at or
        ' above this enum value. Other styles draw only the taper and the bore.
        If S.Mounting_Split_Taper_Bushing >= Bushing.MountingStyle.B_Bushing_0_500_to_1_938_Bore Then
            ' The flange outline runs in four rings: the reduced diameter at the flange center,
            ' the full OD one fillet inward, the full OD one fillet before the flange thickness,
            ' and the reduced diameter at the far face. Each pair of rings is joined by edges.
            DrawCircle3dRev2(g, penSL, dblOD - dblFillet * 2, 0, 0, -dblCenterOfFlange, sngZX, sngZY, XPos, YPos, ZPos, sngMateCompAngleRAD, sngEW, sngNS, 60, sngScaleInch, 0.25, points)
            DrawCircle3dRev2(g, penSL, dblOD, 0, 0, -(dblCenterOfFlange - dblFillet * shortSide), sngZX, sngZY, XPos, YPos, ZPos, sngMateCompAngleRAD, sngEW, sngNS, 60, sngScaleInch, 0.25, points)
            DrawCylinderEdgesRev2(g, penSL, "Z", dblOD - dblFillet * 2, 0, 0, -dblCenterOfFlange, dblOD, 0, 0, -(dblCenterOfFlange - dblFillet * shortSide), XPos, YPos, ZPos, sngShaftAngle, sngMateCompAngleRAD, sngEW, sngNS, Scale)

            DrawCircle3dRev2(g, penSL, dblOD, 0, 0, -(dblCenterOfFlange - dblFlange + dblFillet * shortSide), sngZX, sngZY, XPos, YPos, ZPos, sngMateCompAngleRAD, sngEW, sngNS, 60, sngScaleInch, 0.25, points)
            DrawCylinderEdgesRev2(g, penSL, "Z", dblOD, 0, 0, -(dblCenterOfFlange - dblFillet * shortSide), dblOD, 0, 0, -(dblCenterOfFlange - dblFlange + dblFillet * shortSide), XPos, YPos, ZPos, sngShaftAngle, sngMateCompAngleRAD, sngEW, sngNS, Scale)

            DrawCircle3dRev2(g, penSL, dblOD - dblFillet * 2, 0, 0, -(dblCenterOfFlange - dblFlange), sngZX, sngZY, XPos, YPos, ZPos, sngMateCompAngleRAD, sngEW, sngNS, 60, sngScaleInch, 0.25, points)

            DrawCylinderEdgesRev2(g, penSL, "Z", dblOD, 0, 0, -(dblCenterOfFlange - dblFlange + dblFillet * shortSide), dblOD - dblFillet * 2, 0, 0, -(dblCenterOfFlange - dblFlange), XPos, YPos, ZPos, sngShaftAngle, sngMateCompAngleRAD, sngEW, sngNS, Scale)

            ' The undercut ring spans from the flange's far face for the signed undercut width,
            ' drawn at the bore-face diameter.
            DrawCircle3dRev2(g, penSL, dblBoreFace, 0, 0, -(dblCenterOfFlange - dblFlange), sngZX, sngZY, XPos, YPos, ZPos, sngMateCompAngleRAD, sngEW, sngNS, 60, sngScaleInch, 0.25, points)
            DrawCircle3dRev2(g, penSL, dblBoreFace, 0, 0, -(dblCenterOfFlange - dblFlange - dblUnderCutWidth), sngZX, sngZY, XPos, YPos, ZPos, sngMateCompAngleRAD, sngEW, sngNS, 60, sngScaleInch, 0.25, points)
            DrawCylinderEdgesRev2(g, penSL, "Z", dblBoreFace, 0, 0, -(dblCenterOfFlange - dblFlange), dblBoreFace, 0, 0, -(dblCenterOfFlange - dblFlange - dblUnderCutWidth), XPos, YPos, ZPos, sngShaftAngle, sngMateCompAngleRAD, sngEW, sngNS, Scale)
        End If

        ' The taper runs from the bushing bore diameter at the end of the undercut to the
        ' small-end value at the signed bushing length.
        DrawCircle3dRev2(g, penSL, dblBushingBore, 0, 0, -(dblCenterOfFlange - dblFlange - dblUnderCutWidth), sngZX, sngZY, XPos, YPos, ZPos, sngMateCompAngleRAD, sngEW, sngNS, 60, sngScaleInch, 0.25, points)
        DrawCircle3dRev2(g, penSL, dblSmallEndRadius, 0, 0, -(dblCenterOfFlange - dblLength), sngZX, sngZY, XPos, YPos, ZPos, sngMateCompAngleRAD, sngEW, sngNS, 60, sngScaleInch, 0.25, points)

        DrawCylinderEdgesRev2(g, penSL, "Z", dblBushingBore, 0, 0, -(dblCenterOfFlange - dblFlange - dblUnderCutWidth), dblSmallEndRadius, 0, 0, -(dblCenterOfFlange - dblLength), XPos, YPos, ZPos, sngShaftAngle, sngMateCompAngleRAD, sngEW, sngNS, Scale)

        ' The shaft bore with its keyway is drawn through the bushing. On the first side the start
        ' and extent are built from midplane, flange and undercut added together. The second side
        ' uses the mirrored expressions, because those lengths are already negative there.
        If shortSide = 1 Then

            DrawBoreRev2(g, penSL, "Z"c, S.dblBore(S), S.dblBoreChamfer, -(dblMidPlane + dblFlange + dblUnderCutWidth), dblLength - (dblMidPlane + dblFlange + dblUnderCutWidth), S.Keyway, S.dblKeyWidth(S.Keyway, S.dblBore(S), S.Inch), S.dblKeyHeight(S.Keyway, S.dblBore(S), S.Inch), myAP.sngMateCompensateAngle, 0, 0, 0, sngZX, sngZY, XPos, YPos, ZPos, sngShaftAngle, sngMateCompAngleRAD, sngEW, sngNS, sngScaleInch)

        Else
            DrawBoreRev2(g, penSL, "Z"c, S.dblBore(S), S.dblBoreChamfer, -(-dblLength - (dblMidPlane - dblFlange - dblUnderCutWidth)), dblMidPlane - dblFlange - dblUnderCutWidth, S.Keyway, S.dblKeyWidth(S.Keyway, S.dblBore(S), S.Inch), S.dblKeyHeight(S.Keyway, S.dblBore(S), S.Inch), myAP.sngMateCompensateAngle, 0, 0, 0, sngZX, sngZY, XPos, YPos, ZPos, sngShaftAngle, sngMateCompAngleRAD, sngEW, sngNS, sngScaleInch)

        End If

        ' From this point on, the fillet used for the hub seat is the component's bore chamfer
        ' rather than the bushing fillet.
        dblFillet = S.dblBoreChamfer

        ' The axial distance is the full hub length: twice the midplane plus each projecting hub.
        ' For example, midplane 1.0 with only side 1 projecting 0.75 gives 2.75.
        Dim dblAxialDistance As Double

        If TypeOf (S) Is Bevel Then
            With DirectCast(S, Bevel)
                dblAxialDistance = (.dblMountingDistance - .dblApexToFace)
            End With
        Else
            dblAxialDistance = (S.dblMidPlane * 2)
            If S.dblHubDiameterSide(1) > 0.01 Then
                dblAxialDistance += S.dblHubProjectionSide(1)
            End If
            If S.dblHubDiameterSide(2) > 0.01 Then
                dblAxialDistance += S.dblHubProjectionSide(2)
            End If
        End If

        ' The two shaded hub bore diameters are sorted with GreaterValue and LesserValue, so the
        ' order in which the lookup returns them does not matter.
        Dim dblKeywayEndBore As Double = S.Bushing.dblHubBoreDiaShaded(1, S)
        Dim dblHubKeywayWidth As Double = S.Bushing.dblHubBoreDiaShaded(2, S)
        Dim dblHubKeywaySideDia As Double = Formulas.GreaterValue(dblKeywayEndBore, dblHubKeywayWidth)
        Dim dblHubKeywaySideBoreSm As Double = Formulas.LesserValue(dblKeywayEndBore, dblHubKeywayWidth)
        Dim dblSmallEndDia As Double = S.Bushing.dblSmallEndDia(S)
        ' The hub length is signed like the other axial values, so subtracting it from the flange
        ' center reaches the opposite hub face on either side.
        dblAxialDistance = dblAxialDistance * shortSide
        ' The flange center is recomputed as the hub face on the bushing side, this time without
        ' flange thickness or undercut, because the hub seat geometry starts at the hub face.
        If S.dblHubDiameterSide(S.Mounting_Bushing_Side.GetHashCode + 1) > 0.01 Then
            dblCenterOfFlange = shortSide * (S.dblMidPlane + S.dblHubProjectionSide(S.Mounting_Bushing_Side.GetHashCode + 1))
        Else
            dblCenterOfFlange = shortSide * S.dblMidPlane
        End If
        Dim dx1() As Double
        Dim dz1() As Double
        Dim points2(), points1() As Double

        ' A positive sK draws the seat as a slotted outline of width sW. Otherwise it is drawn as
        ' three plain circles.
        If S.Bushing.sK(S.Mounting_Split_Taper_Bushing, S.Inch) > 0 Then
            ReDim points1(6)
            ReDim points2(6)
            ReDim dx1(12)
            ReDim dz1(12)

            Dim sK As Double = S.Bushing.sK(S.Mounting_Split_Taper_Bushing, S.Inch)
            Dim sW As Double = S.Bushing.sW(S.Mounting_Split_Taper_Bushing, S.Inch)
            Dim s2 As Double = sW / 2
            Dim s1 As Double = -sW / 2
            'inside points
            points1(1) = Math.Sqrt((dblHubKeywaySideDia ^ 2) - (sW ^ 2)) / 2
            points1(2) = Math.Sqrt((dblBushingBore ^ 2) - (sW ^ 2)) / 2
            points1(3) = Math.Sqrt((dblSmallEndDia ^ 2) - (sW ^ 2)) / 2
            points1(4) = Math.Sqrt((dblHubKeywaySideBoreSm ^ 2) - (sW ^ 2)) / 2

            ' The last two vertices sit at radius sK, which closes the six-vertex profile along
            ' the slot.
            points1(5) = sK
            points1(6) = sK
            'inside points
            points2(1) = Math.Abs(dblAxialDistance / 2)
            points2(2) = points2(1) - dblFillet
            points2(3) = points2(2)

            points2(4) = -points2(2)
            points2(5) = -points2(2)
            points2(6) = points2(1)

            ' The stored angle in degrees is taken from 90 and converted to radians. For example,
            ' 30 becomes 60°, or about 1.047 rad.
            Dim sngTapStartAngle As Double = (90 - S.Bushing.sngTapStartAngle(S.Mounting_Split_Taper_Bushing)) * (Math.PI / 180)
            Dim i As Short
            ' Each (radius, +sW/2) pair is rotated by that angle with the standard 2D rotation,
            ' giving one edge of the slot in the X–Z plane.
            For i = 1 To 6
                dx1(i) = (points1(i) * (Math.Cos(sngTapStartAngle))) - (s2 * (Math.Sin(sngTapStartAngle)))
                dz1(i) = (points1(i) * (Math.Sin(sngTapStartAngle))) + (s2 * (Math.Cos(sngTapStartAngle)))
            Next

            ' Five segments join consecutive vertices, and the line after the loop closes the
            ' outline from vertex 6 back to vertex 1.
            For i = 1 To 5
                DrawLine3dRev2(g, penSL, dx1(i), dz1(i), points2(i), dx1(i + 1), dz1(i + 1), points2(i + 1), sngZX, sngZY, XPos, YPos, ZPos, sngEW, sngNS, myAP.sngMateCompensateAngle, sngScaleInch, 1)
            Next


            DrawLine3dRev2(g, penSL, dx1(6), dz1(6), points2(6), dx1(1), dz1(1), points2(1), sngZX, sngZY, XPos, YPos, ZPos, sngEW, sngNS, myAP.sngMateCompensateAngle, sngScaleInch, 1)

            ' The same rotation at -sW/2 fills indices 7 to 12, which form the opposite edge of
            ' the slot.
            For i = 1 To 6
                dx1(i + 6) = (points1(i) * (Math.Cos(sngTapStartAngle))) - (s1 * (Math.Sin(sngTapStartAngle)))
                dz1(i + 6) = (points1(i) * (Math.Sin(sngTapStartAngle))) + (s1 * (Math.Cos(sngTapStartAngle)))
            Next

            For i = 1 To 5
                DrawLine3dRev2(g, penSL, dx1(i + 6), dz1(i + 6), points2(i), dx1(i + 7), dz1(i + 7), points2(i + 1), sngZX, sngZY, XPos, YPos, ZPos, sngEW, sngNS, myAP.sngMateCompensateAngle, sngScaleInch, 1)
            Next

            DrawLine3dRev2(g, penSL, dx1(12), dz1(12), points2(6), dx1(7), dz1(7), points2(1), sngZX, sngZY, XPos, YPos, ZPos, sngEW, sngNS, myAP.sngMateCompensateAngle, sngScaleInch, 1)

            ' These two lines cross the slot width at the sK radius and join the two outlines
            ' there.
            DrawLine3dRev2(g, penSL, dx1(5), dz1(5), points2(1), dx1(11), dz1(11), points2(1), sngZX, sngZY, XPos, YPos, ZPos, sngEW, sngNS, myAP.sngMateCompensateAngle, sngScaleInch, 1)
            DrawLine3dRev2(g, penSL, dx1(6), dz1(6), points2(5), dx1(12), dz1(12), points2(5), sngZX, sngZY, XPos, YPos, ZPos, sngEW, sngNS, myAP.sngMateCompensateAngle, sngScaleInch, 1)

            ' For vertices 1 to 4, which lie on bore circles, arcs centered on the axis join the
            ' matching points of the two outlines. Each arc is placed at its own axial offset
            ' added to ZPos.
            For i = 1 To 4
                DrawArc3dByCSERev2(g, penSL, "Z", dx1(i), dz1(i), dx1(i + 6), dz1(i + 6), 0, 0, 0, 0, XPos, YPos, ZPos + points2(i), myAP.sngMateCompensateAngle, sngEW, sngNS, 60, sngScaleInch, 1)
            Next
        Else

            ' Without a slot, the seat is drawn as the larger hub bore at the hub face, the
            ' bushing bore one chamfer inward, and the small end one chamfer short of the opposite
            ' face.
            DrawCircle3dRev2(g, penSL, dblHubKeywaySideDia, 0, 0, -dblCenterOfFlange, sngZX, sngZY, XPos, YPos, ZPos, sngMateCompAngleRAD, sngEW, sngNS, 60, sngScaleInch, 0.25, points)

            DrawCircle3dRev2(g, penSL, dblBushingBore, 0, 0, -(dblCenterOfFlange - dblFillet * shortSide), sngZX, sngZY, XPos, YPos, ZPos, sngMateCompAngleRAD, sngEW, sngNS, 60, sngScaleInch, 0.25, points)

            DrawCircle3dRev2(g, penSL, dblSmallEndDia, 0, 0, -(dblCenterOfFlange - dblAxialDistance + dblFillet * shortSide), sngZX, sngZY, XPos, YPos, ZPos, sngMateCompAngleRAD, sngEW, sngNS, 60, sngScaleInch, 0.25, points)

        End If

        ' These edges are drawn in both branches: the entry chamfer, the exit chamfer, and the
        ' taper joining the small end to the bushing bore.
        DrawCylinderEdgesRev2(g, penSL, "Z", dblHubKeywaySideDia, 0, 0, -dblCenterOfFlange, dblBushingBore, 0, 0, -(dblCenterOfFlange - dblFillet * shortSide), XPos, YPos, ZPos, sngShaftAngle, sngMateCompAngleRAD, sngEW, sngNS, Scale)

        DrawCylinderEdgesRev2(g, penSL, "Z", dblHubKeywaySideBoreSm, 0, 0, -(dblCenterOfFlange - dblAxialDistance), dblSmallEndDia, 0, 0, -(dblCenterOfFlange - dblAxialDistance + dblFillet * shortSide), XPos, YPos, ZPos, sngShaftAngle, sngMateCompAngleRAD, sngEW, sngNS, Scale)

        DrawCylinderEdgesRev2(g, penSL, "Z", dblSmallEndDia, 0, 0, -(dblCenterOfFlange - dblAxialDistance + dblFillet * shortSide), dblBushingBore, 0, 0, -(dblCenterOfFlange - dblFillet * shortSide), XPos, YPos, ZPos, sngShaftAngle, sngMateCompAngleRAD, sngEW, sngNS, Scale)

        Dim sngBushingTapSize As Single = S.Bushing.sngBushingTapSize(S.Mounting_Split_Taper_Bushing, S.Inch)
        Dim sngTapDepth As Single = S.Bushing.sngTapDepth(sngBushingTapSize)
        Dim sngTapDrillSize As Single = S.Bushing.sngTapDrillSize(sngBushingTapSize, S.Inch)
        Dim sngTapDrillDepth As Single = S.Bushing.sngTapDrillDepth(sngBushingTapSize)
        ' The bolt circle value is halved to give the radius that the holes are placed on.
        Dim sngBCD As Single = S.Bushing.sngBoltCircle(S.Mounting_Split_Taper_Bushing, S.Inch) / 2
        Dim dblZ As Single = S.dblMidPlane * 2
        If S.dblHubDiameterSide(1) > 0 Then
            dblZ = dblZ + S.dblHubProjectionSide(1)
        End If
        If S.dblHubDiameterSide(2) > 0 Then
            dblZ = dblZ + S.dblHubProjectionSide(2)
        End If
        Dim intNumberOfTapHoles As Short = S.Bushing.intNumberOfTapHoles(S.Mounting_Split_Taper_Bushing, S.Inch)
        Dim x As Short
        Dim dblX, dblY As Double

        ' The holes are spaced evenly around the circle and shifted by the mate compensation
        ' angle, with sine giving X and cosine giving Y. With 3 holes the angles are 0°, 120° and
        ' 240°, and the first hole sits at (0, radius) when the shift is 0. A hole count of 0
        ' draws nothing.
        For x = 0 To intNumberOfTapHoles - 1
            Dim dblAngle As Double = (x) / intNumberOfTapHoles * Math.PI * 2
            dblX = Math.Sin(dblAngle + myAP.sngMateCompensateAngle) * sngBCD
            dblY = Math.Cos(dblAngle + myAP.sngMateCompensateAngle) * sngBCD
            ' The tapped hole receives shortSide, so it points into the hub from whichever side
            ' carries the bushing.
            DrawTappedHoleRev2(g, penSL, shortSide, "Z", _
                   sngBushingTapSize, _
                   sngTapDrillSize, _
                   sngTapDrillDepth, _
                   sngTapDepth, _
                   1.059 + 1, _
                   dblX, dblY, -dblCenterOfFlange, 0, 0, XPos, YPos, ZPos, dblZ, 0, sngEW, sngNS, sngScaleInch)
            ' Screws are drawn only for the flanged styles, facing the opposite direction
            ' (-shortSide) and starting beyond the flange and undercut.
            If S.Mounting_Split_Taper_Bushing >= Bushing.MountingStyle.B_Bushing_0_500_to_1_938_Bore Then
                DrawHexScrew3dRev2(g, penSL, -shortSide, sngBushingTapSize, dblFlange, dblFlange + dblUnderCutWidth, dblX, dblY, -(dblCenterOfFlange + dblUnderCutWidth + dblFlange), 0, sngShaftAngle, XPos, YPos, ZPos, 0, myAP.sngMateCompensateAngle, sngEW, sngNS, S.inch, sngScaleInch)
            End If

        Next

    End Sub

#End Region

End Module
