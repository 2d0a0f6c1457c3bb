' Draws 3D wireframe bodies of spur, face and internal gears, external and internal splines, plain
' tubes and hub bores. It does this by combining projection routines (pitch lines, cylinder edges,
' ring faces, circles and lines) that all take view angles sngEW/sngNS and a Scale. Each gear
' routine reads diameters and widths from the part c and its placement from an AssyPosition. It
' brings lengths into drawing units in one of two ways: dividing every length by c.Inch, or
' passing raw lengths with Scale / Inch. Several routines draw fewer ring faces when both view
' angles are 0 or 180. Pens created here are disposed before returning; caller pens are left
' alone.
Partial Module DrawRoutines

    ''' <summary>
    ''' Works in two passes: pitch lines chosen by gear kind and shaft angle, then a body outline
    ''' for the External, Internal or Face kind, with shaded end faces for External only. A kind not
    ''' matched in the second pass gets only the pitch lines from the first pass's Else branch.
    ''' </summary>
    Public Sub DrawSpurCyclinder3d(ByVal g As System.Drawing.Graphics, ByVal c As Spur, ByVal myAP As AssyPosition,
                                   ByVal myFacePen As System.Drawing.Pen, ByVal myTeethPen As System.Drawing.Pen,
                                   ByVal Axis As Char, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Scale As Single)
        ' c.Inch is the unit divisor for the whole method; lengths either go through / Inch here
        ' or stay raw while the Rev routines get Scale / Inch.
        Dim Inch As Single = c.Inch
        ' Y is negated once here for the calls that use dbl_Y; the Rev3 calls below decide the
        ' sign of Y themselves.
        Dim dbl_Y As Double = -myAP.dblY

        If (c.External_Internal_Rack = Spur.ExternalInternalRack.Internal) Then
            ' Internal teeth span the full face width, +fw/2 to -fw/2; e.g. face width 1 gives Z
            ' 0.5 to -0.5 before dividing by Inch.
            DrawPitchLines(g, myTeethPen, c.dblPitchDiameter / Inch, c.dblFaceWidth / 2 / Inch, -c.dblFaceWidth / 2 / Inch, sngEW, sngNS,
                           myAP.dblX / Inch, dbl_Y / Inch, myAP.dblZ / Inch, c.dblHelicalAngle, c.Helix_Direction,
                           CShort(c.intNumberOfTeeth), myAP.sngMateCompensateAngle, True, False, Scale)
        ElseIf (c.External_Internal_Rack = Spur.ExternalInternalRack.Face) Then
            ' Face gear pitch lines run only from +fw/2 down to 0, and the final flag is True here
            ' instead of False.
            DrawPitchLines(g, myTeethPen, c.dblPitchDiameter / Inch, c.dblFaceWidth / 2 / Inch, 0, sngEW, sngNS,
                           myAP.dblX / Inch, dbl_Y / Inch, myAP.dblZ / Inch, c.dblHelicalAngle, c.Helix_Direction,
                           CShort(c.intNumberOfTeeth), myAP.sngMateCompensateAngle, True, True, Scale)
        Else
            ' With a zero shaft angle the Rev3 call gets -Y and a negated mate-compensation angle;
            ' any other shaft angle passes both unchanged. Lengths stay raw because Scale / Inch
            ' carries the unit factor.
            If myAP.dblSpurShaftAngle = 0 Then
                DrawPitchLinesRev3(g, myTeethPen, c.dblPitchDiameter, c.dblFaceWidth / 2, -c.dblFaceWidth / 2, sngEW, sngNS,
                                   myAP.dblX, -myAP.dblY, myAP.dblZ, c.dblHelicalAngle, c.Helix_Direction,
                                   CShort(c.intNumberOfTeeth), -myAP.sngMateCompensateAngle, True, myAP.dblSpurShaftAngle, Scale / Inch)
            Else
                DrawPitchLinesRev3(g, myTeethPen, c.dblPitchDiameter, c.dblFaceWidth / 2, -c.dblFaceWidth / 2,
                                   sngEW, sngNS, myAP.dblX, myAP.dblY, myAP.dblZ, c.dblHelicalAngle, c.Helix_Direction,
                                   CShort(c.intNumberOfTeeth), myAP.sngMateCompensateAngle, True, myAP.dblSpurShaftAngle, Scale / Inch)
            End If

        End If

        If c.External_Internal_Rack = Spur.ExternalInternalRack.External Then
            If myAP.dblSpurShaftAngle = 0 Then
                ' External outer cylinder at the major diameter between the two half-width faces,
                ' every length divided by Inch.
                DrawCylinderEdges(g, myFacePen, Axis, c.dblMajorDiameter / Inch, c.dblFaceWidth / 2 / Inch,
                                c.dblMajorDiameter / Inch, -c.dblFaceWidth / 2 / Inch,
                                myAP.dblX / Inch, dbl_Y / Inch, myAP.dblZ / Inch, 0, sngEW, sngNS, Scale)
            Else
                ' A 90 degree shaft angle negates Y and passes a mate angle of 0; other angles
                ' keep Y and pass the mate-compensation angle. Z is negated in both.
                If myAP.dblSpurShaftAngle = 90 Then
                    DrawCylinderEdgesRev3(g, myFacePen, Axis, c.dblMajorDiameter, 0, 0, c.dblFaceWidth / 2, c.dblMajorDiameter, 0, 0, -c.dblFaceWidth / 2,
                                   myAP.dblX, -myAP.dblY, -myAP.dblZ, CSng(myAP.dblSpurShaftAngle), 0, sngEW, sngNS, Scale / Inch)
                Else
                    DrawCylinderEdgesRev3(g, myFacePen, Axis, c.dblMajorDiameter, 0, 0, c.dblFaceWidth / 2, c.dblMajorDiameter, 0, 0, -c.dblFaceWidth / 2,
                                   myAP.dblX, myAP.dblY, -myAP.dblZ, CSng(myAP.dblSpurShaftAngle), myAP.sngMateCompensateAngle, sngEW, sngNS, Scale / Inch)
                End If
            End If

            ' Translucent pen (alpha 60 of the face colour), 1 / g.DpiX wide in page units, used
            ' only for the two shaded end faces and disposed right after them.
            Dim ShadePen As New System.Drawing.Pen(System.Drawing.Color.FromArgb(60, myFacePen.Color), 1 / g.DpiX)
            ' Shaded annulus from the 2nd-side shading ID out to the major diameter at +fw/2; the
            ' next call mirrors it at -fw/2 with the 1st-side ID and the boolean set to True.
            DrawRingFace3dRev2(g, ShadePen, c.dblShadingID2ndSide(c), c.dblMajorDiameter, 0, 0, c.dblFaceWidth / 2 _
                               , c.dblFaceWidth / 2, False, 0, CSng(myAP.dblSpurShaftAngle), CSng(myAP.dblX), CSng(dbl_Y),
                               CSng(myAP.dblZ), sngEW, sngNS, 60, Scale / Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            DrawRingFace3dRev2(g, ShadePen, c.dblShadingID1stSide(c), c.dblMajorDiameter, 0, 0, -c.dblFaceWidth / 2 _
                               , -c.dblFaceWidth / 2, True, 0, CSng(myAP.dblSpurShaftAngle), CSng(myAP.dblX), CSng(dbl_Y),
                               CSng(myAP.dblZ), sngEW, sngNS, 60, Scale / Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            ShadePen.Dispose()

        ElseIf c.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then

            ' When both view angles are 0 or 180, only one ring with inner and outer both at the
            ' blank OD is drawn at -midplane. Otherwise two annuli from minor diameter to blank OD
            ' are drawn at +midplane and -midplane.
            If (sngEW = 0 Or sngEW = 180) And (sngNS = 0 Or sngNS = 180) Then
                DrawRingFace3dRev2(g, myFacePen, c.dblBlankOD, c.dblBlankOD, 0, 0, -c.dblMidPlane, -c.dblMidPlane, True, 0, 0, CSng(myAP.dblX),
                               CSng(dbl_Y), CSng(myAP.dblZ), sngEW, sngNS, 60, Scale / Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            Else
                DrawRingFace3dRev2(g, myFacePen, c.dblMinorDiameter, c.dblBlankOD, 0, 0, c.dblMidPlane, c.dblMidPlane, True, 0, 0, CSng(myAP.dblX),
                               CSng(dbl_Y), CSng(myAP.dblZ), sngEW, sngNS, 60, Scale / Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
                DrawRingFace3dRev2(g, myFacePen, c.dblMinorDiameter, c.dblBlankOD, 0, 0, -c.dblMidPlane, -c.dblMidPlane, True, 0, 0, CSng(myAP.dblX),
                               CSng(dbl_Y), CSng(myAP.dblZ), sngEW, sngNS, 60, Scale / Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            End If

            ' Outer rim of the internal gear blank between ±midplane, with lengths divided by
            ' Inch.
            DrawCylinderEdges(g, myFacePen, Axis, c.dblBlankOD / Inch, c.dblMidPlane / Inch,
                            c.dblBlankOD / Inch, -c.dblMidPlane / Inch, myAP.dblX / Inch, dbl_Y / Inch, myAP.dblZ / Inch, 0, sngEW, sngNS, Scale)
        ElseIf c.External_Internal_Rack = Spur.ExternalInternalRack.Face Then
            ' Face gear teeth run radially, so the outer diameter is pitch diameter + 2 × face
            ' width: PD 4 and fw 1 give 6, a radius of 3 = 2 + 1. This top annulus sits at the
            ' addendum height.
            DrawRingFace3dRev2(g, myFacePen, c.dblPitchDiameter, c.dblPitchDiameter + c.dblFaceWidth * 2, 0, 0, c.dblAddendum, c.dblAddendum,
                               False, 0, 0, CSng(myAP.dblX), CSng(dbl_Y), CSng(myAP.dblZ), sngEW, sngNS, 60, Scale / Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            ' Step annulus at half the rack pitch depth, from the 1st-side shading ID out to the
            ' pitch diameter.
            DrawRingFace3dRev2(g, myFacePen, c.dblShadingID1stSide(c), c.dblPitchDiameter, 0, 0, -c.dblPitchDepthRack / 2, -c.dblPitchDepthRack / 2,
                               False, 0, 0, CSng(myAP.dblX), CSng(dbl_Y), CSng(myAP.dblZ), sngEW, sngNS, 60, Scale / Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            ' Outer rim at PD + 2 × fw, running from the addendum down to the full rack pitch
            ' depth.
            DrawCylinderEdgesRev3(g, myFacePen, Axis, c.dblPitchDiameter + c.dblFaceWidth * 2, 0, 0, c.dblAddendum, c.dblPitchDiameter + c.dblFaceWidth * 2, 0, 0, -c.dblPitchDepthRack,
                               myAP.dblX, myAP.dblY, -myAP.dblZ, CSng(myAP.dblSpurShaftAngle), myAP.sngMateCompensateAngle, sngEW, sngNS, Scale / c.Inch)
            ' Back face at -pitch depth spanning shading ID to the outer diameter, the only face
            ' annulus here with the boolean True.
            DrawRingFace3dRev2(g, myFacePen, c.dblShadingID1stSide(c), c.dblPitchDiameter + c.dblFaceWidth * 2, 0, 0, -c.dblPitchDepthRack, -c.dblPitchDepthRack,
                               True, 0, 0, CSng(myAP.dblX), CSng(dbl_Y), CSng(myAP.dblZ), sngEW, sngNS, 60, Scale / Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)

            ' Inner rim at the pitch diameter, from the addendum down to half the pitch depth,
            ' meeting the step annulus drawn above.
            DrawCylinderEdgesRev3(g, myFacePen, Axis, c.dblPitchDiameter, 0, 0, c.dblAddendum, c.dblPitchDiameter, 0, 0, -c.dblPitchDepthRack / 2,
                               myAP.dblX, myAP.dblY, -myAP.dblZ, CSng(myAP.dblSpurShaftAngle), myAP.sngMateCompensateAngle, sngEW, sngNS, Scale / c.Inch)

        End If
    End Sub

    ''' <summary>
    ''' Draws pitch lines, skipped for SAE splines, with helix angle fixed at 0 and right hand. It
    ''' then draws the outer cylinder at the major diameter between ±fw/2 and, in oblique views, end
    ''' faces at ±midplane. Y is passed as given here, not negated.
    ''' </summary>
    Public Sub DrawExtSplineCyclinder3d(ByVal g As System.Drawing.Graphics, ByVal c As SplineExternal, ByVal myAP As AssyPosition,
                                  ByVal myFacePen As System.Drawing.Pen, ByVal myTeethPen As System.Drawing.Pen, ByVal Axis As Char,
                                  ByVal sngEW As Single, ByVal sngNS As Single, ByVal Scale As Single)
        Dim Inch As Single = c.Inch
        If c.Standard <> SplineInherit.InternationalStandard.SAE Then DrawPitchLines(g, myTeethPen, c.dblPitchDiameter / Inch,
                                                            c.dblFaceWidth / 2 / Inch, -c.dblFaceWidth / 2 / Inch, sngEW,
                                                            sngNS, myAP.dblX / Inch, myAP.dblY / Inch, myAP.dblZ / Inch,
                                                             0, HelixDirection.Right_Hand, CShort(c.intNumberOfTeeth), myAP.sngMateCompensateAngle,
                                                             True, False, Scale)

        DrawCylinderEdges(g, myFacePen, Axis, c.dblMajorDiameter / Inch, c.dblFaceWidth / 2 / Inch,
                          c.dblMajorDiameter / Inch, -c.dblFaceWidth / 2 / Inch, myAP.dblX / Inch,
                          myAP.dblY / Inch, myAP.dblZ / Inch, 0, sngEW, sngNS, Scale)

        Dim TipDiameter As Double

        ' Empty branch: when both view angles are 0 or 180, no end faces are drawn.
        If (sngEW = 0 Or sngEW = 180) And (sngNS = 0 Or sngNS = 180) Then
        Else
            ' End faces at +midplane (boolean False) and -midplane (boolean True), reaching out to
            ' the major diameter; all lengths are divided by Inch.
            DrawRingFace3dRev2(g, myFacePen, TipDiameter / Inch, c.dblMajorDiameter / Inch, 0, 0, c.dblMidPlane / Inch, c.dblMidPlane / Inch,
                               False, 0, 0, CSng(myAP.dblX / Inch), CSng(myAP.dblY / Inch), CSng(myAP.dblZ / Inch), sngEW, sngNS, 60, Scale, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            DrawRingFace3dRev2(g, myFacePen, TipDiameter / Inch, c.dblMajorDiameter / Inch, 0, 0, -c.dblMidPlane / Inch, -c.dblMidPlane / Inch,
                               True, 0, 0, CSng(myAP.dblX / Inch), CSng(myAP.dblY / Inch), CSng(myAP.dblZ / Inch), sngEW, sngNS, 60, Scale, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)

        End If

    End Sub

    ''' <summary>
    ''' Draws pitch lines, blank faces and the blank rim of an internal spline; Y is negated in
    ''' every call, unlike the external spline.
    ''' </summary>
    Public Sub DrawIntSplineCyclinder3d(ByVal g As System.Drawing.Graphics, ByVal c As SplineInternal, ByVal myAP As AssyPosition,
                                   ByVal myFacePen As System.Drawing.Pen, ByVal myTeethPen As System.Drawing.Pen,
                                   ByVal Axis As Char, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Scale As Single)
        Dim Inch As Single = c.Inch

        Dim PitchDia As Double = c.dblPitchDiameter
        ' SAE splines draw the pitch circle at the nominal diameter instead of the pitch diameter.
        If c.Standard = SplineInherit.InternationalStandard.SAE Then PitchDia = c.dblDiameterNominalSAE
        DrawPitchLines(g, myTeethPen, PitchDia / Inch,
                     c.dblFaceWidth / 2 / Inch, -c.dblFaceWidth / 2 / Inch, sngEW,
                     sngNS, myAP.dblX / Inch, -myAP.dblY / Inch, myAP.dblZ / Inch,
                      0, HelixDirection.Right_Hand, CShort(c.intNumberOfTeeth), myAP.sngMateCompensateAngle,
                      True, False, Scale)

        ' When both view angles are 0 or 180, only one ring at the blank diameter is drawn, at
        ' +midplane. Otherwise two annuli from minor diameter to blank diameter are drawn at
        ' ±midplane.
        If (sngEW = 0 Or sngEW = 180) And (sngNS = 0 Or sngNS = 180) Then
            DrawRingFace3dRev2(g, myFacePen, c.dblBlankDiameter / Inch, c.dblBlankDiameter / Inch, 0, 0, c.dblMidPlane / Inch, c.dblMidPlane / Inch,
                               False, 0, 0, CSng(myAP.dblX / Inch), CSng(-myAP.dblY / Inch), CSng(myAP.dblZ / Inch), sngEW, sngNS, 60, Scale, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
        Else
            DrawRingFace3dRev2(g, myFacePen, c.dblMinorDiameter / Inch, c.dblBlankDiameter / Inch, 0, 0, c.dblMidPlane / Inch, c.dblMidPlane / Inch,
                               False, 0, 0, CSng(myAP.dblX / Inch), CSng(-myAP.dblY / Inch), CSng(myAP.dblZ / Inch), sngEW, sngNS, 60, Scale, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            DrawRingFace3dRev2(g, myFacePen, c.dblMinorDiameter / Inch, c.dblBlankDiameter / Inch, 0, 0, -c.dblMidPlane / Inch, -c.dblMidPlane / Inch,
                               True, 0, 0, CSng(myAP.dblX / Inch), CSng(-myAP.dblY / Inch), CSng(myAP.dblZ / Inch), sngEW, sngNS, 60, Scale, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)

        End If
        ' Outer rim of the blank between ±midplane, at the blank diameter.
        DrawCylinderEdges(g, myFacePen, Axis, c.dblBlankDiameter / Inch, c.dblMidPlane / Inch,
                            c.dblBlankDiameter / Inch, -c.dblMidPlane / Inch, myAP.dblX / Inch, -myAP.dblY / Inch, myAP.dblZ / Inch, 0, sngEW, sngNS, Scale)
    End Sub


    ''' <summary>
    ''' Generic tube from Z1 to Z2; lengths pass through unchanged, so the caller supplies them in
    ''' the units Scale expects. In oblique views the ring is drawn twice, the calls differing only
    ''' in the second-to-last boolean (False, then True).
    ''' </summary>
    Public Sub DrawCyclinder3d(ByVal g As System.Drawing.Graphics, ByVal OD As Double, ByVal ID As Double, ByVal Z1 As Double, ByVal Z2 As Double,
                               ByVal XC As Double, ByVal YC As Double, ByVal ZC As Double, ByVal myFacePen As System.Drawing.Pen, ByVal Axis As Char,
                               ByVal sngEW As Single, ByVal sngNS As Single, ByVal Scale As Single)

        If (sngEW = 0 Or sngEW = 180) And (sngNS = 0 Or sngNS = 180) Then
            DrawRingFace3dRev2(g, myFacePen, OD, ID, 0, 0, Z1, Z2, True, 0, 0, CSng(XC), CSng(YC), CSng(ZC), sngEW, sngNS, 60, Scale, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
        Else
            DrawRingFace3dRev2(g, myFacePen, OD, ID, 0, 0, Z1, Z2,
                               True, 0, 0, CSng(XC), CSng(YC), CSng(ZC), sngEW, sngNS, 60, Scale, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            DrawRingFace3dRev2(g, myFacePen, OD, ID, 0, 0, Z1, Z2,
                               True, 0, 0, CSng(XC), CSng(YC), CSng(ZC), sngEW, sngNS, 60, Scale, 0.25, True, objOptions.Shaded_Display_Near_Side.GetHashCode)

        End If
        ' Side edges come only from OD; ID appears only in the ring faces.
        DrawCylinderEdges(g, myFacePen, Axis, OD, Z1, OD, Z2, XC, YC, ZC, 0, sngEW, sngNS, Scale)


    End Sub

    ''' <summary>
    ''' Two modes: a plain bore with a chamfer at each face, or a bore with a keyway outline. Faces
    ''' sit at Z + Width1 and Z + Width2, and a bore under 0.001 draws nothing.
    ''' </summary>
    Public Sub DrawBoreRev2(ByVal g As System.Drawing.Graphics, ByVal myPen As System.Drawing.Pen, ByVal Axis As Char, ByVal Bore As Double, ByVal Chamfer As Double,
                        ByVal Width1 As Single, ByVal Width2 As Single, ByVal mKeyWay As HubBore.BoreKeyway, ByVal dblKeyWidth As Double, ByVal dblKeyHeight As Double,
                        ByVal sngMateCompAngleRad As Single, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal sngZX As Single, ByVal sngZY As Single,
                        ByVal Xc As Double, ByVal Yc As Double, ByVal Zc As Double, ByVal sngShaftAngle As Single, ByVal sngMateAngleDeg As Single,
                        ByVal sngEW As Single, ByVal sngNS As Single, ByVal Scale As Single)
        If Bore < 0.001 Then Return

        ' Negated once, so the keyway rotation below turns by the opposite sign of the argument.
        sngMateCompAngleRad = -sngMateCompAngleRad

        Dim FacePentomakegrey As Drawing.Pen
        ' Both pens use alpha 120 of the caller's colour. The dashed one (4 on, 2 off) marks only
        ' the straight bore wall in Bore_only mode.
        FacePentomakegrey = New Pen(System.Drawing.Color.FromArgb(120, myPen.Color), 1 / g.DpiX)
        Dim Dashes As New List(Of Single)
        Dashes.Add(4) : Dashes.Add(2) : Dashes.Add(4) : Dashes.Add(2)
        FacePentomakegrey.DashPattern = Dashes.ToArray

        Dim myPen120 As New System.Drawing.Pen(System.Drawing.Color.FromArgb(120, myPen.Color), 1 / g.DpiX)

        Dim points() As PointF = Nothing

        If mKeyWay = HubBore.BoreKeyway.Bore_only Then
            ' Chamfer circles: diameter Bore + 2 × Chamfer on each face, plus bore-diameter
            ' circles Chamfer inboard. E.g. Bore 1 and Chamfer 0.05 give 1.1 at Z + Width1 and 1.0
            ' at Z + Width1 + 0.05. Width1 is taken as the lower face, since Chamfer is added
            ' there and subtracted at Width2.
            DrawCircle3dRev2(g, myPen120, Bore + (Chamfer * 2), X, Y, Z + Width1, sngZX, sngShaftAngle, Xc, Yc, Zc,
                             CSng(sngMateAngleDeg * ConvertDegreesToRadians), sngEW, sngNS, 60, Scale, 0.25, points)
            DrawCircle3dRev2(g, myPen120, Bore + (Chamfer * 2), X, Y, Z + Width2, sngZX, sngShaftAngle, Xc, Yc, Zc,
                             CSng(sngMateAngleDeg * ConvertDegreesToRadians), sngEW, sngNS, 60, Scale, 0.25, points)

            DrawCircle3dRev2(g, myPen120, Bore, X, Y, Z + Width2 - Chamfer, sngZX, sngShaftAngle, Xc, Yc, Zc,
                            CSng(sngMateAngleDeg * ConvertDegreesToRadians), sngEW, sngNS, 60, Scale, 0.25, points)
            DrawCircle3dRev2(g, myPen120, Bore, X, Y, Z + Width1 + Chamfer, sngZX, sngShaftAngle, Xc, Yc, Zc,
                             CSng(sngMateAngleDeg * ConvertDegreesToRadians), sngEW, sngNS, 60, Scale, 0.25, points)


            ' Three edge bands: chamfer cone at Width1, dashed bore wall, chamfer cone at Width2.
            ' These get sngMateAngleDeg in degrees, whereas the circles get it converted to
            ' radians.
            DrawCylinderEdgesRev2(g, myPen120, Axis, Bore + (Chamfer * 2), X, Y, Z + Width1, Bore, X, Y, Z + Width1 + Chamfer, Xc, Yc, Zc, sngShaftAngle,
                               sngMateAngleDeg, sngEW, sngNS, Scale)
            DrawCylinderEdgesRev2(g, FacePentomakegrey, Axis, Bore, X, Y, Z + Width1 + Chamfer, Bore, X, Y, Z + Width2 - Chamfer, Xc, Yc, Zc, sngShaftAngle,
                               sngMateAngleDeg, sngEW, sngNS, Scale)
            DrawCylinderEdgesRev2(g, myPen120, Axis, Bore, X, Y, Z + Width2 - Chamfer, Bore + (Chamfer * 2), X, Y, Z + Width2, Xc, Yc, Zc, sngShaftAngle,
                               sngMateAngleDeg, sngEW, sngNS, Scale)


        Else
            Dim CapScrewRad As Double
            Dim ArmRotate As Double
            Dim BaseRotate As Double
            Dim ShaftZ As Double

            Dim SqRt As Double
            ' sqrt((Bore/2)² − (KeyWidth/2)²) is the distance from the bore centre to the chord
            ' where the keyway sides cut the bore; Bore 1 and key width 0.25 give about 0.4841.
            SqRt = Math.Sqrt(Math.Pow(Bore, 2) - Math.Pow(dblKeyWidth, 2)) / 2

            ArmRotate = dblKeyWidth / 2
            ' Rotates the chord ends (SqRt, −kw/2) and (SqRt, +kw/2) by θ using x' = x cosθ − y
            ' sinθ and y' = x sinθ + y cosθ. Y is added to the second coordinate only.
            ' BaseRotate/ShaftZ is the first end and CapScrewRad/ShaftZ2 the second.
            BaseRotate = (SqRt * Math.Cos(sngMateCompAngleRad)) + (ArmRotate * Math.Sin(sngMateCompAngleRad))
            ShaftZ = (SqRt * Math.Sin(sngMateCompAngleRad)) - (ArmRotate * Math.Cos(sngMateCompAngleRad)) + Y
            CapScrewRad = (SqRt * Math.Cos(sngMateCompAngleRad)) + (-ArmRotate * Math.Sin(sngMateCompAngleRad))
            Dim ShaftZ2 As Double = (SqRt * Math.Sin(sngMateCompAngleRad)) - (-ArmRotate * Math.Cos(sngMateCompAngleRad)) + Y

            ' SqRt and ArmRotate are reused as the keyway's rotated depth vector. For
            ' British_Metric the top lands at Bore/2 + KeyHeight/2: Bore 1, kw 0.25, kh 0.25 give
            ' depth 0.125 + 0.5 − 0.4841 = 0.1409, top at 0.625. Other keyways use depth
            ' KeyHeight/2 from the chord, top at 0.6091.
            Select Case mKeyWay
                Case HubBore.BoreKeyway.British_Metric_Keyway
                    Dim KeyHalfWidth As Double
                    KeyHalfWidth = ((dblKeyHeight / 2 + Bore / 2) - ((Math.Sqrt((Bore / 2) ^ 2 - (dblKeyWidth / 2) ^ 2))))
                    SqRt = KeyHalfWidth * Math.Cos(sngMateCompAngleRad)
                    ArmRotate = KeyHalfWidth * Math.Sin(sngMateCompAngleRad)
                Case Else
                    SqRt = dblKeyHeight / 2 * Math.Cos(sngMateCompAngleRad)
                    ArmRotate = dblKeyHeight / 2 * Math.Sin(sngMateCompAngleRad)
            End Select


            Dim BaseRotate1 As Double
            Dim BaseRotate2 As Double
            Dim ShaftZ3, ShaftZ4 As Double
            ' Outer corners are the chord ends plus the depth vector; in the British example with
            ' θ = 0 the corners are (0.4841, Y ∓ 0.125) and (0.625, Y ∓ 0.125).
            BaseRotate1 = BaseRotate + SqRt
            ShaftZ3 = ShaftZ + ArmRotate
            BaseRotate2 = CapScrewRad + SqRt
            ShaftZ4 = ShaftZ2 + ArmRotate


            ' Keyway mode draws bore-diameter circles on both faces, with no chamfer.
            DrawCircle3dRev2(g, myPen120, Bore, X, Y, Z + Width2, sngZX, sngShaftAngle, Xc, Yc, Zc,
                             CSng(sngMateAngleDeg * ConvertDegreesToRadians), sngEW, sngNS, 60, Scale, 0.25, points)
            DrawCircle3dRev2(g, myPen120, Bore, X, Y, Z + Width1, sngZX, sngShaftAngle, Xc, Yc, Zc,
                             CSng(sngMateAngleDeg * ConvertDegreesToRadians), sngEW, sngNS, 60, Scale, 0.25, points)
            ' The two face Zs swap order when Width2 is negative, so the edges always run from
            ' Width2 to Width1 in that case.
            If Width2 < 0 Then
                DrawCylinderEdgesRev2(g, myPen120, Axis, Bore, X, Y, Z + Width2, Bore, X, Y, Z + Width1, Xc, Yc, Zc, sngShaftAngle,
                              sngMateAngleDeg, sngEW, sngNS, Scale)
            Else
                DrawCylinderEdgesRev2(g, myPen120, Axis, Bore, X, Y, Z + Width1, Bore, X, Y, Z + Width2, Xc, Yc, Zc, sngShaftAngle,
                              sngMateAngleDeg, sngEW, sngNS, Scale)
            End If



            ' Copies used as the outline's y values; each face outline traces chord end → outer
            ' corner → outer corner → other chord end, a U shape open toward the bore.
            Dim CapScrewY As Double = ShaftZ
            Dim CapScrewY3 As Double = ShaftZ3
            Dim CapScrewY4 As Double = ShaftZ2
            Dim CapScrewY6 As Double = ShaftZ4
            ' Keyway outline in the Width2 plane; the next three lines repeat it in the Width1
            ' plane. The Z arguments are Width2 and Width1 as given.
            DrawLine3dRev2(g, myPen120, BaseRotate, CapScrewY, Width2, BaseRotate1, CapScrewY3, Width2, sngZX, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, 0, Scale, 1)
            DrawLine3dRev2(g, myPen120, BaseRotate1, CapScrewY3, Width2, BaseRotate2, CapScrewY6, Width2, sngZX, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, 0, Scale, 1)
            DrawLine3dRev2(g, myPen120, BaseRotate2, CapScrewY6, Width2, CapScrewRad, CapScrewY4, Width2, sngZX, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, 0, Scale, 1)

            DrawLine3dRev2(g, myPen120, BaseRotate, CapScrewY, Width1, BaseRotate1, CapScrewY3, Width1, sngZX, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, 0, Scale, 1)
            DrawLine3dRev2(g, myPen120, BaseRotate1, CapScrewY3, Width1, BaseRotate2, CapScrewY6, Width1, sngZX, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, 0, Scale, 1)
            DrawLine3dRev2(g, myPen120, BaseRotate2, CapScrewY6, Width1, CapScrewRad, CapScrewY4, Width1, sngZX, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, 0, Scale, 1)


            ' Four lengthwise edges join each keyway corner between the two face planes.
            DrawLine3dRev2(g, myPen120, BaseRotate, CapScrewY, Width2, BaseRotate, CapScrewY, Width1, sngZX, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, 0, Scale, 1)
            DrawLine3dRev2(g, myPen120, BaseRotate1, CapScrewY3, Width2, BaseRotate1, CapScrewY3, Width1, sngZX, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, 0, Scale, 1)
            DrawLine3dRev2(g, myPen120, BaseRotate2, CapScrewY6, Width2, BaseRotate2, CapScrewY6, Width1, sngZX, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, 0, Scale, 1)
            DrawLine3dRev2(g, myPen120, CapScrewRad, CapScrewY4, Width2, CapScrewRad, CapScrewY4, Width1, sngZX, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, 0, Scale, 1)


        End If
        ' Both pens created in this method are disposed here; the early return for a tiny bore
        ' happens before either exists.
        FacePentomakegrey.Dispose()
        myPen120.Dispose()

    End Sub

End Module
