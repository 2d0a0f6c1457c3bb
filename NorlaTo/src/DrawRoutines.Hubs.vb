' Draws a gear's hubs, bore or taper bushing, set screws and pitch axis line in a projected 3D
' view, choosing coordinates by gear kind (worm set, bevel, or any other gear). DrawHub is the
' entry point. It calls DrawHubRevolveRev2 or DrawHubRevolveBevels for each hub side, then
' DrawBoreRev2 once for the bore, then the set-screw and bushing routines, and finally a dash-dot
' pitch line with a center mark. DrawHubRevolveRev2 only mirrors side-1 hubs toward -Z and hands
' off to DrawHubRevolveBevels, which draws every hub as circles joined by cylinder edges, with an
' optional fillet step at the base.
Imports System.Drawing.Drawing2D
Imports System.Math

Partial Module DrawRoutines
    ''' <summary>
    ''' Splines return at once, so nothing is drawn for them. For every other kind, hubs are drawn
    ''' first, then the bore or bushing, then the pitch line. All lengths come from objCom and are
    ''' scaled by dblScale.
    ''' </summary>
    Public Sub DrawHub(ByVal g As Graphics,
                        ByVal objCom As Object,
                        ByVal myAP As AssyPosition,
                        ByVal Yadder As Double,
                        ByVal MateAngle As Single,
                        ByVal BevelShaftAngle As Single,
                        ByVal sngEW As Single, ByVal sngNS As Single, ByVal myScale As Single,
                        ByVal penSL As Pen,
                        ByVal intWorm As Int16)

        'If a keyway occurs, it may not draw
        'properly, so it is set to not do anything in this case.

        If TypeOf objCom Is SplineInternal Then Exit Sub
        If TypeOf objCom Is SplineExternal Then Exit Sub
        'Common variables
        Dim dblEast As Single
        dblEast = objCom.inch
        ' dblWest (negated dblY) and dblNorth (dblZ) are the projection center for bevel and
        ' ordinary gears. Worm calls use the reordered triple (-dblNorth, dblWest, dblX) instead.
        Dim dblWest As Double
        dblWest = -myAP.dblY
        Dim dblNorth As Double
        dblNorth = myAP.dblZ
        Dim dblScale As Single
        ' The caller's scale is divided by the component's inch value before it reaches any
        ' drawing call. For example, myScale 50 with inch 25.4 gives about 1.97.
        dblScale = myScale / objCom.inch

        ' A hub side is drawn only when both its diameter and projection are nonzero. A zero in
        ' either one means that side has no hub. Both tests always run because VB's And does not
        ' short-circuit.
        If objCom.dblHubDiameterSide(1) <> 0 And objCom.dblHubProjectionSide(1) <> 0 Then
            ' Worm hubs are offset in Y by the center distance, with their base at the mid plane.
            ' The center axes are reordered so the worm shaft runs along the other drawing axis.
            If TypeOf objCom Is WormGearSet Then
                Dim myWorm As WormGearSet = CType(objCom, WormGearSet)
                DrawHubRevolveRev2(g, penSL, objCom, myAP,
                    0, myWorm.dblCenterDistance, myWorm.dblMidPlane,
                    0, 0,
                    -dblNorth, dblWest, myAP.dblX,
                    myWorm.dblHubDiameterSide(1), myWorm.dblHubProjectionSide(1), myWorm.dblHubFilletSide(1),
                    True,
                    myAP.sngMateAngle, sngEW, sngNS, dblScale)
            ElseIf TypeOf objCom Is Bevel Then
                With CType(objCom, Bevel)
                    ' The bevel hub goes straight to DrawHubRevolveBevels with a positive length.
                    ' Its base sits at ApextoBack minus the projection, so the hub ends at the
                    ' back face. For example, ApextoBack 2.0 with projection 0.5 spans 1.5 to 2.0.
                    DrawHubRevolveBevels(g, penSL, objCom, myAP,
                        0, 0, CType(.dblApextoBack - objCom.dblHubProjectionSide(1), Double),
                        0, 0,
                        myAP.dblX, dblWest, dblNorth,
                        objCom.dblHubDiameterSide(1), objCom.dblHubProjectionSide(1), objCom.dblHubFilletSide(1),
                        True,
                        CType(myAP.dblBevelShaftAngle, Single), MateAngle, sngEW, sngNS, dblScale)
                End With
            Else
                ' Ordinary gears pass the mid plane as Z with blnSide1 True, so DrawHubRevolveRev2
                ' mirrors the hub to the -Z side of the face.
                DrawHubRevolveRev2(g, penSL, objCom, myAP,
                        0, 0, objCom.dblMidPlane,
                        0, 0,
                        myAP.dblX, dblWest, dblNorth,
                        objCom.dblHubDiameterSide(1), objCom.dblHubProjectionSide(1), objCom.dblHubFilletSide(1),
                        True,
                        myAP.sngMateAngle, sngEW, sngNS, dblScale)
            End If
        End If

        ' Side 2 uses the same zero test and the same coordinates as side 1. blnSide1 is False, so
        ' the hub grows toward +Z from the mid plane.
        If objCom.dblHubDiameterSide(2) <> 0 And objCom.dblHubProjectionSide(2) <> 0 Then
            If TypeOf objCom Is WormGearSet Then
                Dim myWorm As WormGearSet = CType(objCom, WormGearSet)
                DrawHubRevolveRev2(g, penSL, objCom, myAP,
                    0, myWorm.dblCenterDistance, myWorm.dblMidPlane,
                    0, 0,
                    -dblNorth, dblWest, myAP.dblX,
                    myWorm.dblHubDiameterSide(2), myWorm.dblHubProjectionSide(2), myWorm.dblHubFilletSide(2),
                    False,
                    myAP.sngMateAngle, sngEW, sngNS, dblScale)
            ElseIf TypeOf objCom Is Bevel Then

            Else
                DrawHubRevolveRev2(g, penSL, objCom, myAP,
                    0, 0, objCom.dblMidPlane,
                    0, 0,
                    myAP.dblX, dblWest, dblNorth,
                    objCom.dblHubDiameterSide(2), objCom.dblHubProjectionSide(2), objCom.dblHubFilletSide(2),
                    False,
                    myAP.sngMateAngle, sngEW, sngNS, dblScale)
            End If
        End If


        Dim sngOnToothCenter As Single
        sngOnToothCenter = 0
        ' With the keyway on a tooth center, the keyway angle is shifted by PI divided by the
        ' tooth count, which is half the angular tooth pitch in radians. For example, 20 teeth
        ' gives about 0.157.
        If objCom.Keyway_Position = KeywayPos.On_Tooth_Center Then
            sngOnToothCenter = CType(PI / objCom.intNumberOfTeeth(), Single)
        End If

        ' The bore is drawn here only for gears with no split taper bushing mounting.
        ' Bushing-mounted gears go to the bushing routines in the Else branch instead.
        If objCom.Mounting_Split_Taper_Bushing = Bushing.MountingStyle.None Then
            If objCom.dblBore(objCom) > 0 Then
                ' The bore length depends on which hubs exist. Both hubs, side 1 only, side 2
                ' only, and neither each set different start and end points along the axis.
                If (objCom.dblHubDiameterSide(1) <> 0 And objCom.dblHubProjectionSide(1) <> 0 And
                        objCom.dblHubDiameterSide(2) <> 0 And objCom.dblHubProjectionSide(2) <> 0) Then
                    If TypeOf objCom Is WormGearSet Then
                        ' With both hubs on a worm set, the bore runs from -(mid + projection 1)
                        ' to mid + projection 2. Here Yadder is added to the west coordinate of
                        ' the center.
                        DrawBoreRev2(g, penSL, "X"c, objCom.dblBore(objCom), objCom.dblBoreChamfer,
                      -(objCom.dblMidPlane + objCom.dblHubProjectionSide(1)), objCom.dblMidPlane + objCom.dblHubProjectionSide(2),
                      objCom.Keyway, objCom.dblKeyWidth(objCom.Keyway(), objCom.dblBore(objCom), objCom.Inch), objCom.dblKeyHeight(objCom.Keyway(), objCom.dblBore(objCom), objCom.Inch),
                      myAP.sngMateCompensateAngle + sngOnToothCenter, 0, 0, 0,
                        0, 0,
                        myAP.dblX, Yadder + dblWest, myAP.dblZ,
                        CType(myAP.dblBevelShaftAngle, Single), myAP.sngMateCompensateAngle + sngOnToothCenter, sngEW, sngNS, dblScale)
                    ElseIf TypeOf objCom Is Bevel Then
                        With CType(objCom, Bevel)
                            ' Webs that round to zero at four decimals count as no web, and the
                            ' bore then starts at the apex-to-face distance. Otherwise it starts
                            ' at the web. In both cases it ends at the apex-to-back distance.
                            If Math.Round(objCom.dblWeb, 4) = 0 Then
                                DrawBoreRev2(g, penSL, "X"c, .dblBore(objCom), .dblBoreChamfer,
                            .dblApexToFace, .dblApextoBack,
                            .Keyway, .dblKeyWidth(objCom.Keyway, .dblBore(objCom), .Inch), .dblKeyHeight(.Keyway, .dblBore(objCom), .Inch),
                            myAP.sngMateCompensateAngle + sngOnToothCenter, 0, 0, 0,
                            0, 0,
                            myAP.dblX, dblWest, myAP.dblZ,
                            CType(myAP.dblBevelShaftAngle, Single),
                            myAP.sngMateCompensateAngle + sngOnToothCenter, sngEW, sngNS, dblScale)
                            Else
                                DrawBoreRev2(g, penSL, "X"c, .dblBore(objCom), .dblBoreChamfer,
                        .dblApexToWeb, .dblApextoBack,
                        .Keyway, .dblKeyWidth(.Keyway, .dblBore(objCom), .Inch), .dblKeyHeight(.Keyway, .dblBore(objCom), .Inch),
                        myAP.sngMateCompensateAngle + sngOnToothCenter, 0, 0, 0,
                        0, 0,
                        myAP.dblX, dblWest, myAP.dblZ,
                        CType(myAP.dblBevelShaftAngle, Single),
                        myAP.sngMateCompensateAngle + sngOnToothCenter, sngEW, sngNS, dblScale)
                            End If
                        End With
                    Else
                        With objCom
                            ' For other gears with both hubs, the bore spans the full width plus
                            ' both projections. For example, mid 0.5, projection 1 of 1.0 and
                            ' projection 2 of 0.75 give -1.5 to 1.25.
                            DrawBoreRev2(g, penSL, "X"c, objCom.dblBore(objCom), .dblBoreChamfer,
                              -(.dblMidPlane + .dblHubProjectionSide(1)), objCom.dblMidPlane + objCom.dblHubProjectionSide(2),
                              .Keyway, .dblKeyWidth(.Keyway, .dblBore(objCom), objCom.Inch), .dblKeyHeight(.Keyway, .dblBore(objCom), .Inch),
                              myAP.sngMateCompensateAngle + sngOnToothCenter, 0, 0, 0,
                                0, 0,
                                myAP.dblX, dblWest, myAP.dblZ,
                                CType(myAP.dblBevelShaftAngle, Single), myAP.sngMateCompensateAngle + sngOnToothCenter, sngEW, sngNS, dblScale)
                        End With
                    End If
                ElseIf objCom.dblHubDiameterSide(1) <> 0 And objCom.dblHubProjectionSide(1) <> 0 Then
                    ' With only side 1's hub, bevels keep the face-or-web start but negate the
                    ' shaft angle passed to DrawBoreRev2.
                    If TypeOf objCom Is Bevel Then
                        With CType(objCom, Bevel)
                            If Math.Round(objCom.dblWeb, 4) = 0 Then
                                DrawBoreRev2(g, penSL, "X"c, objCom.dblBore(objCom), objCom.dblBoreChamfer,
                          .dblApexToFace, .dblApextoBack,
                          objCom.Keyway, objCom.dblKeyWidth(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch), objCom.dblKeyHeight(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch),
                          myAP.sngMateCompensateAngle + sngOnToothCenter, 0, 0, 0, 0, 0,
                          myAP.dblX, dblWest, myAP.dblZ,
                          CType(-myAP.dblBevelShaftAngle, Single),
                          myAP.sngMateCompensateAngle + sngOnToothCenter, sngEW, sngNS, dblScale)
                            Else
                                DrawBoreRev2(g, penSL, "X"c, objCom.dblBore(objCom), objCom.dblBoreChamfer,
                          .dblApexToWeb, .dblApextoBack,
                          objCom.Keyway, objCom.dblKeyWidth(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch), objCom.dblKeyHeight(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch),
                          myAP.sngMateCompensateAngle + sngOnToothCenter, 0, 0, 0, 0, 0,
                          myAP.dblX, dblWest, myAP.dblZ,
                          CType(-myAP.dblBevelShaftAngle, Single),
                          myAP.sngMateCompensateAngle + sngOnToothCenter, sngEW, sngNS, dblScale)
                            End If
                        End With
                    ElseIf TypeOf objCom Is WormGearSet Then
                        If intWorm = 1 Then
                            MateAngle = CType((objCom.intThreads() / objCom.intNumberOfTeeth()) * MateAngle, Single)
                        End If
                        Dim sng As Single
                        ' The worm bore rotation is the mate compensation angle scaled by threads
                        ' over teeth. For example, 2 threads, 40 teeth and a compensation of 10
                        ' give 0.5. The code then negates it and adds the on-tooth offset. Yadder
                        ' is passed among the offset arguments.
                        sng = CType((objCom.intThreads() / objCom.intNumberOfTeeth()) * myAP.sngMateCompensateAngle, Single)

                        ' The worm bore with only side 1's hub runs from -(mid + projection 1) to
                        ' the mid plane, in the same reordered axes as the worm hub.
                        DrawBoreRev2(g, penSL, "X"c, objCom.dblBore(objCom), objCom.dblBoreChamfer,
                                -(objCom.dblMidPlane + objCom.dblHubProjectionSide(1)), objCom.dblMidPlane,
                                objCom.Keyway, objCom.dblKeyWidth(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch), objCom.dblKeyHeight(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch),
                                -sng + sngOnToothCenter, 0, Yadder, 0, 0, 0,
                                -myAP.dblZ, dblWest, myAP.dblX,
                                CType(myAP.dblBevelShaftAngle, Single), -sng + sngOnToothCenter, sngEW, sngNS, dblScale)
                    Else
                        With objCom
                            ' For other gears with only side 1's hub, the bore runs from the hub
                            ' end at -(mid + projection 1) to the mid plane.
                            DrawBoreRev2(g, penSL, "X"c, objCom.dblBore(objCom), .dblBoreChamfer,
                              -(.dblMidPlane + .dblHubProjectionSide(1)), .dblMidPlane,
                              .Keyway, .dblKeyWidth(.Keyway, .dblBore(objCom), objCom.Inch), .dblKeyHeight(.Keyway, .dblBore(objCom), .Inch),
                              myAP.sngMateCompensateAngle + sngOnToothCenter, 0, 0, 0,
                                0, 0,
                                myAP.dblX, dblWest, myAP.dblZ,
                                CType(myAP.dblBevelShaftAngle, Single),
                                myAP.sngMateCompensateAngle + sngOnToothCenter, sngEW, sngNS, dblScale)
                        End With
                    End If
                ElseIf (objCom.dblHubDiameterSide(2) <> 0 And objCom.dblHubProjectionSide(2) <> 0) Then
                    If TypeOf objCom Is WormGearSet Then
                        If intWorm = 1 Then
                            MateAngle = CType((objCom.intThreads() / objCom.intNumberOfTeeth()) * MateAngle, Single)
                        End If
                        Dim sng As Single
                        sng = CType((objCom.intThreads() / objCom.intNumberOfTeeth()) * myAP.sngMateCompensateAngle, Single)
                        ' The worm bore with only side 2's hub runs from -mid to mid + projection
                        ' 2, with the same thread-ratio rotation as the side-1 case.
                        DrawBoreRev2(g, penSL, "X"c, objCom.dblBore(objCom), objCom.dblBoreChamfer,
                              -objCom.dblMidPlane, objCom.dblMidPlane + objCom.dblHubProjectionSide(2),
                              objCom.Keyway, objCom.dblKeyWidth(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch), objCom.dblKeyHeight(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch),
                              -sng + sngOnToothCenter, 0, Yadder, 0, 0, 0,
                              -myAP.dblZ, dblWest, myAP.dblX,
                              CType(myAP.dblBevelShaftAngle, Single),
                              -sng + sngOnToothCenter, sngEW, sngNS, dblScale)
                    Else
                        With objCom
                            ' For other gears with only side 2's hub, the bore is given from mid +
                            ' projection 2 back to -mid.
                            DrawBoreRev2(g, penSL, "X"c, objCom.dblBore(objCom), .dblBoreChamfer,
                              .dblMidPlane + .dblHubProjectionSide(2),
                              -.dblMidPlane, .Keyway, .dblKeyWidth(.Keyway, .dblBore(objCom), objCom.Inch), .dblKeyHeight(.Keyway, .dblBore(objCom), .Inch),
                              myAP.sngMateCompensateAngle + sngOnToothCenter, 0, 0, 0,
                                0, 0,
                                myAP.dblX, dblWest, myAP.dblZ,
                                CType(myAP.dblBevelShaftAngle, Single),
                              myAP.sngMateCompensateAngle + sngOnToothCenter, sngEW, sngNS, dblScale)
                        End With
                    End If
                Else
                    If TypeOf objCom Is Bevel Then
                        Dim myBevel As Bevel = CType(objCom, Bevel)
                        If Math.Round(objCom.dblWeb, 4) = 0 Then
                            ' For a bevel with neither hub tested above, the bore ends at mid +
                            ' projection 2. The start again depends on whether the web rounds to
                            ' zero.
                            DrawBoreRev2(g, penSL, "X"c, objCom.dblBore(objCom), objCom.dblBoreChamfer,
                             myBevel.dblApexToFace, CType(myBevel.dblMidPlane + myBevel.dblHubProjectionSide(2), Single),
                             objCom.Keyway, objCom.dblKeyWidth(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch), objCom.dblKeyHeight(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch),
                             myAP.sngMateCompensateAngle + sngOnToothCenter, 0, 0, 0, 0, 0,
                            myAP.dblX, dblWest, myAP.dblZ,
                             CType(-myAP.dblBevelShaftAngle, Single),
                             myAP.sngMateCompensateAngle + sngOnToothCenter, sngEW, sngNS, dblScale)
                        Else
                            DrawBoreRev2(g, penSL, "X"c, objCom.dblBore(objCom), objCom.dblBoreChamfer,
                             objCom.dblApexToWeb, objCom.dblMidPlane + objCom.dblHubProjectionSide(2),
                             objCom.Keyway, objCom.dblKeyWidth(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch), objCom.dblKeyHeight(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch),
                             myAP.sngMateCompensateAngle + sngOnToothCenter, 0, 0, 0, 0, 0,
                            myAP.dblX, dblWest, dblNorth,
                             CType(-myAP.dblBevelShaftAngle, Single),
                             myAP.sngMateCompensateAngle + sngOnToothCenter, sngEW, sngNS, dblScale)
                        End If
                    ElseIf TypeOf objCom Is WormGearSet Then
                        Dim sngWormMate As Single
                        Dim myWorm As WormGearSet = CType(objCom, WormGearSet)
                        If intWorm = 1 Then
                            ' sngWormMate follows the same ratio-times-compensation idea, and
                            ' intWorm = 1 also adds the on-tooth offset.
                            sngWormMate = CType((objCom.intThreads() / objCom.intNumberOfTeeth()) * myAP.sngMateCompensateAngle + sngOnToothCenter, Single)
                        Else
                            sngWormMate = myAP.sngMateCompensateAngle
                        End If
                        Dim sng As Single
                        sng = CType((myWorm.intThreads / myWorm.intNumberOfTeeth) * myAP.sngMateCompensateAngle, Single)

                        ' A worm with no hubs gets a bore spanning only the gear width, from -mid
                        ' to mid.
                        DrawBoreRev2(g, penSL, "X"c, objCom.dblBore(objCom), objCom.dblBoreChamfer,
                                -objCom.dblMidPlane, objCom.dblMidPlane,
                                objCom.Keyway, objCom.dblKeyWidth(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch), objCom.dblKeyHeight(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch),
                                -sng + sngOnToothCenter, 0, Yadder, 0, 0, 0,
                                -myAP.dblZ, dblWest, myAP.dblX,
                                CType(-myAP.dblBevelShaftAngle, Single), -sng + sngOnToothCenter, sngEW, sngNS, dblScale)
                    Else
                        With objCom
                            ' For other gears without hubs, the bore tilt is the sum of the bevel
                            ' and spur shaft angles.
                            DrawBoreRev2(g, penSL, "X"c, objCom.dblBore(objCom), .dblBoreChamfer,
                                -.dblMidPlane, .dblMidPlane,
                                .Keyway, .dblKeyWidth(.Keyway, .dblBore(objCom), objCom.Inch), .dblKeyHeight(.Keyway, .dblBore(objCom), .Inch),
                                myAP.sngMateCompensateAngle + sngOnToothCenter, 0, 0, 0, 0, 0,
                                myAP.dblX, dblWest, myAP.dblZ,
                                CType(myAP.dblBevelShaftAngle + myAP.dblSpurShaftAngle, Single),
                                myAP.sngMateCompensateAngle + sngOnToothCenter, sngEW, sngNS, dblScale)
                        End With
                    End If
                End If
            End If

            'Draw standard set screws.
            If objCom.Standard_set_screw = True Then
                'Set screw for left side.
                If objCom.dblHubDiameterSide(1) > 0.01 And objCom.dblHubProjectionSide(1) > 0.01 Then
                    ' Set screws are drawn per side only when that hub's diameter and projection
                    ' both exceed 0.01. This is a stricter test than the nonzero test used for
                    ' drawing hubs.
                    DrawKeySetScrew(g, objCom, myAP, 1, sngEW, sngNS, myScale, penSL)
                End If

                'Set screw for right side.
                If objCom.dblHubDiameterSide(2) > 0.01 And objCom.dblHubProjectionSide(2) > 0.01 Then
                    DrawKeySetScrew(g, objCom, myAP, 2, sngEW, sngNS, myScale, penSL)
                End If
            End If

        Else
            If TypeOf objCom Is Bevel Then
                ' Bushing-mounted bevels get their own routine with the bevel shaft angle. All
                ' other gears go to DrawTaperBushingRev2 with zero extra offsets.
                DrawTaperBushingBevel(g, CType(objCom, Bevel), myAP, Yadder, MateAngle, CType(myAP.dblBevelShaftAngle, Single), sngEW, sngNS, myScale, penSL)
            Else
                DrawTaperBushingRev2(g, objCom, myAP, Yadder, MateAngle, 0, 0, 0, sngEW, sngNS, myScale, penSL)
            End If
        End If

        'Draw Pitch Location & Center of the Gear
        '----------------------------------------
        'Calculate the center point of the bevel or
        'spur gear  Arrange them in system for projection
        Dim penPitchLine As Pen
        ' Alpha comes from the GetHashCode value of the intensity option and RGB from the pitch
        ' line color option. The width is 1 divided by the graphics' horizontal DPI.
        penPitchLine = New Pen(Color.FromArgb(Default1.objOptions.Color_Pitch_Line_Intensity.GetHashCode(), Default1.objOptions.Color_Pitch_Line), 1 / g.DpiX)
        ' The pattern is a dash of 8, gap of 4, dot of 2, gap of 4, in multiples of the pen width,
        ' which gives a center-line look.
        Dim fltDashValues() As Single = {8, 4, 2, 4}
        penPitchLine.DashPattern = fltDashValues
        If TypeOf objCom Is WormGearSet Then
            Dim myWorm As WormGearSet = CType(objCom, WormGearSet)
            ' The worm pitch axis runs 1.3 times (projection 1 + mid) each way from the gear. For
            ' example, mid 0.5 and projection 1.0 give ±1.95. The line is offset by the center
            ' distance in the reordered worm axes.
            DrawLine3dRev2(g, penPitchLine,
                           0, 0, ((objCom.dblHubProjectionSide(1) + objCom.dblMidPlane) * 1.3),
                           0, 0, -((objCom.dblHubProjectionSide(1) + objCom.dblMidPlane) * 1.3),
                           0, 0, -dblNorth, dblWest + myWorm.dblCenterDistance, myAP.dblX,
                           sngEW, sngNS, 0, dblScale, 1)
            DrawCenterPoint2DRev2(g, CType(-myAP.dblZ, Single), CType(myAP.dblY, Single), CType(myAP.dblX, Single), 0, sngEW, sngNS, dblScale)
        ElseIf TypeOf objCom Is Bevel Then
            ' The bevel axis runs from +1.3(projection 1 + mid) to -1.3(projection 2 + mid) and is
            ' tilted by the negated bevel shaft angle.
            DrawLine3dRev2(g, penPitchLine,
                       0, 0, ((objCom.dblHubProjectionSide(1) + objCom.dblMidPlane) * 1.3),
                       0, 0, ((-objCom.dblHubProjectionSide(2) - objCom.dblMidPlane) * 1.3),
                       0, CType(-myAP.dblBevelShaftAngle, Single), myAP.dblX, dblWest, dblNorth,
                       sngEW, sngNS, 0, dblScale, 1)
            DrawCenterPoint2DRev2(g, CType(myAP.dblX, Single), CType(myAP.dblY, Single), CType(myAP.dblZ, Single), 0, sngEW, sngNS, dblScale)
        Else
            'Spur Gear
            DrawLine3dRev2(g, penPitchLine,
                       0, 0, -((objCom.dblHubProjectionSide(1) + objCom.dblMidPlane) * 1.3),
                       0, 0, ((objCom.dblHubProjectionSide(2) + objCom.dblMidPlane) * 1.3),
                       0, CType(myAP.dblBevelShaftAngle, Single), myAP.dblX, -myAP.dblY, dblNorth,
                       sngEW, sngNS, 0, dblScale, 1)
            ' For the ordinary gear, the axis ran from -1.3(projection 1 + mid) to +1.3(projection
            ' 2 + mid). The center point is marked at the assembly position here.
            DrawCenterPoint2DRev2(g, CType(myAP.dblX, Single), CType(myAP.dblY, Single), CType(dblNorth, Single), 0, sngEW, sngNS, dblScale)
        End If
        ' The pen is created on every call, so it is disposed here to release its GDI+ handle.
        penPitchLine.Dispose()

    End Sub

    ''' <summary>
    ''' Draws a hub on side 1 (toward -Z) or side 2 (toward +Z) of the gear face at Z, with a
    ''' fillet at its base. X, Y, Z, sngZX, sngZY, Xc, Yc, Zc are taken as in DrawBoreRev2.
    ''' </summary>
    Public Sub DrawHubRevolveRev2(g As Graphics, myPen As Pen, objCom As Object, myAP As AssyPosition,
                                  X As Double, Y As Double, Z As Double, sngZX As Single, sngZY As Single,
                                  Xc As Double, Yc As Double, Zc As Double,
                                  dblHubDia As Double, dblHubLength As Double, dblFillet As Double, blnSide1 As Boolean,
                                  sngMateAngle As Single, sngEW As Single, sngNS As Single, Scale As Single)
        ' Side 1 negates both the base Z and the length, so the hub grows toward -Z from the
        ' mirrored face. For example, Z 0.5 and length 1 give -0.5 to -1.5, while side 2 gives 0.5
        ' to 1.5. sngZY is forwarded as the shaft angle.
        If blnSide1 Then
            DrawHubRevolveBevels(g, myPen, objCom, myAP, X, Y, -Z, sngZX, sngZY, Xc, Yc, Zc, dblHubDia, -dblHubLength, dblFillet,
                                 blnSide1, sngZY, sngMateAngle, sngEW, sngNS, Scale)
        Else
            DrawHubRevolveBevels(g, myPen, objCom, myAP, X, Y, Z, sngZX, sngZY, Xc, Yc, Zc, dblHubDia, dblHubLength, dblFillet,
                                 blnSide1, sngZY, sngMateAngle, sngEW, sngNS, Scale)
        End If
    End Sub

    ''' <summary>
    ''' Draws a hub from its base at Z to Z + dblHubLength, tilted by the shaft angle (degrees).
    ''' </summary>
    Public Sub DrawHubRevolveBevels(g As Graphics, myPen As Pen, objCom As Object, myAP As AssyPosition,
                                    X As Double, Y As Double, Z As Double, sngZX As Single, sngZY As Single,
                                    Xc As Double, Yc As Double, Zc As Double,
                                    dblHubDia As Double, dblHubLength As Double, dblFillet As Double, blnSide1 As Boolean,
                                    sngShaftAngle As Single, sngMateAngle As Single, sngEW As Single, sngNS As Single, Scale As Single)
        Dim points() As PointF = Nothing
        ' The mate angle is multiplied by PI180, and that result is the rotation every circle and
        ' edge call below receives.
        Dim sngMateRad As Single = CSng(sngMateAngle * PI180)
        ' The fillet step moves from the base toward the hub's direction. For example, Z -0.5,
        ' length -1 and fillet 0.1 give -0.6. A zero length has sign 0 and leaves the step at Z.
        Dim dblZFillet As Double = Z + dblFillet * Math.Sign(dblHubLength)
        ' With a fillet, a wider circle of hub diameter plus twice the fillet is drawn at the
        ' base. It is joined by cylinder edges to the hub diameter at the fillet step. With no
        ' fillet, the hub starts straight at Z.
        If dblFillet > 0 Then
            DrawCircle3dRev2(g, myPen, dblHubDia + dblFillet * 2, X, Y, Z, sngZX, sngShaftAngle, Xc, Yc, Zc, sngMateRad, sngEW, sngNS, 60, Scale, 0.25, points)
            DrawCylinderEdgesRev2(g, myPen, "X"c, dblHubDia + dblFillet * 2, X, Y, Z, dblHubDia, X, Y, dblZFillet, Xc, Yc, Zc, sngShaftAngle, sngMateRad, sngEW, sngNS, Scale)
        End If
        ' The hub body is a circle at the fillet step and a circle at Z + length, both of hub
        ' diameter.
        DrawCircle3dRev2(g, myPen, dblHubDia, X, Y, dblZFillet, sngZX, sngShaftAngle, Xc, Yc, Zc, sngMateRad, sngEW, sngNS, 60, Scale, 0.25, points)
        DrawCircle3dRev2(g, myPen, dblHubDia, X, Y, Z + dblHubLength, sngZX, sngShaftAngle, Xc, Yc, Zc, sngMateRad, sngEW, sngNS, 60, Scale, 0.25, points)
        ' The silhouette edges join the two hub circles, from the fillet step to the hub end.
        DrawCylinderEdgesRev2(g, myPen, "X"c, dblHubDia, X, Y, dblZFillet, dblHubDia, X, Y, Z + dblHubLength, Xc, Yc, Zc, sngShaftAngle, sngMateRad, sngEW, sngNS, Scale)
    End Sub


End Module
