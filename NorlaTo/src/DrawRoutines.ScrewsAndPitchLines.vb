' Draws fastener and gear reference geometry onto a GDI+ Graphics using the module's 3D line,
' circle and cylinder helpers. The hex screw size tables divide a size by myInch to get inches,
' look it up, and scale the result back by myInch. DrawHexScrew3dRev2 uses all three lookups to
' build the head, shank and clearance hole. DrawTappedHoleRev2 clamps its depths to the material
' before drawing the tap, drill and tip cone along one axis. The pitch-line routines draw one
' dashed line per tooth plus pitch circles, and skip all drawing while blnMouseDownSmoothing is
' set. Every drawing routine makes its own translucent dashed pens and disposes them before it
' returns.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Math

Partial Module DrawRoutines

    ''' <summary>
    ''' Returns the hex head width across flats for a screw size given in drawing units. myInch is
    ''' the number of drawing units per inch. With myInch = 1, a size of 0.5 matches the 1/2 case
    ''' and returns 0.75.
    ''' </summary>
    Public Function GetHexHeadAcrossFlats(sngScrewSize As Single, myInch As Single) As Single

        ' sngScrewSize is passed ByVal, so this division changes only the local copy.
        sngScrewSize /= myInch  'convert to inches just for the purpose of comparing to table
        'across flats
        'Corrected the AF to a lowercase hex screw size instead of UNC.  Hex screws are SAE standard.
        Select Case sngScrewSize
            ' 0.19F also matches a size entered as 0.19 instead of 0.1875. Select Case tests exact
            ' equality, so any size not listed drops to Case Else.
            Case 0.1875, 0.19F '3/16 In
                Return CSng(0.3125 * myInch) '5/16 In
            Case 0.25 '1/4 In
                Return CSng(0.4375 * myInch) '7/16 In
            Case 0.3125 '5/16 In
                Return CSng(0.5 * myInch) '1/2 in
            Case 0.375 '3/8 In
                Return CSng(0.5625 * myInch) '9/16 In
            Case 0.4375 '7/16 In
                Return CSng(0.625 * myInch) '5/8 In
            Case 0.5 '1/2 In
                Return CSng(0.75 * myInch) '3/4 In
            Case 0.5625 '9/16 In
                Return CSng(0.8125 * myInch) '13/16 In
            Case 0.625 '5/8 In
                Return CSng(0.9375 * myInch) '15/16 In
            Case 0.75 '3/4 In
                Return CSng(1.125 * myInch)  '1-1/8 In
            Case 0.875 '7/8 In
                Return CSng(1.3125 * myInch) '1-5/16 In
            Case 1  '1 In
                Return CSng(1.5 * myInch) '1-1/2 In
            ' Sizes not in the table get a 1 inch across-flats value rather than an error.
            Case Else
                Return 1 * myInch  '1 In
        End Select

    End Function

    ''' <summary>
    ''' Looks up the hex head height the same way as GetHexHeadAcrossFlats: convert to inches, match
    ''' exactly, scale back. With myInch = 1, a size of 0.5 returns 0.323, and unlisted sizes return
    ''' 1 inch.
    ''' </summary>
    Public Function GetHexHeadHeight(sngScrewSize As Single, myInch As Single) As Single

        sngScrewSize /= myInch  'convert to inches just for the purpose of comparing to table
        Select Case sngScrewSize
            Case 0.1875, 0.19F '3/16 In
                Return CSng(0.12 * myInch)
            Case 0.25 '1/4 In
                Return CSng(0.156 * myInch)
            Case 0.3125 '5/16 In
                Return CSng(0.23 * myInch)
            Case 0.375 '3/8 In
                Return CSng(0.295 * myInch)
            Case 0.4375 '7/16 In
                Return CSng(0.291 * myInch)
            Case 0.5 '1/2 In
                Return CSng(0.323 * myInch)
            Case 0.5625 '9/16 In
                Return CSng(0.359375 * myInch)
            Case 0.625 '5/8 In
                Return CSng(0.403 * myInch)
            Case 0.75 '3/4 In
                Return CSng(0.483 * myInch)
            Case 0.875 '7/8 In
                Return CSng(0.563 * myInch)
            Case 1  '1 In
                Return CSng(0.627 * myInch)
            Case Else
                Return 1 * myInch  '1 In
        End Select

    End Function

    ''' <summary>
    ''' myInch = 1 is treated as inch units, where 1/32 in is added, so 0.25 becomes 0.28125. For
    ''' any other myInch a flat 0.5 in drawing units is added, so 6 becomes 6.5.
    ''' </summary>
    Public Function GetClearanceHoleDia(sngScrewSize As Single, myInch As Single) As Single
        If myInch = 1 Then
            Return sngScrewSize + 0.03125
        Else
            Return sngScrewSize + 0.5
        End If
    End Function

    ''' <summary>
    ''' Draws a tapped hole as dashed cylinders: the tap diameter to dblTapDepth, and the drill
    ''' diameter to dblDrillDepth with an optional conical tip. Axis picks the world axis the hole
    ''' runs along, and TapDirection's sign picks which way along it.
    ''' </summary>
    Public Sub DrawTappedHoleRev2(
            g As Graphics, penSL As Pen, TapDirection As Int16,
            Axis As Char, dblTapDia As Single, dblDrillDia As Single, dblDrillDepth As Single, dblTapDepth As Double,
            dblTipRadians As Double, X As Double, Y As Double, Z As Double, sngZX As Single, sngShaftAngle As Single,
            Xc As Double, Yc As Double, Zc As Double, dblMaxDepth As Double, sngMateCompAngleRad As Single,
            sngEW As Single, sngNS As Single, myScale As Single)
        'note: axis will indicate the face direction
        Dim ptBuf As PointF() = Nothing
        ' Diameters below 0.01 mean the caller has no fastener hole here, so nothing is drawn.
        If dblTapDia < 0.01 Or dblDrillDia < 0.01 Then Exit Sub     'these are not fastener holes
        ' Alpha 120 makes the hidden-hole lines translucent in the caller's colour. The width is
        ' 1/g.DpiX.
        Dim penHJL As Pen = New Pen(Color.FromArgb(120, penSL.Color), 1 / g.DpiX)
        Dim dash() As Single = {4.0F, 2.0F, 4.0F, 2.0F}
        penHJL.DashPattern = dash
        ' Both depths are clamped so neither the tap nor the drill is drawn past dblMaxDepth.
        If dblMaxDepth < dblTapDepth Then dblTapDepth = dblMaxDepth
        If dblMaxDepth < dblDrillDepth Then dblDrillDepth = CSng(dblMaxDepth)
        Dim dblTipHeight As Double = 0
        ' The tip height is the cone length for the given point angle. For example, dblDrillDia =
        ' 0.25 and dblTipRadians = π/2 give 0.125 / tan(π/4) = 0.125. A zero angle leaves no tip.
        If dblTipRadians <> 0 Then dblTipHeight = (dblDrillDia / 2) / Math.Tan(dblTipRadians / 2)
        Dim blnThruHole As Boolean = True
        ' blnThruHole stays True only when the drill depth plus its tip fits inside dblMaxDepth.
        ' Otherwise the drill runs to dblMaxDepth and the tip cone is left off.
        If dblMaxDepth < dblDrillDepth + dblTipHeight Then
            dblDrillDepth = CSng(dblMaxDepth)
            blnThruHole = False
        End If
        Dim sngS As Single = 0
        Dim sngTextAngle As Single = 0
        Dim sX1 As Double, sX2 As Double, sY1 As Double, sY2 As Double, sZ1 As Double, sZ2 As Double
        'get points for top tap centerline
        If Axis = "Z" Then
            sX1 = X : sX2 = X
            sY1 = Y : sY2 = Y
            sZ1 = Z : sZ2 = Z + (dblTapDepth * TapDirection)
        ElseIf Axis = "Y" Then
            sX1 = X : sX2 = X
            sY1 = Y : sY2 = Y + (dblTapDepth * TapDirection)
            sZ1 = Z : sZ2 = Z
        ElseIf Axis = "X" Then
            sX1 = X : sX2 = X + (dblTapDepth * TapDirection)
            sY1 = Y : sY2 = Y
            sZ1 = Z : sZ2 = Z
        End If
        ' Yc is ByVal, so negating it here affects only the projection calls below, not the
        ' caller.
        Yc = -Yc
        ' The tap cylinder is drawn as two end circles joined by DrawCylinderEdgesRev2.
        DrawCircle3dRev2(g, penHJL, dblTapDia, sX1, sY1, sZ1, 0, sngShaftAngle, Xc, Yc, Zc, sngMateCompAngleRad, sngEW, sngNS, 60, myScale, 0.25, ptBuf)
        DrawCircle3dRev2(g, penHJL, dblTapDia, sX2, sY2, sZ2, 0, sngShaftAngle, Xc, Yc, Zc, sngMateCompAngleRad, sngEW, sngNS, 60, myScale, 0.25, ptBuf)
        DrawCylinderEdgesRev2(g, penHJL, Axis, dblTapDia, sX1, sY1, sZ1, dblTapDia, sX2, sY2, sZ2, Xc, Yc, Zc, sngShaftAngle, sngMateCompAngleRad, sngEW, sngNS, myScale)
        'get points for top drill
        If Axis = "Z" Then
            sZ2 = Z + (dblDrillDepth * TapDirection)
        ElseIf Axis = "Y" Then
            sY2 = Y + (dblDrillDepth * TapDirection)
        ElseIf Axis = "X" Then
            sX2 = X + (dblDrillDepth * TapDirection)
        End If
        DrawCircle3dRev2(g, penHJL, dblDrillDia, sX1, sY1, sZ1, 0, sngShaftAngle, Xc, Yc, Zc, sngMateCompAngleRad, sngEW, sngNS, 60, myScale, 0.25, ptBuf)
        DrawCircle3dRev2(g, penHJL, dblDrillDia, sX2, sY2, sZ2, 0, sngShaftAngle, Xc, Yc, Zc, sngMateCompAngleRad, sngEW, sngNS, 60, myScale, 0.25, ptBuf)
        DrawCylinderEdgesRev2(g, penHJL, Axis, dblDrillDia, sX1, sY1, sZ1, dblDrillDia, sX2, sY2, sZ2, Xc, Yc, Zc, sngShaftAngle, sngMateCompAngleRad, sngEW, sngNS, myScale)

        ' An end diameter of 0 makes the edges meet at one point, the drill tip. The offsets for
        ' this cone are taken along the hole axis from the drill end.
        If blnThruHole Then DrawCylinderEdgesRev2(g, penHJL, Axis, dblDrillDia, sX2, sY2, sZ2, 0, sX2 + If(Axis = "X", dblTipHeight * TapDirection, 0), sY2 + If(Axis = "Y", dblTipHeight * TapDirection, 0), sZ2 + If(Axis = "Z", dblTipHeight * TapDirection, 0), Xc, Yc, Zc, sngShaftAngle, sngMateCompAngleRad, sngEW, sngNS, myScale)
        'draw tip of drill
        Dim penRYT As Pen = New Pen(Color.FromArgb(120, penSL.Color), 1 / g.DpiX)
        ' This pen's long-short dash pattern sets the centerline apart from the hole outlines.
        Dim dash2() As Single = {8.0F, 4.0F, 2.0F, 4.0F}
        penRYT.DashPattern = dash2
        ' The centerline runs from the hole top to the drill end, with dblTipHeight added along the hole axis.
        DrawLine3dRev2(g, penRYT, sX1, sY1, sZ1, sX2 + If(Axis = "X", dblTipHeight * TapDirection, 0), sY2 + If(Axis = "Y", dblTipHeight * TapDirection, 0), sZ2 + If(Axis = "Z", dblTipHeight * TapDirection, 0), 0, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, sngMateCompAngleRad, myScale, 1)
        ' Both locally created pens are disposed here. penSL belongs to the caller and is left
        ' alone.
        penRYT.Dispose()
        penHJL.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a hex-head screw at X, Y, Z: a chamfered hex head of height HexHeadHeight, a circle
    ''' across the flats on the head top, the shank, and the clearance hole, all as 3D lines
    ''' projected by the module's helpers.
    ''' </summary>
    Public Sub DrawHexScrew3dRev2(g As Graphics, penSL As Pen, Direction As Int16,
                             dblScrewSize As Double, dblClearanceHoleDepth As Double,
                             dblScrewLength As Double,
                             X As Double, Y As Double, Z As Double, sngZX As Single,
                             sngShaftAngle As Single, Xc As Double, Yc As Double, Zc As Double, sngMateAngle As Single, sngMateCompAngle As Single,
                             sngEW As Single, sngNS As Single, mInch As Single, myScale As Single)
        Dim AcrossFlats As Double = GetHexHeadAcrossFlats(dblScrewSize, mInch)
        Dim HexHeadHeight As Double = GetHexHeadHeight(dblScrewSize, mInch)
        Dim ClearanceHoleDia As Double = GetClearanceHoleDia(dblScrewSize, mInch)
        Dim ptX(5, 1) As Single
        Dim i As Int16
        ' 0.866025 is cos 30°, so AF / 0.866025 / 2 is the corner radius of the hexagon. AF = 0.75
        ' gives about 0.433.
        Dim sngR As Single = CSng(AcrossFlats / 0.866025 / 2)  'Radius of hex head
        Dim dblYm As Single, dblZm As Single
        Dim ptBuf As PointF() = Nothing

        ' The six corners sit 60° apart and are turned by sngMateCompAngle, which is added
        ' directly to radians. Column 0 is added to X and column 1 to Y below.
        For i = 0 To 5
            ptX(i, 0) = CSng(Math.Sin(i / 6 * 2 * Math.PI + sngMateCompAngle) * sngR)
            ptX(i, 1) = CSng(Math.Cos(i / 6 * 2 * Math.PI + sngMateCompAngle) * sngR)
        Next
        ' The head height is signed by Direction, so the head extends toward +Z or −Z from Z.
        HexHeadHeight *= Direction
        ' Corners 0 to 4 each draw their bottom edge and a chamfer V. The V runs from the corner
        ' at 90% of head height up to the flat's midpoint at full height, then down to the next
        ' corner. A vertical edge follows at the next corner. The edge from corner 5 back to 0 is
        ' drawn after the loop.
        For i = 0 To 4
            DrawLine3dRev2(g, penSL, ptX(i, 0) + X, ptX(i, 1) + Y, Z, ptX(i + 1, 0) + X, ptX(i + 1, 1) + Y, Z, 0, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, sngMateAngle, myScale, Direction)
            dblYm = (ptX(i, 0) + ptX(i + 1, 0)) / 2
            dblZm = (ptX(i, 1) + ptX(i + 1, 1)) / 2
            DrawLine3dRev2(g, penSL, ptX(i, 0) + X, ptX(i, 1) + Y, Z + (HexHeadHeight * 0.9F), (dblYm + X), (dblZm + Y), Z + HexHeadHeight, 0, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, sngMateAngle, myScale, 1)
            DrawLine3dRev2(g, penSL, (dblYm + X), (dblZm + Y), Z + HexHeadHeight, ptX(i + 1, 0) + X, ptX(i + 1, 1) + Y, Z + (HexHeadHeight * 0.9F), 0, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, sngMateAngle, myScale, 1)
            DrawLine3dRev2(g, penSL, ptX(i + 1, 0) + X, ptX(i + 1, 1) + Y, Z + (HexHeadHeight * 0.9F), ptX(i + 1, 0) + X, ptX(i + 1, 1) + Y, Z, 0, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, sngMateAngle, myScale, 1)
        Next
        ' Closes the hexagon with the same set of lines for the corner 5 to 0 flat.
        DrawLine3dRev2(g, penSL, ptX(5, 0) + X, ptX(5, 1) + Y, Z, ptX(0, 0) + X, ptX(0, 1) + Y, Z, 0, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, sngMateAngle, myScale, 1)
        dblYm = (ptX(5, 0) + ptX(0, 0)) / 2
        dblZm = (ptX(5, 1) + ptX(0, 1)) / 2
        DrawLine3dRev2(g, penSL, ptX(5, 0) + X, ptX(5, 1) + Y, Z + (HexHeadHeight * 0.9F), (dblYm + X), (dblZm + Y), Z + HexHeadHeight, 0, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, sngMateAngle, myScale, 1)
        DrawLine3dRev2(g, penSL, (dblYm + X), (dblZm + Y), Z + HexHeadHeight, ptX(0, 0) + X, ptX(0, 1) + Y, Z + (HexHeadHeight * 0.9F), 0, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, sngMateAngle, myScale, 1)
        DrawLine3dRev2(g, penSL, ptX(0, 0) + X, ptX(0, 1) + Y, Z + (HexHeadHeight * 0.9F), ptX(0, 0) + X, ptX(0, 1) + Y, Z, 0, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, sngMateAngle, myScale, 1)

        ' The circle with diameter AcrossFlats touches each flat on the head top. sngMateAngle is
        ' converted from degrees to radians for the circle routine.
        DrawCircle3dRev2(g, penSL, AcrossFlats, X, Y, Z + HexHeadHeight, 0, sngShaftAngle, Xc, Yc, Zc, sngMateAngle * (PI / 180), sngEW, sngNS, 60, myScale, 0.25, ptBuf)

        Dim penRYT As Pen = New Pen(Color.FromArgb(120, penSL.Color), 1 / g.DpiX)
        Dim dash() As Single = {4.0F, 2.0F, 4.0F, 2.0F}
        penRYT.DashPattern = dash
        ' The shank is the screw diameter, running from Z to Z + dblScrewLength.
        DrawCircle3dRev2(g, penRYT, dblScrewSize, X, Y, Z, 0, sngShaftAngle, Xc, Yc, Zc, sngMateAngle * (PI / 180), sngEW, sngNS, 60, myScale, 0.25, ptBuf)
        DrawCylinderEdgesRev2(g, penRYT, "X", dblScrewSize, X, Y, Z, dblScrewSize, X, Y, Z + dblScrewLength, Xc, Yc, Zc, sngShaftAngle, sngMateAngle, sngEW, sngNS, myScale)
        'clearance
        DrawCircle3dRev2(g, penRYT, ClearanceHoleDia, X, Y, Z, 0, sngShaftAngle, Xc, Yc, Zc, sngMateAngle * (PI / 180), sngEW, sngNS, 60, myScale, 0.25, ptBuf)
        DrawCircle3dRev2(g, penRYT, ClearanceHoleDia, X, Y, Z + dblClearanceHoleDepth, 0, sngShaftAngle, Xc, Yc, Zc, sngMateAngle * (PI / 180), sngEW, sngNS, 60, myScale, 0.25, ptBuf)
        DrawCylinderEdgesRev2(g, penRYT, "X", ClearanceHoleDia, X, Y, Z + dblClearanceHoleDepth, ClearanceHoleDia, X, Y, Z, Xc, Yc, Zc, sngShaftAngle, sngMateAngle, sngEW, sngNS, myScale)
        Dim penRYT2 As Pen = New Pen(Color.FromArgb(120, penSL.Color), 1 / g.DpiX)
        Dim dash2() As Single = {8.0F, 4.0F, 2.0F, 4.0F}
        penRYT2.DashPattern = dash2
        ' The centerline starts at the head top, Z + HexHeadHeight, and ends at the screw tip.
        DrawLine3dRev2(g, penRYT2, X, Y, Z + HexHeadHeight, X, Y, Z + dblScrewLength, 0, sngShaftAngle, Xc, Yc, Zc, sngEW, sngNS, sngMateAngle, myScale, 1)
        penRYT2.Dispose()
        penRYT.Dispose()
    End Sub
    ''' <summary>
    ''' Draws gear pitch lines on the pitch diameter Pd between axial positions Width1 and Width2.
    ''' Projection goes through RotatePoint3dRev3 or DrawHelix3d, with pitch circles at both widths.
    ''' </summary>
    Public Sub DrawPitchLinesRev3(g As Graphics, myPen As Pen, Pd As Double, Width1 As Single, Width2 As Single, sngEW As Single, sngNS As Single, Xc As Double, Yc As Double, Zc As Double,
                                  HelixAngle As Double, Hand As HelixDirection, NumOfTeeth As Int16, sngMateCompAngleRad As Single, OnTooth As Boolean, myShaftAngle As Double, Scale As Single)
        ' While the mouse-down smoothing flag is set, no pitch lines are drawn at all.
        If blnMouseDownSmoothing Then Exit Sub
        Dim a As Single = CSng(Pd / 2)
        Dim i, X1, Y1, X2, Y2 As Single
        Dim sin_a As Single = -Sin(sngNS * (PI / 180))
        Dim cos_a As Single = Cos(sngNS * (PI / 180))
        Dim sin_b As Single = Sin(sngEW * (PI / 180))
        Dim cos_b As Single = Cos(sngEW * (PI / 180))
        ' The pen's alpha and colour come from the pitch-line options, so these lines follow the
        ' user's settings rather than myPen.
        Dim penRYT As Pen = New Pen(Color.FromArgb(objOptions.Color_Pitch_Line_Intensity.GetHashCode, objOptions.Color_Pitch_Line), 1 / g.DpiX)
        Dim dash() As Single = {2.0F, 2.0F, 15.0F, 2.0F, 2.0F, 2.0F}
        penRYT.DashPattern = dash
        Dim mRotation As Single, mDelta As Single
        ' Tooth lines are drawn only for more than 3 teeth. The pitch circles below are drawn for
        ' any tooth count.
        If NumOfTeeth > 3 Then
            If OnTooth = True Then
                ' OnTooth starts the lines half a tooth pitch along (π / N), so they fall between
                ' the tooth-space positions. With N = 20 the start is 0.157 rad and the step is
                ' 0.314 rad.
                mRotation = CSng(PI / NumOfTeeth)
                mDelta = CSng(PI * 2)
            Else
                mRotation = 0
                mDelta = CSng(PI * 2)
            End If
            For i = mRotation To mDelta Step CSng(2 * PI / NumOfTeeth)
                ' A helix angle that rounds to 0 at 4 decimals is treated as a spur gear, which
                ' gets straight lines parallel to the axis.
                If Math.Round(HelixAngle, 4) = 0 Then
                    X1 = CSng(Cos(i + sngMateCompAngleRad) * a)
                    Y1 = CSng(Sin(i + sngMateCompAngleRad) * a)
                    X2 = X1
                    Y2 = Y1
                    Dim p1() As Double
                    Dim p2() As Double
                    ' At a 90° shaft angle, Yc is negated and no mate compensation angle is passed
                    ' to the rotation. Otherwise Yc keeps its sign and sngMateCompAngleRad is
                    ' applied.
                    If myShaftAngle = 90 Then
                        p1 = RotatePoint3dRev3(X1, Y1, Width1, Xc, -Yc, -Zc, 0, CSng(myShaftAngle), 0, sngEW, sngNS)
                        p2 = RotatePoint3dRev3(X2, Y2, Width2, Xc, -Yc, -Zc, 0, CSng(myShaftAngle), 0, sngEW, sngNS)
                    Else
                        p1 = RotatePoint3dRev3(X1, Y1, Width1, Xc, Yc, -Zc, 0, CSng(myShaftAngle), sngMateCompAngleRad, sngEW, sngNS)
                        p2 = RotatePoint3dRev3(X2, Y2, Width2, Xc, Yc, -Zc, 0, CSng(myShaftAngle), sngMateCompAngleRad, sngEW, sngNS)
                    End If
                    X1 = p1(0)
                    Y1 = p1(1)
                    X2 = p2(0)
                    Y2 = p2(1)
                    g.DrawLine(penRYT, X1 * Scale, Y1 * Scale, X2 * Scale, Y2 * Scale)
                Else
                    ' Helical teeth are drawn by DrawHelix3d, starting at the tooth angle plus the
                    ' mate compensation angle.
                    DrawHelix3d(g, penRYT, Pd, Width1, Width2, sngEW, sngNS, Xc, Yc, Zc, HelixAngle, Hand, NumOfTeeth, i + sngMateCompAngleRad, myShaftAngle, Scale)
                End If
            Next i
        End If
        Dim ptBuf As PointF() = Nothing
        ' The pitch circles at both widths use the same Yc sign rule as the straight lines above.
        If myShaftAngle = 90 Then
            DrawCircle3dRev2(g, penRYT, Pd, 0, 0, Width1, 0, CSng(myShaftAngle), Xc, -Yc, Zc, 0, sngEW, sngNS, 150, Scale, 0.25, ptBuf)
            DrawCircle3dRev2(g, penRYT, Pd, 0, 0, Width2, 0, CSng(myShaftAngle), Xc, -Yc, Zc, 0, sngEW, sngNS, 150, Scale, 0.25, ptBuf)
        Else
            DrawCircle3dRev2(g, penRYT, Pd, 0, 0, Width1, 0, CSng(myShaftAngle), Xc, Yc, Zc, 0, sngEW, sngNS, 150, Scale, 0.25, ptBuf)
            DrawCircle3dRev2(g, penRYT, Pd, 0, 0, Width2, 0, CSng(myShaftAngle), Xc, Yc, Zc, 0, sngEW, sngNS, 150, Scale, 0.25, ptBuf)
        End If
        penRYT.Dispose()
    End Sub
    ''' <summary>
    ''' Older pitch-line routine that rotates points itself. Each point is rotated about Y by sngEW,
    ''' then about X by sngNS, and only the rotated X and Y are drawn. Face gears get radial lines
    ''' on one face instead of axial lines.
    ''' </summary>
    Public Sub DrawPitchLines(g As Graphics, myPen As Pen, Pd As Double, Width1 As Single, Width2 As Single,
                              sngEW As Single, sngNS As Single, Xc As Double, Yc As Double, Zc As Double,
                              HelixAngle As Double, Hand As HelixDirection, NumOfTeeth As Int16, Rotation As Single, OnTooth As Boolean, blnFaceGear As Boolean, Scale As Single)
        If blnMouseDownSmoothing Then Exit Sub
        Dim a As Single = CSng(Pd / 2)
        Dim i, X1, Y1, X2, Y2, Z1, Z2, X3, Z3, sngFaceWidth As Single
        Dim sin_a As Single = -Sin(sngNS * (PI / 180))
        Dim cos_a As Single = Cos(sngNS * (PI / 180))
        Dim sin_b As Single = Sin(sngEW * (PI / 180))
        Dim cos_b As Single = Cos(sngEW * (PI / 180))
        Dim penRYT As Pen = New Pen(Color.FromArgb(objOptions.Color_Pitch_Line_Intensity.GetHashCode, objOptions.Color_Pitch_Line), 1 / g.DpiX)
        Dim dash() As Single = {2.0F, 2.0F, 15.0F, 2.0F, 2.0F, 2.0F}
        penRYT.DashPattern = dash
        Dim mRotation As Single, mDelta As Single
        ' Only the non-face-gear branch draws the two pitch circles.
        If Not blnFaceGear Then
            If NumOfTeeth > 3 Then
                If OnTooth = True Then
                    mRotation = CSng(PI / NumOfTeeth)
                    mDelta = CSng(PI * 2)
                Else
                    mRotation = 0
                    mDelta = CSng(PI * 2)
                End If
                For i = mRotation To mDelta Step CSng(2 * PI / NumOfTeeth)
                    If Math.Round(HelixAngle, 4) = 0 Then
                        ' Rotation is subtracted from the tooth angle, and the pitch point is
                        ' offset by the gear centre Xc, Yc.
                        X1 = CSng(Cos(i - Rotation) * a + Xc)
                        Y1 = CSng(Sin(i - Rotation) * a + Yc)
                        X2 = X1
                        Y2 = Y1
                        ' These lines rotate by sngEW about the Y axis, using depth Zc + Width1
                        ' for the first end. The next three lines rotate by sngNS about the X
                        ' axis. The second end repeats the same steps at Zc + Width2.
                        X3 = CSng((X1 * cos_b) + ((Zc + Width1) * sin_b))
                        Z3 = CSng(X1 * sin_b - ((Zc + Width1) * cos_b))
                        Z1 = (Y1 * sin_a) + (cos_a * Z3)
                        Y1 = (Y1 * cos_a) - (sin_a * Z3)
                        X1 = X3
                        X3 = CSng((X2 * cos_b) + ((Zc + Width2) * sin_b))
                        Z3 = CSng(X2 * sin_b - ((Zc + Width2) * cos_b))
                        Z2 = (Y2 * sin_a) + (cos_a * Z3)
                        Y2 = (Y2 * cos_a) - (sin_a * Z3)
                        X2 = X3
                        ' A line whose rotated X1 reaches 1000 or more is not drawn.
                        If Math.Abs(X1) < 1000 Then g.DrawLine(penRYT, X1 * Scale, Y1 * Scale, X2 * Scale, Y2 * Scale)
                    Else
                        DrawHelix3d(g, penRYT, Pd, Width1, Width2, sngEW, sngNS, Xc, Yc, Zc, HelixAngle, Hand, NumOfTeeth, i + Rotation, 0, Scale)
                    End If
                Next i
            End If
            DrawCircle3d(g, penRYT, Pd, Xc, Yc, Zc + Width2, 0, sngEW, sngNS, 60, Scale, 0.25, False, 0)
            DrawCircle3d(g, penRYT, Pd, Xc, Yc, Zc + Width1, 0, sngEW, sngNS, 60, Scale, 0.25, False, 0)
        Else
            ' Face gear lines run outward in the face from the pitch radius to Pd/2 + 2·Width1.
            ' With Pd = 2 and Width1 = 0.5, that is from radius 1 to radius 2.
            sngFaceWidth = CSng(Pd / 2 + (Width1 * 2))
            If NumOfTeeth > 3 Then
                If OnTooth = True Then
                    mRotation = CSng(PI / NumOfTeeth)
                    mDelta = CSng(PI * 2)
                Else
                    mRotation = 0
                    mDelta = CSng(PI * 2)
                End If
                For i = mRotation To mDelta Step CSng(2 * PI / NumOfTeeth)
                    ' The sine is negated here, so face gear angles run the opposite way from the
                    ' non-face branch. Both ends lie at depth Zc + Width2.
                    X1 = CSng(Cos(i - Rotation) * a + Xc)
                    Y1 = CSng(-Sin(i - Rotation) * a + Yc)
                    X2 = CSng(Cos(i - Rotation) * sngFaceWidth + Xc)
                    Y2 = CSng(-Sin(i - Rotation) * sngFaceWidth + Yc)
                    X3 = CSng((X1 * cos_b) + ((Zc + Width2) * sin_b))
                    Z3 = CSng(X1 * sin_b - ((Zc + Width2) * cos_b))
                    Z1 = (Y1 * sin_a) + (cos_a * Z3)
                    Y1 = (Y1 * cos_a) - (sin_a * Z3)
                    X1 = X3
                    X3 = CSng((X2 * cos_b) + ((Zc + Width2) * sin_b))
                    Z3 = CSng(X2 * sin_b - ((Zc + Width2) * cos_b))
                    Z2 = (Y2 * sin_a) + (cos_a * Z3)
                    Y2 = (Y2 * cos_a) - (sin_a * Z3)
                    X2 = X3
                    g.DrawLine(penRYT, X1 * Scale, Y1 * Scale, X2 * Scale, Y2 * Scale)
                Next i
            End If
        End If
        penRYT.Dispose()
    End Sub

    ''' <summary>
    ''' Draws pitch lines on a cone whose apex is ApexOffset along the axis from the pitch circle.
    ''' Each line runs from the pitch circle toward the apex for Length, measured along the cone's
    ''' slant.
    ''' </summary>
    Public Sub DrawConicalPitchLines(g As Graphics, myPen As Pen, Pd As Double, ApexOffset As Double, Length As Double,
                              sngMateAngle As Single, sngEW As Single, sngNS As Single, Xc As Double, Yc As Double, Zc As Double,
                              HelixAngle As Double, Hand As HelixDirection, NumOfTeeth As Int16, Rotation As Single, OnTooth As Boolean,
                              Scale As Single)
        If blnMouseDownSmoothing Then Exit Sub
        Dim a As Single = CSng(Pd / 2)
        Dim i, X1, Y1, sin_a, cos_a, sin_b, cos_b As Single
        sin_a = -Sin(sngNS * (PI / 180))
        cos_a = Cos(sngNS * (PI / 180))
        sin_b = Sin(sngEW * (PI / 180))
        cos_b = Cos(sngEW * (PI / 180))
        Dim penRYT As Pen = New Pen(Color.FromArgb(objOptions.Color_Pitch_Line_Intensity.GetHashCode, objOptions.Color_Pitch_Line), 1 / g.DpiX)
        Dim dash() As Single = {2.0F, 2.0F, 15.0F, 2.0F, 2.0F, 2.0F}
        penRYT.DashPattern = dash
        penRYT.Color = Color.FromArgb(objOptions.Color_Pitch_Line_Intensity.GetHashCode, objOptions.Color_Pitch_Line)
        Dim mRotation As Single, mDelta As Single
        If NumOfTeeth > 3 Then
            ' The square root is the slant distance from the apex to the pitch circle, and dblA is
            ' the fraction of that distance left after Length. For example, ApexOffset 3 and Pd 8
            ' give a slant of 5, so Length 1 gives dblA = 0.8.
            Dim dblA As Double = 1 - Length / Sqrt((ApexOffset ^ 2) + ((Pd / 2) ^ 2))
            If OnTooth = True Then
                mRotation = CSng(PI / NumOfTeeth)
                mDelta = CSng(PI * 2)
            Else
                mRotation = 0
                mDelta = CSng(PI * 2)
            End If
            For i = mRotation To mDelta Step CSng(2 * PI / NumOfTeeth)
                If Math.Round(HelixAngle, 4) = 0 Then
                    ' X1 and Y1 depend only on Rotation. The tooth angle i is handed to DrawLine3d
                    ' as a separate argument, and scaling the point by dblA moves it toward the
                    ' apex.
                    X1 = CSng(Cos(Rotation) * a)
                    Y1 = CSng(-Sin(Rotation) * a)
                    DrawLine3d(g, penRYT, X1 * dblA, Y1 * dblA, ApexOffset * dblA, X1, Y1, ApexOffset, 0, 0, Zc, sngMateAngle,
                               sngEW, sngNS, i, Scale, 1)
                Else
                End If
            Next i
        End If
        ' The pitch circle is drawn at Zc + ApexOffset, tilted by sngMateAngle.
        DrawCircle3d(g, penRYT, Pd, Xc, Yc, Zc + ApexOffset, sngMateAngle, sngEW, sngNS, 60, Scale, 0.25, False, 0)
        penRYT.Dispose()
    End Sub

    ''' <summary>
    ''' Conical pitch lines through the Rev2 helpers. Each line and the pitch circle are placed at
    ''' X, Y, Z and tilted by sngZX and sngZY. There is no helix input, so every tooth line is drawn
    ''' straight.
    ''' </summary>
    Public Sub DrawConicalPitchLinesRev2(g As Graphics, myPen As Pen, Pd As Double, ApexOffset As Double, Length As Double, X As Double, Y As Double, Z As Double,
                                  sngZX As Single, sngZY As Single, sngEW As Single, sngNS As Single, Xc As Double, Yc As Double, Zc As Double,
                                  NumOfTeeth As Int16, Rotation As Single, OnTooth As Boolean, Scale As Single)
        If blnMouseDownSmoothing Then Exit Sub
        Dim a As Single = CSng(Pd / 2)
        Dim i, X1, Y1, sin_a, cos_a, sin_b, cos_b As Single
        sin_a = -Sin(sngNS * (PI / 180))
        cos_a = Cos(sngNS * (PI / 180))
        sin_b = Sin(sngEW * (PI / 180))
        cos_b = Cos(sngEW * (PI / 180))
        Dim penRYT As Pen = New Pen(Color.FromArgb(objOptions.Color_Pitch_Line_Intensity.GetHashCode, objOptions.Color_Pitch_Line), 1 / g.DpiX)
        Dim dash() As Single = {2.0F, 2.0F, 15.0F, 2.0F, 2.0F, 2.0F}
        penRYT.DashPattern = dash
        penRYT.Color = Color.FromArgb(objOptions.Color_Pitch_Line_Intensity.GetHashCode, objOptions.Color_Pitch_Line)
        Dim mRotation As Single, mDelta As Single
        If NumOfTeeth > 3 Then
            ' dblA is the same slant fraction as in DrawConicalPitchLines: 1 − Length /
            ' √(ApexOffset² + (Pd/2)²).
            Dim dblA As Double = 1 - Length / Sqrt((ApexOffset ^ 2) + ((Pd / 2) ^ 2))
            If OnTooth = True Then
                mRotation = CSng(PI / NumOfTeeth)
                mDelta = CSng(PI * 2)
            Else
                mRotation = 0
                mDelta = CSng(PI * 2)
            End If
            For i = mRotation To mDelta Step CSng(2 * PI / NumOfTeeth)
                X1 = CSng(Cos(Rotation) * a)
                Y1 = CSng(-Sin(Rotation) * a)
                ' Each line runs from the dblA-scaled point to the pitch circle point, with the
                ' tooth angle i passed to DrawLine3dRev2.
                DrawLine3dRev2(g, penRYT, X1 * dblA, Y1 * dblA, ApexOffset * dblA, X1, Y1, ApexOffset, sngZX, sngZY, Xc, Yc, Zc, sngEW, sngNS,
                           i, Scale, 1)
            Next i
        End If
        Dim ptBuf As PointF() = Nothing
        ' The pitch circle is centred at X, Y and offset ApexOffset along Z.
        DrawCircle3dRev2(g, penRYT, Pd, X, Y, Z + ApexOffset, sngZX, sngZY, Xc, Yc, Zc, 0, sngEW, sngNS, 60, Scale, 0.25, ptBuf)
        penRYT.Dispose()
    End Sub

End Module
