' Draws wireframe solids in a 3-D view: box outlines with an optional translucent face fill, and
' the pair of straight edges joining two circles of possibly different diameter along a shared
' axis. The box routines pass each edge to DrawLine3d or DrawLine3dRev2 and each fill corner to
' the matching point-rotation helper, then scale the corners through AddPoint. The cylinder
' routines do their trigonometry inline. They move the end centres through mate, shaft, east-west
' and north-south rotations, find the screen direction of the projected axis with
' CalculateLineAngle, and offset each end by its radius at right angles to that axis.
' DrawEdgesBetween2Circles turns two end depths into the centre-and-half-width form that
' DrawCylinderEdges takes, and every routine draws straight onto the supplied Graphics.
Partial Module DrawRoutines

    ''' <summary>
    ''' Draws a box whose corners take X1 or X2, Y1 or Y2, and depth Width1 or Width2, as twelve
    ''' DrawLine3d edges: four round the Width1 face, four round the Width2 face, and four joining
    ''' them. Every call passes Xc, Yc, Zc as the rotation origin with the same view angles and
    ''' Scale, so all edges share one projection.
    ''' </summary>
    Public Sub DrawCube3d(
            ByVal g As System.Drawing.Graphics, _
            ByVal myPen As System.Drawing.Pen, _
            ByVal Transperent As Integer, _
            ByVal X1 As Double, _
            ByVal Y1 As Double, _
            ByVal Z1 As Double, _
            ByVal X2 As Double, _
            ByVal Y2 As Double, _
            ByVal Z2 As Double, _
            ByVal Xc As Double, _
            ByVal Yc As Double, _
            ByVal Zc As Double, _
            ByVal gXc As Double, _
            ByVal gYc As Double, _
            ByVal gZc As Double, _
            ByVal Width1 As Single, _
            ByVal Width2 As Single, _
            ByVal sngEW As Single, _
            ByVal sngNS As Single, _
            ByVal Rotation As Single, _
            ByVal Scale As Single)

        DrawLine3d(g, myPen, X1, Y1, Width1, X2, Y1, Width1, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3d(g, myPen, X2, Y1, Width1, X2, Y2, Width1, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3d(g, myPen, X2, Y2, Width1, X1, Y2, Width1, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3d(g, myPen, X1, Y2, Width1, X1, Y1, Width1, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3d(g, myPen, X1, Y1, Width2, X2, Y1, Width2, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3d(g, myPen, X2, Y1, Width2, X2, Y2, Width2, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3d(g, myPen, X2, Y2, Width2, X1, Y2, Width2, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3d(g, myPen, X1, Y2, Width2, X1, Y1, Width2, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, Scale, -1)
        ' These four edges join each corner of the Width1 face to the same corner of the Width2
        ' face.
        DrawLine3d(g, myPen, X1, Y1, Width1, X1, Y1, Width2, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3d(g, myPen, X2, Y2, Width1, X2, Y2, Width2, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3d(g, myPen, X1, Y2, Width1, X1, Y2, Width2, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3d(g, myPen, X2, Y1, Width1, X2, Y1, Width2, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, Scale, -1)

        '=================== Fill bar transparently ===============================
        If Transperent > 0 And Not Default1.blnMouseDownSmoothing Then

            ' Five slots, indexes 0 to 4, hold the rectangle's four corners plus the first corner
            ' again; each branch below makes exactly five AddPoint calls to fill them.
            Dim myPoints(4) As PointF
            Dim dblX, dblY, dblZ As Double

            Dim sngThisSideOfZero As Single = 0
            ' ThisSideOfZero picks the face to fill from the view angles, and its result also
            ' becomes the alpha multiplier at the brush. A positive result selects the Width2
            ' face; a zero result triggers a second query with True and selects the Width1 face.
            sngThisSideOfZero = ThisSideOfZero(False, sngEW, sngNS)
            If sngThisSideOfZero > 0 Then
                ' Corners are rotated with scale 1 and scaled once inside AddPoint. They are
                ' visited X1Y1, X1Y2, X2Y2, X2Y1 in order round the rectangle, so the polygon does
                ' not cross itself.
                RotatePoint3dWithOrigin(X1, Y1, Width2, dblX, dblY, dblZ, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, 1, -1)
                Call AddPoint(myPoints, dblX, dblY, Scale)

                RotatePoint3dWithOrigin(X1, Y2, Width2, dblX, dblY, dblZ, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, 1, -1)
                Call AddPoint(myPoints, dblX, dblY, Scale)

                RotatePoint3dWithOrigin(X2, Y2, Width2, dblX, dblY, dblZ, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, 1, -1)
                Call AddPoint(myPoints, dblX, dblY, Scale)

                RotatePoint3dWithOrigin(X2, Y1, Width2, dblX, dblY, dblZ, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, 1, -1)
                Call AddPoint(myPoints, dblX, dblY, Scale)

                RotatePoint3dWithOrigin(X1, Y1, Width2, dblX, dblY, dblZ, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, 1, -1)
                Call AddPoint(myPoints, dblX, dblY, Scale)
            End If

            ' The block above never changes sngThisSideOfZero, so when that block has run this
            ' test fails and at most one face is collected.
            If sngThisSideOfZero = 0 Then
                ' The result of this second call replaces the zero, so it sets the opacity of the
                ' Width1 face.
                sngThisSideOfZero = ThisSideOfZero(True, sngEW, sngNS)

                RotatePoint3dWithOrigin(X1, Y1, Width1, dblX, dblY, dblZ, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, 1, -1)
                Call AddPoint(myPoints, dblX, dblY, Scale)

                RotatePoint3dWithOrigin(X1, Y2, Width1, dblX, dblY, dblZ, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, 1, -1)
                Call AddPoint(myPoints, dblX, dblY, Scale)

                RotatePoint3dWithOrigin(X2, Y2, Width1, dblX, dblY, dblZ, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, 1, -1)
                Call AddPoint(myPoints, dblX, dblY, Scale)

                RotatePoint3dWithOrigin(X2, Y1, Width1, dblX, dblY, dblZ, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, 1, -1)
                Call AddPoint(myPoints, dblX, dblY, Scale)

                RotatePoint3dWithOrigin(X1, Y1, Width1, dblX, dblY, dblZ, Xc, Yc, Zc, 0, sngEW, sngNS, Rotation, 1, -1)
                Call AddPoint(myPoints, dblX, dblY, Scale)
            End If

            ' Alpha is Transperent times the face factor, converted to an integer. For example,
            ' Transperent 200 with a factor of 0.5 gives alpha 100 over the pen's colour.
            ' Color.FromArgb throws ArgumentException when the product falls outside 0 to 255.
            Dim PolyBrush As SolidBrush = New SolidBrush(Color.FromArgb(Transperent * sngThisSideOfZero, myPen.Color))

            ' Setup a GraphicsPath to draw with.
            Dim PolyPath As New _
                Drawing2D.GraphicsPath()
            ' Make a polygon.
            PolyPath.AddPolygon(myPoints)
            ' Make a Region from the polygon.
            Dim PolyRegion As New _
                Region(PolyPath)
            ' FillRegion needs a Region, hence the path-to-region step. Because the fill is
            ' painted after the edges, the translucent face tints the outline where the two
            ' overlap.
            g.FillRegion(PolyBrush, PolyRegion)

            ' Release resources.
            PolyBrush.Dispose()
            ' Brush, region and path hold GDI+ handles, so they are released here as soon as the
            ' fill is done.
            PolyRegion.Dispose()
            PolyPath.Dispose()
            '=================== Fill bar transparently ===============================

        End If

    End Sub

    ''' <summary>
    ''' Draws the same box and face fill as DrawCube3d, but edges go through DrawLine3dRev2 and fill
    ''' corners through RotatePoint3dRev2, which returns the rotated point as an array instead of
    ''' through output arguments. It fills whenever Transperent is positive, with no check of
    ''' Default1.blnMouseDownSmoothing.
    ''' </summary>
    Public Sub DrawCube3dRev2(
            ByVal g As System.Drawing.Graphics, _
            ByVal myPen As System.Drawing.Pen, _
            ByVal Transperent As Integer, _
            ByVal X1 As Double, _
            ByVal Y1 As Double, _
            ByVal Z1 As Double, _
            ByVal X2 As Double, _
            ByVal Y2 As Double, _
            ByVal Z2 As Double, _
            ByVal Xc As Double, _
            ByVal Yc As Double, _
            ByVal Zc As Double, _
            ByVal Width1 As Single, _
            ByVal Width2 As Single, _
            ByVal sngEW As Single, _
            ByVal sngNS As Single, _
            ByVal Rotation As Single, _
            ByVal Scale As Single)

        ' DrawLine3dRev2 takes two zero arguments before the centre, so its argument order differs
        ' from DrawLine3d's and calls cannot be moved between the two unchanged. The edge order
        ' matches DrawCube3d: Width1 face, Width2 face, then connectors.
        DrawLine3dRev2(g, myPen, X1, Y1, Width1, X2, Y1, Width1, 0, 0, Xc, Yc, Zc, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3dRev2(g, myPen, X2, Y1, Width1, X2, Y2, Width1, 0, 0, Xc, Yc, Zc, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3dRev2(g, myPen, X2, Y2, Width1, X1, Y2, Width1, 0, 0, Xc, Yc, Zc, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3dRev2(g, myPen, X1, Y2, Width1, X1, Y1, Width1, 0, 0, Xc, Yc, Zc, sngEW, sngNS, Rotation, Scale, -1)

        DrawLine3dRev2(g, myPen, X1, Y1, Width2, X2, Y1, Width2, 0, 0, Xc, Yc, Zc, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3dRev2(g, myPen, X2, Y1, Width2, X2, Y2, Width2, 0, 0, Xc, Yc, Zc, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3dRev2(g, myPen, X2, Y2, Width2, X1, Y2, Width2, 0, 0, Xc, Yc, Zc, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3dRev2(g, myPen, X1, Y2, Width2, X1, Y1, Width2, 0, 0, Xc, Yc, Zc, sngEW, sngNS, Rotation, Scale, -1)

        DrawLine3dRev2(g, myPen, X1, Y1, Width1, X1, Y1, Width2, 0, 0, Xc, Yc, Zc, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3dRev2(g, myPen, X2, Y2, Width1, X2, Y2, Width2, 0, 0, Xc, Yc, Zc, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3dRev2(g, myPen, X1, Y2, Width1, X1, Y2, Width2, 0, 0, Xc, Yc, Zc, sngEW, sngNS, Rotation, Scale, -1)
        DrawLine3dRev2(g, myPen, X2, Y1, Width1, X2, Y1, Width2, 0, 0, Xc, Yc, Zc, sngEW, sngNS, Rotation, Scale, -1)

        '=================== Fill bar transparently ===============================
        If Transperent > 0 Then

            Dim myPoints(4) As PointF

            Dim sngThisSideOfZero As Single = 0
            sngThisSideOfZero = ThisSideOfZero(False, sngEW, sngNS)
            ' Each RotatePoint3dRev2 call replaces this array with the one it returns. Only
            ' indexes 0 and 1 reach AddPoint, so the depth value is dropped.
            Dim TempPoint3D(2) As Double
            If sngThisSideOfZero > 0 Then
                ' Fill corners pass the rotation negated, whereas the edge calls above pass
                ' Rotation as given. Keep this pairing in mind when changing the sign handling of
                ' either helper, so the face stays under its edges.
                TempPoint3D = RotatePoint3dRev2(X1, Y1, Width2, 0, 0, Xc, Yc, Zc, -Rotation, sngEW, sngNS)
                Call AddPoint(myPoints, TempPoint3D(0), TempPoint3D(1), Scale)

                TempPoint3D = RotatePoint3dRev2(X1, Y2, Width2, 0, 0, Xc, Yc, Zc, -Rotation, sngEW, sngNS)
                Call AddPoint(myPoints, TempPoint3D(0), TempPoint3D(1), Scale)

                TempPoint3D = RotatePoint3dRev2(X2, Y2, Width2, 0, 0, Xc, Yc, Zc, -Rotation, sngEW, sngNS)
                Call AddPoint(myPoints, TempPoint3D(0), TempPoint3D(1), Scale)

                TempPoint3D = RotatePoint3dRev2(X2, Y1, Width2, 0, 0, Xc, Yc, Zc, -Rotation, sngEW, sngNS)
                Call AddPoint(myPoints, TempPoint3D(0), TempPoint3D(1), Scale)

                TempPoint3D = RotatePoint3dRev2(X1, Y1, Width2, 0, 0, Xc, Yc, Zc, -Rotation, sngEW, sngNS)
                Call AddPoint(myPoints, TempPoint3D(0), TempPoint3D(1), Scale)
            End If

            ' As in DrawCube3d, this test sees the value left by the first query, so only one face
            ' is collected.
            If sngThisSideOfZero = 0 Then
                sngThisSideOfZero = ThisSideOfZero(True, sngEW, sngNS)

                TempPoint3D = RotatePoint3dRev2(X1, Y1, Width1, 0, 0, Xc, Yc, Zc, -Rotation, sngEW, sngNS)
                Call AddPoint(myPoints, TempPoint3D(0), TempPoint3D(1), Scale)

                TempPoint3D = RotatePoint3dRev2(X1, Y2, Width1, 0, 0, Xc, Yc, Zc, -Rotation, sngEW, sngNS)
                Call AddPoint(myPoints, TempPoint3D(0), TempPoint3D(1), Scale)

                TempPoint3D = RotatePoint3dRev2(X2, Y2, Width1, 0, 0, Xc, Yc, Zc, -Rotation, sngEW, sngNS)
                Call AddPoint(myPoints, TempPoint3D(0), TempPoint3D(1), Scale)

                TempPoint3D = RotatePoint3dRev2(X2, Y1, Width1, 0, 0, Xc, Yc, Zc, -Rotation, sngEW, sngNS)
                Call AddPoint(myPoints, TempPoint3D(0), TempPoint3D(1), Scale)

                TempPoint3D = RotatePoint3dRev2(X1, Y1, Width1, 0, 0, Xc, Yc, Zc, -Rotation, sngEW, sngNS)
                Call AddPoint(myPoints, TempPoint3D(0), TempPoint3D(1), Scale)
            End If

            ' The same alpha rule as DrawCube3d applies: Transperent times the face factor must
            ' land in 0 to 255 for Color.FromArgb.
            Dim PolyBrush As SolidBrush = New SolidBrush(Color.FromArgb(Transperent * sngThisSideOfZero, myPen.Color))

            ' Setup a GraphicsPath to draw with.
            Dim PolyPath As New _
                Drawing2D.GraphicsPath()
            ' Make a polygon.
            PolyPath.AddPolygon(myPoints)
            ' Make a Region from the polygon.
            Dim PolyRegion As New _
                Region(PolyPath)
            g.FillRegion(PolyBrush, PolyRegion)

            ' Release resources.
            PolyBrush.Dispose()
            PolyRegion.Dispose()
            PolyPath.Dispose()
            '=================== Fill bar transparently ===============================

        End If

    End Sub

    ''' <summary>
    ''' Connects two circles on a Z axis by giving DrawCylinderEdges their midpoint depth and a
    ''' half-length. For Z1 10 and Z2 4, the centre is 7 and the widths are 3 and -3, so the ends
    ''' land at 7+3=10 and 7-3=4. X1 and Y1 become the centre's X and Y, and Axis is passed through,
    ''' so nothing is drawn unless it is "Z".
    ''' </summary>
    Public Sub DrawEdgesBetween2Circles(ByVal g As System.Drawing.Graphics, _
            ByVal myPen As System.Drawing.Pen, _
            ByVal Axis As Char, _
            ByVal Dia1 As Double, _
            ByVal X1 As Double, _
            ByVal Y1 As Double, _
            ByVal Z1 As Double, _
            ByVal Dia2 As Double, _
            ByVal X2 As Double, _
            ByVal Y2 As Double, _
            ByVal Z2 As Double, _
            ByVal sngMateAngle As Single, _
            ByVal sngEW As Single, _
            ByVal sngNS As Single, _
            ByVal Scale As Single)


        Dim sngInterconectWidth1 As Single
        Dim sngInterconectWidth2 As Single
        Dim blnVirtual As Boolean

        ' Both results are stored as Single, so depths carry Single precision from here on.
        sngInterconectWidth1 = (Z1 - Z2) / 2
        sngInterconectWidth2 = (Z1 + Z2) / 2

        blnVirtual = False

        ' Passing the negated half-difference as Width2 places the two ends symmetrically about
        ' the centre depth.
        Call DrawCylinderEdges(g, myPen, Axis, Dia1, sngInterconectWidth1, Dia2, -sngInterconectWidth1, X1, Y1, sngInterconectWidth2, sngMateAngle, sngEW, sngNS, Scale)

    End Sub

    ''' <summary>
    ''' Draws the two straight edges of a cylinder whose axis passes through the centre (Xc, Yc,
    ''' Zc), with ends Width1 and Width2 from the centre along the axis. Dia1 is the diameter at the
    ''' first end and Dia2 at the second. Nothing is drawn unless Axis is "Z".
    ''' </summary>
    Public Sub DrawCylinderEdges(
            ByVal g As System.Drawing.Graphics,
            ByVal myPen As System.Drawing.Pen,
            ByVal Axis As Char,
            ByVal Dia1 As Double,
            ByVal Width1 As Single,
            ByVal Dia2 As Double,
            ByVal Width2 As Single,
            ByVal Xc As Double,
            ByVal Yc As Double,
            ByVal Zc As Double,
            ByVal sngMateAngle As Single,
            ByVal sngEW As Single,
            ByVal sngNS As Single,
            ByVal Scale As Single)

        Dim X1r As Single
        Dim Y1r As Single
        Dim X2r As Single
        Dim X1r2 As Single
        Dim Y1r2 As Single
        Dim X1rm As Single
        Dim Y1rm As Single
        Dim X2rm As Single
        Dim Y2rm As Single
        Dim Y1rm2 As Single
        Dim Z1rm2 As Single
        Dim Y2rm2 As Single
        Dim Z2rm2 As Single
        Dim sngSinNS As Single
        Dim sngCosNS As Single
        Dim sngSinEW As Single
        Dim sngCosEW As Single
        Dim sngSinMateAngleRad As Single
        Dim sngCosMateAngleRad As Single
        Dim dblRadius1 As Double
        Dim dblRadius2 As Double
        Dim dblAngle As Double

        dblRadius1 = Dia1 / 2
        dblRadius2 = Dia2 / 2

        ' The sine of NS is negated once here, so every later product with sngSinNS carries that
        ' sign. The other values are plain sines and cosines of degree inputs converted to
        ' radians.
        sngSinNS = -Math.Sin(sngNS * (Math.PI / 180))
        sngCosNS = Math.Cos(sngNS * (Math.PI / 180))
        sngSinEW = Math.Sin(sngEW * (Math.PI / 180))
        sngCosEW = Math.Cos(sngEW * (Math.PI / 180))

        sngSinMateAngleRad = Math.Sin(sngMateAngle * (Math.PI / 180))
        sngCosMateAngleRad = Math.Cos(sngMateAngle * (Math.PI / 180))

        If Axis = "Z" Then

            ' First the centre is placed. It is tilted by the mate angle in the Y-Z plane, turned
            ' by the east-west angle to give its screen X in X1r2, then turned by north-south to
            ' give its screen Y in Y1r2. Both edges are built around this one projected point.
            Y1rm2 = Yc * sngCosMateAngleRad + Zc * sngSinMateAngleRad
            Z1rm2 = Yc * sngSinMateAngleRad - Zc * sngCosMateAngleRad
            Y1rm = Y1rm2
            Y2rm2 = Yc * sngCosMateAngleRad + Zc * sngSinMateAngleRad
            Z2rm2 = Yc * sngSinMateAngleRad - Zc * sngCosMateAngleRad
            Y2rm2 = Y2rm2
            X1r2 = Xc * sngCosEW - Z1rm2 * sngSinEW
            X1r = Xc * sngSinEW + Z1rm2 * sngCosEW
            Y1r2 = Y1rm2 * sngCosNS - sngSinNS * X1r
            Y1r = Y1rm2 * sngCosNS + sngCosNS * X1r

            ' Next come the axis offsets of each end from the centre, lying in the Y-Z plane at
            ' the mate angle. With mate 90 and both view angles 0, Y1rm2 is -Width1 and Z1rm2 is
            ' 0, so the ends project straight up and down the screen. With every angle 0 the
            ' offsets are pure Z, and both ends project onto the same screen point.
            Y1rm2 = -Width1 * sngSinMateAngleRad
            Z1rm2 = -Width1 * sngCosMateAngleRad
            Y2rm2 = -Width2 * sngSinMateAngleRad
            Z2rm2 = -Width2 * sngCosMateAngleRad

            ' X1rm and X2rm are the screen X offsets of the two ends. X1r and X2r are their depths
            ' after east-west, which north-south mixes into the screen Y offsets below.
            X1rm = Z1rm2 * -sngSinEW
            X1r = Z1rm2 * sngCosEW
            X2rm = Z2rm2 * -sngSinEW
            X2r = Z2rm2 * sngCosEW

            Y1rm = X1r * sngSinNS + Y1rm2 * sngCosNS
            Y2rm = X2r * sngSinNS + Y2rm2 * sngCosNS

            ' The result of CalculateLineAngle is treated as degrees. Adding 90 turns the axis
            ' direction into the perpendicular along which each end's radius is laid off.
            dblAngle = 90 + CalculateLineAngle(X1rm, Y1rm, X2rm, Y2rm)
            dblAngle = dblAngle * (Math.PI / 180)

            ' Each end point is the shared centre, plus its axis offset with X taken negated, plus
            ' its own radius along the perpendicular. A Dia2 larger than Dia1 therefore splays the
            ' edge outward at the second end.
            X1rm = -X1rm + Math.Cos(dblAngle) * dblRadius1 + X1r2
            Y1rm = Y1rm - Math.Sin(dblAngle) * dblRadius1 + Y1r2
            X2rm = -X2rm + Math.Cos(dblAngle) * dblRadius2 + X1r2
            Y2rm = Y2rm - Math.Sin(dblAngle) * dblRadius2 + Y1r2
            ' Coordinates are multiplied by Scale only at the draw call; everything before is
            ' unscaled.
            g.DrawLine(myPen, X1rm * Scale, Y1rm * Scale, X2rm * Scale, Y2rm * Scale)

            ' The first edge overwrote X1rm, Y1rm, X2rm and Y2rm, so the offsets are rebuilt from
            ' the unchanged Y-Z values before the second edge.
            X1rm = Z1rm2 * -sngSinEW
            X1r = Z1rm2 * sngCosEW
            X2rm = Z2rm2 * -sngSinEW
            X2r = Z2rm2 * sngCosEW

            Y1rm = X1r * sngSinNS + Y1rm2 * sngCosNS
            Y2rm = X2r * sngSinNS + Y2rm2 * sngCosNS

            ' Adding pi flips the perpendicular, so this edge lies the same radii away on the
            ' opposite side of the axis.
            dblAngle = dblAngle + Math.PI

            X1rm = -X1rm + Math.Cos(dblAngle) * dblRadius1 + X1r2
            Y1rm = Y1rm - Math.Sin(dblAngle) * dblRadius1 + Y1r2
            X2rm = -X2rm + Math.Cos(dblAngle) * dblRadius2 + X1r2
            Y2rm = Y2rm - Math.Sin(dblAngle) * dblRadius2 + Y1r2
            g.DrawLine(myPen, X1rm * Scale, Y1rm * Scale, X2rm * Scale, Y2rm * Scale)

        End If

    End Sub

    ''' <summary>
    ''' Draws the same pair of edges for a cylinder given by two explicit end points. The Y-named
    ''' variables carry the screen horizontal and the X-named ones the screen vertical, which is why
    ''' DrawLine and CalculateLineAngle receive the Y value first.
    ''' </summary>
    Public Sub DrawCylinderEdgesRev1(
            ByVal g As System.Drawing.Graphics,
            ByVal myPen As System.Drawing.Pen,
            ByVal Axis As Char,
            ByVal Dia1 As Double,
            ByVal X1 As Double,
            ByVal Y1 As Double,
            ByVal Z1 As Double,
            ByVal Dia2 As Double,
            ByVal X2 As Double,
            ByVal Y2 As Double,
            ByVal Z2 As Double,
            ByVal Xc As Double,
            ByVal Yc As Double,
            ByVal Zc As Double,
            ByVal sngMateAngle As Single,
            ByVal sngMateCompAngleRad As Single,
            ByVal sngEW As Single,
            ByVal sngNS As Single,
            ByVal Scale As Single)

        Dim X1r2 As Single
        Dim X1rm As Single
        Dim Y1rm As Single
        Dim Z1rm As Single
        Dim X2rm As Single
        Dim Y2rm As Single
        Dim Z2rm As Single
        Dim X1rm2 As Single
        Dim Y1rm2 As Single
        Dim Z1rm2 As Single
        Dim X2rm2 As Single
        Dim Y2rm2 As Single
        Dim Z2rm2 As Single
        Dim sngSinNS As Single
        Dim sngCosNS As Single
        Dim sngSinEW As Single
        Dim sngCosEW As Single
        Dim sngSinMateAngleRad As Single
        Dim sngCosMateAngleRad As Single
        Dim sngSinMateCompAngleRad As Single
        Dim sngCosMateCompAngleRad As Single
        Dim dblRadius1 As Double
        Dim dblRadius2 As Double
        Dim dblAngle As Double

        dblRadius1 = Dia1 / 2
        dblRadius2 = Dia2 / 2

        ' The view sines and cosines follow DrawCylinderEdges, including the negated NS sine. The
        ' mate-complement angle is already in radians and is used without conversion, unlike the
        ' degree inputs.
        sngSinNS = -Math.Sin(sngNS * (Math.PI / 180))
        sngCosNS = Math.Cos(sngNS * (Math.PI / 180))
        sngSinEW = Math.Sin(sngEW * (Math.PI / 180))
        sngCosEW = Math.Cos(sngEW * (Math.PI / 180))
        sngSinMateAngleRad = Math.Sin(sngMateAngle * (Math.PI / 180))
        sngCosMateAngleRad = Math.Cos(sngMateAngle * (Math.PI / 180))
        sngSinMateCompAngleRad = Math.Sin(sngMateCompAngleRad)
        sngCosMateCompAngleRad = Math.Cos(sngMateCompAngleRad)

        X1r2 = (X1 - X2) / 2

        ' Each end is first turned in the X-Y plane by the complement angle, with X and Y swapped
        ' into the Y- and X-named slots. It is then moved by the centre, Xc into the horizontal
        ' and Yc into the vertical. At angle 0, Y1rm2 is X1 + Xc and X1rm2 is Y1 + Yc.
        Y1rm2 = Y1 * sngSinMateCompAngleRad + X1 * sngCosMateCompAngleRad + Xc
        X1rm2 = Y1 * sngCosMateCompAngleRad - X1 * sngSinMateCompAngleRad + Yc
        Z1rm2 = Z1 + Zc

        Y2rm2 = Y2 * sngSinMateCompAngleRad + X2 * sngCosMateCompAngleRad + Xc
        X2rm2 = Y2 * sngCosMateCompAngleRad - X2 * sngSinMateCompAngleRad + Yc
        Z2rm2 = Z2 + Zc

        ' The mate angle then rotates the already translated point about the origin in the same
        ' plane, so the centre offset turns with it.
        Y1rm = X1rm2 * sngSinMateAngleRad + Y1rm2 * sngCosMateAngleRad
        X1rm = X1rm2 * sngCosMateAngleRad - Y1rm2 * sngSinMateAngleRad
        Z1rm = Z1rm2

        Y2rm = X2rm2 * sngSinMateAngleRad + Y2rm2 * sngCosMateAngleRad
        X2rm = X2rm2 * sngCosMateAngleRad - Y2rm2 * sngSinMateAngleRad
        Z2rm = Z2rm2

        ' East-west turns about the X-named axis, mixing the horizontal with depth. North-south
        ' then mixes depth into the vertical. The Z values left after north-south do not reach the
        ' drawing.
        Y1rm2 = Y1rm * sngCosEW - Z1rm * sngSinEW
        X1rm2 = X1rm
        Z1rm2 = Y1rm * sngSinEW + Z1rm * sngCosEW

        Y2rm2 = Y2rm * sngCosEW - Z2rm * sngSinEW
        X2rm2 = X2rm
        Z2rm2 = Y2rm * sngSinEW + Z2rm * sngCosEW

        Y1rm = Y1rm2
        X1rm = X1rm2 * sngCosNS - sngSinNS * Z1rm2
        Z1rm = X1rm2 * sngCosNS + sngCosNS * Z1rm2

        Y2rm = Y2rm2
        X2rm = X2rm2 * sngCosNS - sngSinNS * Z2rm2
        Z2rm = X2rm2 * sngCosNS + sngCosNS * Z2rm2

        ' This is the perpendicular to the projected axis, with the horizontal passed first to
        ' CalculateLineAngle.
        dblAngle = 90 + CalculateLineAngle(Y1rm, X1rm, Y2rm, X2rm)
        dblAngle = dblAngle * (Math.PI / 180)

        ' Subtracting sine times the negated radius adds it, so each end moves by its radius along
        ' the cosine and sine of the perpendicular. If CalculateLineAngle yields 0, the angle is
        ' 90 degrees and both ends move by their radius in +Y; the second edge below moves them
        ' the same amount in -Y.
        Y1rm2 = Y1rm + Math.Cos(dblAngle) * dblRadius1
        X1rm2 = X1rm - Math.Sin(dblAngle) * -dblRadius1
        Y2rm2 = Y2rm + Math.Cos(dblAngle) * dblRadius2
        X2rm2 = X2rm - Math.Sin(dblAngle) * -dblRadius2
        g.DrawLine(myPen, Y1rm2 * Scale, X1rm2 * Scale, Y2rm2 * Scale, X2rm2 * Scale)

        ' Half a turn round puts this edge on the opposite side of the axis.
        dblAngle = dblAngle + Math.PI
        Y1rm2 = Y1rm + Math.Cos(dblAngle) * dblRadius1
        X1rm2 = X1rm - Math.Sin(dblAngle) * -dblRadius1
        Y2rm2 = Y2rm + Math.Cos(dblAngle) * dblRadius2
        X2rm2 = X2rm - Math.Sin(dblAngle) * -dblRadius2
        g.DrawLine(myPen, Y1rm2 * Scale, X1rm2 * Scale, Y2rm2 * Scale, X2rm2 * Scale)

    End Sub

    ''' <summary>
    ''' Draws the same edges as DrawCylinderEdgesRev1, but in a different order of steps. Each end
    ''' first gets a shaft-angle rotation mixing X and Z, then the mate rotation, and only after
    ''' both is it moved by the centre, so the centre itself is not rotated.
    ''' </summary>
    Public Sub DrawCylinderEdgesRev3(
            ByVal g As System.Drawing.Graphics,
            ByVal myPen As System.Drawing.Pen,
            ByVal Axis As Char,
            ByVal Dia1 As Double,
            ByVal X1 As Double,
            ByVal Y1 As Double,
            ByVal Z1 As Double,
            ByVal Dia2 As Double,
            ByVal X2 As Double,
            ByVal Y2 As Double,
            ByVal Z2 As Double,
            ByVal Xc As Double,
            ByVal Yc As Double,
            ByVal Zc As Double,
            ByVal sngShaftAngle As Single,
            ByVal sngMateAngle As Single,
            ByVal sngEW As Single,
            ByVal sngNS As Single,
            ByVal Scale As Single)

        Dim X1r2 As Single
        Dim X1rm As Single
        Dim Y1rm As Single
        Dim Z1rm As Single
        Dim X2rm As Single
        Dim Y2rm As Single
        Dim Z2rm As Single
        Dim X1rm2 As Single
        Dim Y1rm2 As Single
        Dim Z1rm2 As Single
        Dim X2rm2 As Single
        Dim Y2rm2 As Single
        Dim Z2rm2 As Single
        Dim sngSinNS As Single
        Dim sngCosNS As Single
        Dim sngSinEW As Single
        Dim sngCosEW As Single
        Dim sngSinShaftAngleRad As Single
        Dim sngCosShaftAngleRad As Single
        Dim sngSinMateAngleRad As Single
        Dim sngCosMateAngleRad As Single
        Dim dblRadius1 As Double
        Dim dblRadius2 As Double
        Dim dblAngle As Double

        dblRadius1 = Dia1 / 2
        dblRadius2 = Dia2 / 2

        sngSinNS = -Math.Sin(sngNS * (Math.PI / 180))
        sngCosNS = Math.Cos(sngNS * (Math.PI / 180))
        sngSinEW = Math.Sin(sngEW * (Math.PI / 180))
        sngCosEW = Math.Cos(sngEW * (Math.PI / 180))
        sngSinShaftAngleRad = Math.Sin(sngShaftAngle * (Math.PI / 180))
        sngCosShaftAngleRad = Math.Cos(sngShaftAngle * (Math.PI / 180))
        sngSinMateAngleRad = Math.Sin(sngMateAngle * (Math.PI / 180))
        sngCosMateAngleRad = Math.Cos(sngMateAngle * (Math.PI / 180))

        X1r2 = (X1 - X2) / 2

        ' In the shaft rotation, X and Z mix into the Y-named horizontal and into depth, while Y
        ' passes unchanged to the X-named vertical. At a shaft angle of 0, Y1rm2 is X1, Z1rm2 is
        ' -Z1 and X1rm2 is Y1, so depth changes sign even with no rotation.
        Y1rm2 = Z1 * sngSinShaftAngleRad + X1 * sngCosShaftAngleRad
        Z1rm2 = -Z1 * sngCosShaftAngleRad - X1 * sngSinShaftAngleRad
        X1rm2 = Y1

        Y2rm2 = Z2 * sngSinShaftAngleRad + X2 * sngCosShaftAngleRad
        Z2rm2 = -Z2 * sngCosShaftAngleRad - X2 * sngSinShaftAngleRad
        X2rm2 = Y2

        ' The mate angle, in degrees, turns the horizontal and vertical about the origin before
        ' any translation.
        Y1rm = X1rm2 * sngSinMateAngleRad + Y1rm2 * sngCosMateAngleRad
        X1rm = X1rm2 * sngCosMateAngleRad - Y1rm2 * sngSinMateAngleRad
        Z1rm = Z1rm2

        Y2rm = X2rm2 * sngSinMateAngleRad + Y2rm2 * sngCosMateAngleRad
        X2rm = X2rm2 * sngCosMateAngleRad - Y2rm2 * sngSinMateAngleRad
        Z2rm = Z2rm2

        ' The centre is added after both rotations: Xc to the horizontal, Yc to the vertical and
        ' Zc to depth.
        Y1rm = Y1rm + Xc
        X1rm = X1rm + Yc
        Z1rm = Z1rm + Zc

        Y2rm = Y2rm + Xc
        X2rm = X2rm + Yc
        Z2rm = Z2rm + Zc

        ' From here the view rotations and the edge placement match DrawCylinderEdgesRev1.
        Y1rm2 = Y1rm * sngCosEW - Z1rm * sngSinEW
        X1rm2 = X1rm
        Z1rm2 = Y1rm * sngSinEW + Z1rm * sngCosEW

        Y2rm2 = Y2rm * sngCosEW - Z2rm * sngSinEW
        X2rm2 = X2rm
        Z2rm2 = Y2rm * sngSinEW + Z2rm * sngCosEW

        Y1rm = Y1rm2
        X1rm = X1rm2 * sngCosNS - sngSinNS * Z1rm2
        Z1rm = X1rm2 * sngCosNS + sngCosNS * Z1rm2

        Y2rm = Y2rm2
        X2rm = X2rm2 * sngCosNS - sngSinNS * Z2rm2
        Z2rm = X2rm2 * sngCosNS + sngCosNS * Z2rm2

        dblAngle = 90 + CalculateLineAngle(Y1rm, X1rm, Y2rm, X2rm)
        dblAngle = dblAngle * (Math.PI / 180)

        Y1rm2 = Y1rm + Math.Cos(dblAngle) * dblRadius1
        X1rm2 = X1rm - Math.Sin(dblAngle) * -dblRadius1
        Y2rm2 = Y2rm + Math.Cos(dblAngle) * dblRadius2
        X2rm2 = X2rm - Math.Sin(dblAngle) * -dblRadius2
        g.DrawLine(myPen, Y1rm2 * Scale, X1rm2 * Scale, Y2rm2 * Scale, X2rm2 * Scale)

        dblAngle = dblAngle + Math.PI
        Y1rm2 = Y1rm + Math.Cos(dblAngle) * dblRadius1
        X1rm2 = X1rm - Math.Sin(dblAngle) * -dblRadius1
        Y2rm2 = Y2rm + Math.Cos(dblAngle) * dblRadius2
        X2rm2 = X2rm - Math.Sin(dblAngle) * -dblRadius2
        g.DrawLine(myPen, Y1rm2 * Scale, X1rm2 * Scale, Y2rm2 * Scale, X2rm2 * Scale)

    End Sub

    ''' <summary>
    ''' Depths are negated first. Each end is then turned by the mate-complement angle, in radians,
    ''' in the X-Y plane, then by the shaft angle, in degrees, in the horizontal-depth plane, and
    ''' then moved by the centre. Drawing uses the same view rotations and edge placement as
    ''' DrawCylinderEdgesRev1 and DrawCylinderEdgesRev3.
    ''' </summary>
    Public Sub DrawCylinderEdgesRev2(
            ByVal g As System.Drawing.Graphics,
            ByVal myPen As System.Drawing.Pen,
            ByVal Axis As Char,
            ByVal Dia1 As Double,
            ByVal X1 As Double,
            ByVal Y1 As Double,
            ByVal Z1 As Double,
            ByVal Dia2 As Double,
            ByVal X2 As Double,
            ByVal Y2 As Double,
            ByVal Z2 As Double,
            ByVal Xc As Double,
            ByVal Yc As Double,
            ByVal Zc As Double,
            ByVal sngShaftAngle As Single,
            ByVal sngMateCompAngleRad As Single,
            ByVal sngEW As Single,
            ByVal sngNS As Single,
            ByVal Scale As Single)

        ' The parameters are ByVal, so negating Z1, Z2 and Zc changes only this call's copies. Zc
        ' is flipped along with the ends so that centre and ends stay on the same side.
        Z1 = -Z1
        Z2 = -Z2
        Zc = -Zc

        Dim X1r2 As Single
        Dim X1rm As Single
        Dim Y1rm As Single
        Dim Z1rm As Single
        Dim X2rm As Single
        Dim Y2rm As Single
        Dim Z2rm As Single
        Dim X1rm2 As Single
        Dim Y1rm2 As Single
        Dim Z1rm2 As Single
        Dim X2rm2 As Single
        Dim Y2rm2 As Single
        Dim Z2rm2 As Single
        Dim sngSinNS As Single
        Dim sngCosNS As Single
        Dim sngSinEW As Single
        Dim sngCosEW As Single
        Dim sngSinShaftAngleRad As Single
        Dim sngCosShaftAngleRad As Single
        Dim sngSinMateCompAngleRad As Single
        Dim sngCosMateCompAngleRad As Single
        Dim dblRadius1 As Double
        Dim dblRadius2 As Double
        Dim dblAngle As Double

        dblRadius1 = Dia1 / 2
        dblRadius2 = Dia2 / 2

        sngSinNS = -Math.Sin(sngNS * (Math.PI / 180))
        sngCosNS = Math.Cos(sngNS * (Math.PI / 180))
        sngSinEW = Math.Sin(sngEW * (Math.PI / 180))
        sngCosEW = Math.Cos(sngEW * (Math.PI / 180))
        sngSinShaftAngleRad = Math.Sin(sngShaftAngle * (Math.PI / 180))
        sngCosShaftAngleRad = Math.Cos(sngShaftAngle * (Math.PI / 180))

        sngSinMateCompAngleRad = Math.Sin(sngMateCompAngleRad)
        sngCosMateCompAngleRad = Math.Cos(sngMateCompAngleRad)

        X1r2 = (X1 - X2) / 2

        ' This is the complement rotation without translation. At angle 0, Y1rm2 is X1 and X1rm2
        ' is Y1, the same swap as in DrawCylinderEdgesRev1.
        Y1rm2 = Y1 * sngSinMateCompAngleRad + X1 * sngCosMateCompAngleRad
        X1rm2 = Y1 * sngCosMateCompAngleRad - X1 * sngSinMateCompAngleRad
        Z1rm2 = Z1

        Y2rm2 = Y2 * sngSinMateCompAngleRad + X2 * sngCosMateCompAngleRad
        X2rm2 = Y2 * sngCosMateCompAngleRad - X2 * sngSinMateCompAngleRad
        Z2rm2 = Z2

        ' The shaft rotation acts in the horizontal-depth plane. At a shaft angle of 0, Z1rm
        ' equals Z1rm2, so depth keeps the sign set at the top, unlike the flip inside
        ' DrawCylinderEdgesRev3.
        Y1rm = Z1rm2 * sngSinShaftAngleRad + Y1rm2 * sngCosShaftAngleRad
        Z1rm = Z1rm2 * sngCosShaftAngleRad - Y1rm2 * sngSinShaftAngleRad
        X1rm = X1rm2

        Y2rm = Z2rm2 * sngSinShaftAngleRad + Y2rm2 * sngCosShaftAngleRad
        Z2rm = Z2rm2 * sngCosShaftAngleRad - Y2rm2 * sngSinShaftAngleRad
        X2rm = X2rm2

        ' Translation comes after both rotations, as in DrawCylinderEdgesRev3, so the centre is
        ' not rotated.
        Y1rm = Y1rm + Xc
        X1rm = X1rm + Yc
        Z1rm = Z1rm + Zc

        Y2rm = Y2rm + Xc
        X2rm = X2rm + Yc
        Z2rm = Z2rm + Zc

        Y1rm2 = Y1rm * sngCosEW - Z1rm * sngSinEW
        X1rm2 = X1rm
        Z1rm2 = Y1rm * sngSinEW + Z1rm * sngCosEW

        Y2rm2 = Y2rm * sngCosEW - Z2rm * sngSinEW
        X2rm2 = X2rm
        Z2rm2 = Y2rm * sngSinEW + Z2rm * sngCosEW

        Y1rm = Y1rm2
        X1rm = X1rm2 * sngCosNS - sngSinNS * Z1rm2
        Z1rm = X1rm2 * sngCosNS + sngCosNS * Z1rm2

        Y2rm = Y2rm2
        X2rm = X2rm2 * sngCosNS - sngSinNS * Z2rm2
        Z2rm = X2rm2 * sngCosNS + sngCosNS * Z2rm2

        ' The perpendicular and edge offsets match DrawCylinderEdgesRev1: each end moves by its
        ' own radius along the perpendicular, then half a turn round for the second edge.
        dblAngle = 90 + CalculateLineAngle(Y1rm, X1rm, Y2rm, X2rm)
        dblAngle = dblAngle * (Math.PI / 180)

        Y1rm2 = Y1rm + Math.Cos(dblAngle) * dblRadius1
        X1rm2 = X1rm - Math.Sin(dblAngle) * -dblRadius1
        Y2rm2 = Y2rm + Math.Cos(dblAngle) * dblRadius2
        X2rm2 = X2rm - Math.Sin(dblAngle) * -dblRadius2
        g.DrawLine(myPen, Y1rm2 * Scale, X1rm2 * Scale, Y2rm2 * Scale, X2rm2 * Scale)

        dblAngle = dblAngle + Math.PI
        Y1rm2 = Y1rm + Math.Cos(dblAngle) * dblRadius1
        X1rm2 = X1rm - Math.Sin(dblAngle) * -dblRadius1
        Y2rm2 = Y2rm + Math.Cos(dblAngle) * dblRadius2
        X2rm2 = X2rm - Math.Sin(dblAngle) * -dblRadius2
        g.DrawLine(myPen, Y1rm2 * Scale, X1rm2 * Scale, Y2rm2 * Scale, X2rm2 * Scale)

    End Sub

End Module
