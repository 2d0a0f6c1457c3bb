' Draws a belt pulley's tooth outlines and revolved body as projected wireframes with GDI+, and
' builds the feature set that describes the same pulley as a CAD part. Each drawing method follows
' the same path: tooth or profile points are laid out in the pulley's own plane, placed at the
' assembly position, and then passed with the east-west and north-south view angles and the scale
' to the shared 3D drawing helpers. The tooth drawers repeat one tooth outline for every tooth,
' stepping the angle by one tooth pitch each time. The tooth point tables and the body profile are
' read from the GearBelt passed in, and dividing by its Inch value converts model units to inches
' before projection. PartCAD gathers sketches, extrusions, revolves, a circular tooth pattern,
' hubs, bore and keyway into one PartFeaturesALL.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices

Partial Public Class GearBelt
    Inherits HubBore

    ''' <summary>
    ''' Draws every tooth as one smooth curve through the 23 profile points from
    ''' GetTypeRToothPoints, turning the whole profile about the pulley centre for each tooth and
    ''' projecting it with the view angles.
    ''' </summary>
    Public Shared Sub DrawToothTypeR(ByVal GB As GearBelt, _
                                   ByVal myAP As AssyPosition, _
                                   ByVal G As Graphics, _
                                   ByVal myPen As Pen, _
                                   ByVal sngEW As Single, _
                                   ByVal sngNS As Single, _
                                   ByVal Rotation As Single, _
                                   ByVal Scale As Single)
        'Gates

        Dim i As Short
        Dim j As Short
        Dim dblAngleX As Double
        Dim Pts() As PointF
        Dim sngInch As Single = GB.Inch
        Dim dblAPy As Double = -myAP.dblY

        Dim pntX As Double
        Dim pntY As Double

        ' Holds 23 points, each with an x in column 0 and a y in column 1; GetTypeRToothPoints
        ' replaces this array, or leaves it all zeros when the tooth count is below 8.
        Dim temp(22, 1) As Double


        GB.GetTypeRToothPoints(GB, temp)

        For i = 0 To GB.intNumberOfTeeth - 1
            ' The tooth angle in degrees, with Rotation given in radians. For 20 teeth, tooth 3
            ' and no rotation: 2π/20*3 = 0.942 rad, which is 54 degrees.
            dblAngleX = 2 * System.Math.PI / GB.intNumberOfTeeth * i / (System.Math.PI / 180) + Rotation / (System.Math.PI / 180)

            For j = 0 To 22
                pntX = temp(j, 0)
                ' The profile y is negated so it matches dblAPy, which is also the negated
                ' assembly y.
                pntY = -temp(j, 1)

                ' Turns the point about the origin, which is the pulley centre, by the tooth angle
                ' in degrees; pntX and pntY are then used as this call leaves them.
                RotatePointDBL(pntX, pntY, 0, 0, CSng(dblAngleX))

                ' Moves the point to the assembly position, then divides by Inch to get inches,
                ' the unit the 3D projection works in.
                pntX = (pntX + myAP.dblX) / sngInch
                pntY = (pntY + dblAPy) / sngInch
                ' Transform to WCS

                Dim xt As Single = pntX
                ' Option Strict Off lets these Double values narrow to Single without a cast.
                Dim yt As Single = pntY
                Dim zt As Single = myAP.dblZ / sngInch

                ' Projects the point for the current view; xt and yt are then read back as this
                ' call leaves them.
                RotatePoint3d(xt, yt, zt, sngEW, sngNS, Scale)

                pntY = yt
                pntX = xt

                AddPoint(Pts, pntX, pntY, Scale)
            Next j

            DrawCurveCI(G, myPen, Pts, 0.4)
            ' Erase clears Pts, so the next tooth starts a new point list and its curve is not
            ' joined to this tooth's curve.
            Erase Pts
        Next i
    End Sub

    ''' <summary>
    ''' Fills myArray with a 23-point tooth outline in model units: 12 points from a fixed table for
    ''' one half, then 11 mirrored points for the other half. The blank diameter and Inch come from
    ''' the instance the method is called on, while the pitch and tooth count come from GB;
    ''' DrawToothTypeR passes the same object as both.
    ''' </summary>
    Public Sub GetTypeRToothPoints(ByVal GB As GearBelt, ByRef myArray(,) As Double)
        'Gates Poly Chain GT tooth profile, dimensions in millimetres

        Dim dblParam1 As Double
        Dim dblParam2 As Double
        Dim dblParam3 As Double = 4
        Dim dblParam4 As Double
        Dim dblParam5 As Double
        Dim dblParam6 As Double
        Dim dblParam7 As Double
        Dim dblRootDepth As Double
        Dim dblHalfToothSpace As Double
        Dim dblParam8 As Double
        Dim dblParam9 As Double
        Dim ToothPts(22, 1) As Double
        Dim dblRootRadius As Double
        Dim dblRootHeight As Double
        Dim dblMMPerUnit As Double
        Dim intSource As Short
        Dim intTarget As Short

        ' Any pitch other than the two cases here leaves every parameter at zero, and the method
        ' returns a table of zeros.
        Select Case GB.Belt_Pitch
            Case BeltPitch.Gates_PolyChain_GT_8mm
                Select Case GB.intNumberOfTeeth
                    ' With fewer than 8 teeth the method returns without touching myArray, so the
                    ' caller keeps whatever it passed in.
                    Case Is < 8
                        Exit Sub
                    ' Up to 37 teeth the 8mm profile uses a 0.83 root depth with 0.11 in
                    ' dblParam4, and from 38 teeth on a 0.95 root depth with 0.
                    Case Is <= 37
                        dblParam1 = 3.47
                        dblParam2 = 1
                        dblParam4 = 0.11
                        dblParam5 = 1.75
                        dblParam6 = 2.61
                        dblParam7 = 0.84767
                        dblRootDepth = 0.83
                        dblParam8 = 22
                        dblParam9 = 1.575
                        dblHalfToothSpace = 3.45606
                    Case Else
                        dblParam1 = 3.47
                        dblParam2 = 0.92
                        dblParam4 = 0
                        dblParam5 = 1.75
                        dblParam6 = 2.61
                        dblParam7 = 0.84767
                        dblRootDepth = 0.95
                        dblParam8 = 22
                        dblParam9 = 1.575
                        dblHalfToothSpace = 3.45606
                End Select
            Case BeltPitch.Gates_PolyChain_GT_14mm
                Select Case GB.intNumberOfTeeth
                    Case Is < 8
                        Exit Sub
                    Case Else
                        dblParam1 = 6.04
                        dblParam2 = 1.64
                        dblParam4 = 0
                        dblParam5 = 3.21
                        dblParam6 = 4.93
                        dblParam7 = 0.4799
                        dblRootDepth = 1.6
                        dblParam8 = 32
                        dblParam9 = 1.575
                        dblHalfToothSpace = 6.21378
                End Select
        End Select

        ' The root radius in millimetres: the blank diameter is changed to millimetres, halved,
        ' and reduced by the root depth. With Inch = 1 and a 3-unit blank on the 8mm pitch, this
        ' gives 38.1 - 0.83 = 37.27.
        dblRootRadius = dblBlankOD * 25.4 / Inch / 2 - dblRootDepth
        ' The height of the root chord above the centre, found with Pythagoras from the half tooth
        ' space. With the numbers above: √(37.27² - 3.45606²) ≈ 37.11. The root radius must be at
        ' least dblHalfToothSpace, or Sqrt returns NaN.
        dblRootHeight = System.Math.Sqrt(dblRootRadius ^ 2 - dblHalfToothSpace ^ 2)
        ' Millimetres per model unit: 25.4 when Inch is 1, and 1 when Inch is 25.4.
        dblMMPerUnit = 25.4 / GB.Inch

        Select Case GB.Belt_Pitch
            Case BeltPitch.Gates_PolyChain_GT_8mm
                ' Each table point is an offset in millimetres from the corner (dblHalfToothSpace,
                ' dblRootHeight), then divided by dblMMPerUnit to give model units.
                ToothPts(0, 0) = (dblHalfToothSpace + 0.07845) / dblMMPerUnit
                ToothPts(0, 1) = (dblRootHeight + 0.82628) / dblMMPerUnit
                ToothPts(1, 0) = (dblHalfToothSpace - 0.19887165) / dblMMPerUnit
                ToothPts(1, 1) = (dblRootHeight + 0.80582) / dblMMPerUnit
                ToothPts(2, 0) = (dblHalfToothSpace - 0.42743474) / dblMMPerUnit
                ToothPts(2, 1) = (dblRootHeight + 0.71148) / dblMMPerUnit
                ToothPts(3, 0) = (dblHalfToothSpace - 0.64683183) / dblMMPerUnit
                ToothPts(3, 1) = (dblRootHeight + 0.5201) / dblMMPerUnit
                ToothPts(4, 0) = (dblHalfToothSpace - 0.78606) / dblMMPerUnit
                ToothPts(4, 1) = (dblRootHeight + 0.26647) / dblMMPerUnit
                ToothPts(5, 0) = (dblHalfToothSpace - 1.08606) / dblMMPerUnit
                ToothPts(5, 1) = (dblRootHeight - 0.5473) / dblMMPerUnit
                ToothPts(6, 0) = (dblHalfToothSpace - 1.53606) / dblMMPerUnit
                ToothPts(6, 1) = (dblRootHeight - 1.48185) / dblMMPerUnit
                ToothPts(7, 0) = (dblHalfToothSpace - 2.03606) / dblMMPerUnit
                ToothPts(7, 1) = (dblRootHeight - 2.11762) / dblMMPerUnit
                ToothPts(8, 0) = (dblHalfToothSpace - 2.28606) / dblMMPerUnit
                ToothPts(8, 1) = (dblRootHeight - 2.27654) / dblMMPerUnit
                ToothPts(9, 0) = (dblHalfToothSpace - 2.53606) / dblMMPerUnit
                ToothPts(9, 1) = (dblRootHeight - 2.32952) / dblMMPerUnit
                ToothPts(10, 0) = (dblHalfToothSpace - 3) / dblMMPerUnit
                ToothPts(10, 1) = (dblRootHeight - 2.31501) / dblMMPerUnit
                ' Point 11 has x equal to dblHalfToothSpace minus itself, which is zero, so it
                ' lies on the tooth centre line and is the only point that is not mirrored.
                ToothPts(11, 0) = (dblHalfToothSpace - 3.45606) / dblMMPerUnit
                ToothPts(11, 1) = (dblRootHeight - 2.31028) / dblMMPerUnit
            Case BeltPitch.Gates_PolyChain_GT_14mm
                ToothPts(0, 0) = (dblHalfToothSpace + 0.25891) / dblMMPerUnit
                ToothPts(0, 1) = (dblRootHeight + 1.57783) / dblMMPerUnit
                ToothPts(1, 0) = (dblHalfToothSpace - 0.31117) / dblMMPerUnit
                ToothPts(1, 1) = (dblRootHeight + 1.56945) / dblMMPerUnit
                ToothPts(2, 0) = (dblHalfToothSpace - 0.82918) / dblMMPerUnit
                ToothPts(2, 1) = (dblRootHeight + 1.36838) / dblMMPerUnit
                ToothPts(3, 0) = (dblHalfToothSpace - 1.24719) / dblMMPerUnit
                ToothPts(3, 1) = (dblRootHeight + 1.00226) / dblMMPerUnit
                ToothPts(4, 0) = (dblHalfToothSpace - 1.51477) / dblMMPerUnit
                ToothPts(4, 1) = (dblRootHeight + 0.51525) / dblMMPerUnit
                ToothPts(5, 0) = (dblHalfToothSpace - 1.97378) / dblMMPerUnit
                ToothPts(5, 1) = (dblRootHeight - 0.72942) / dblMMPerUnit
                ToothPts(6, 0) = (dblHalfToothSpace - 2.57378) / dblMMPerUnit
                ToothPts(6, 1) = (dblRootHeight - 2.05394) / dblMMPerUnit
                ToothPts(7, 0) = (dblHalfToothSpace - 3.17378) / dblMMPerUnit
                ToothPts(7, 1) = (dblRootHeight - 3.03294) / dblMMPerUnit
                ToothPts(8, 0) = (dblHalfToothSpace - 3.87011) / dblMMPerUnit
                ToothPts(8, 1) = (dblRootHeight - 3.73569) / dblMMPerUnit
                ToothPts(9, 0) = (dblHalfToothSpace - 4.57378) / dblMMPerUnit
                ToothPts(9, 1) = (dblRootHeight - 3.97354) / dblMMPerUnit
                ToothPts(10, 0) = (dblHalfToothSpace - 5.32788) / dblMMPerUnit
                ToothPts(10, 1) = (dblRootHeight - 3.94547) / dblMMPerUnit
                ToothPts(11, 0) = (dblHalfToothSpace - 6.21378) / dblMMPerUnit
                ToothPts(11, 1) = (dblRootHeight - 3.93392) / dblMMPerUnit
        End Select

        ' Mirror the first half of the profile
        intSource = 10
        ' Copies points 10 down to 0 into rows 12 to 22 with x negated: row 12 gets point 10 and
        ' row 22 gets point 0. This keeps the outline in a single order from one side to the
        ' other.
        For intTarget = 12 To 22
            ToothPts(intTarget, 0) = -ToothPts(intSource, 0)
            ToothPts(intTarget, 1) = ToothPts(intSource, 1)
            intSource = intSource - 1
        Next intTarget

        ' The whole local array replaces the caller's array.
        myArray = ToothPts
    End Sub

    ''' <summary>
    ''' Draws precise HTD teeth: for each tooth, three arcs joined by two straight lines, built from
    ''' nine points from GetHTDToothPoints. When that profile does not apply, it hands off to
    ''' DrawToothHTSRough.
    ''' </summary>
    Public Shared Sub DrawToothHTD(ByVal GB As GearBelt, _
                                             ByVal myAP As AssyPosition, _
                                             ByVal G As Graphics, _
                                             ByVal myPen As Pen, _
                                             ByVal sngEW As Single, _
                                             ByVal sngNS As Single, _
                                             ByVal Rotation As Single, _
                                             ByVal Scale As Single)

        Dim HTDTpoints(,) As Double
        Dim dblAngleX As Double
        Dim sngInch As Single = GB.Inch
        Dim dblAPy As Double = -myAP.dblY
        Dim i As Short
        Dim dblScale As Double = GB.Inch / 25.4

        ' The precise profile is used only for 8mm pitches with at least 22 teeth and 14mm pitches
        ' with at least 28; every other pitch, and smaller tooth counts, use the rough drawing.
        Select Case GB.Belt_Pitch
            Case BeltPitch.HTS_8mm, BeltPitch.HTD_8mm
                If GB.intNumberOfTeeth < 22 Then
                    DrawToothHTSRough(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    Exit Sub
                End If
            Case BeltPitch.HTS_14mm, BeltPitch.HTD_14mm
                If GB.intNumberOfTeeth < 28 Then
                    DrawToothHTSRough(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    Exit Sub
                End If
            Case Else
                DrawToothHTSRough(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                Exit Sub
        End Select
        ' Sized for the nine points that GetHTDToothPoints is expected to fill.
        ReDim HTDTpoints(8, 1)
        GB.GetHTDToothPoints(GB, HTDTpoints)
        For i = 0 To GB.intNumberOfTeeth - 1
            dblAngleX = 2 * System.Math.PI / GB.intNumberOfTeeth * i / (System.Math.PI / 180) + Rotation / (System.Math.PI / 180)

            ' Arcs take the tooth angle in degrees; the centre point comes first, then the start
            ' and end points, and the last argument is -1 here and 1 on the middle arc.
            DrawArc3dByCSE(G, myPen, "Z", HTDTpoints(3, 0), HTDTpoints(3, 1), HTDTpoints(2, 0), HTDTpoints(2, 1), HTDTpoints(4, 0), HTDTpoints(4, 1), _
                             myAP.dblX, dblAPy, myAP.dblZ, sngEW, sngNS, dblAngleX, 8, Scale / sngInch, -1)

            ' The straight lines take the same tooth angle but in radians, so the degree value is
            ' converted back by multiplying by π/180.
            DrawLine3dRev2(G, myPen, HTDTpoints(2, 0), HTDTpoints(2, 1), 0, HTDTpoints(1, 0), HTDTpoints(1, 1), 0, 0, 0, myAP.dblX, dblAPy, myAP.dblZ, sngEW, sngNS, dblAngleX * (System.Math.PI / 180), Scale / sngInch, 1)
            DrawArc3dByCSE(G, myPen, "Z", HTDTpoints(1, 0), HTDTpoints(1, 1), HTDTpoints(5, 0), HTDTpoints(5, 1), HTDTpoints(0, 0), HTDTpoints(0, 1), _
                             myAP.dblX, dblAPy, myAP.dblZ, sngEW, sngNS, dblAngleX, 8, Scale / sngInch, 1)

            DrawLine3dRev2(G, myPen, HTDTpoints(5, 0), HTDTpoints(5, 1), 0, HTDTpoints(6, 0), HTDTpoints(6, 1), 0, 0, 0, myAP.dblX, dblAPy, myAP.dblZ, sngEW, sngNS, dblAngleX * (System.Math.PI / 180), Scale / sngInch, 1)

            DrawArc3dByCSE(G, myPen, "Z", HTDTpoints(6, 0), HTDTpoints(6, 1), HTDTpoints(7, 0), HTDTpoints(7, 1), HTDTpoints(8, 0), HTDTpoints(8, 1), _
                             myAP.dblX, dblAPy, myAP.dblZ, sngEW, sngNS, dblAngleX, 8, Scale / sngInch, -1)
        Next i
    End Sub

    ''' <summary>
    ''' Draws an approximate tooth shape from the pitch, blank diameter and pitch-to-OD distance
    ''' alone. It uses an outer-diameter arc, a fillet on each side and a root arc of radius 0.3 ×
    ''' pitch, all worked out once and repeated for every tooth.
    ''' </summary>
    Public Shared Sub DrawToothHTSRough(ByVal GB As GearBelt, _
                                   ByVal myAP As AssyPosition, _
                                   ByVal G As Graphics, _
                                   ByVal myPen As Pen, _
                                   ByVal sngEW As Single, _
                                   ByVal sngNS As Single, _
                                   ByVal Rotation As Single, _
                                   ByVal Scale As Single)

        Dim Temp(7, 1) As Double
        Dim sngInch As Single = GB.Inch
        Dim dblAPy As Double = -myAP.dblY
        Dim i As Short
        Dim dblAngleX As Double

        Dim dblm As Double
        Dim dblA As Double
        Dim dblR As Double
        Dim dblX As Double
        Dim dblY As Double
        Dim dblRadialY As Double
        Dim dblAngle As Double

        ' dblm is the root arc radius, and also the half-width of the root at its centre height
        ' dblA.
        dblm = 0.3 * GB.dblHTSPitch
        dblR = GB.dblBlankOD / 2
        dblA = dblR - GB.dblPitchToOD - dblm
        ' This X makes the distance from the origin to (dblm + X, dblA) equal to dblR - X, so a
        ' circle of radius X around that point touches the blank circle from the inside. Example:
        ' pitch 8, dblR 30, dblPitchToOD 0.7 gives dblm 2.4 and dblA 26.9, so X = (723.61 - 900 +
        ' 5.76)/(-64.8) ≈ 2.633, and the centre distance √(5.033² + 26.9²) ≈ 27.367 = 30 - 2.633.
        dblX = (dblA ^ 2 - dblR ^ 2 + dblm ^ 2) / (-2 * dblR - 2 * dblm)
        ' The angle from the vertical of the ray through the fillet centre. The point where that
        ' ray meets dblR is where the fillet touches the blank; in the example this is about 0.185
        ' rad, giving (5.52, 29.49).
        dblAngle = System.Math.Atan((dblm + dblX) / dblA)
        dblY = System.Math.Sin(dblAngle) * dblR
        dblRadialY = System.Math.Cos(dblAngle) * dblR

        ' Temp(0) is the fillet centre, Temp(1) is where the fillet touches the blank, and Temp(2)
        ' is where the fillet meets the root arc.
        Temp(0, 0) = dblm + dblX
        Temp(0, 1) = dblA

        Temp(1, 0) = dblY
        Temp(1, 1) = dblRadialY

        Temp(2, 0) = dblm
        Temp(2, 1) = dblA

        ' Temp(3) is the root arc centre, on the tooth centre line at height dblA.
        Temp(3, 0) = 0
        Temp(3, 1) = dblA

        ' Rows 4 to 6 mirror rows 0, 2 and 1 across the centre line for the fillet on the other
        ' side.
        Temp(4, 0) = -Temp(0, 0)
        Temp(4, 1) = Temp(0, 1)

        Temp(5, 0) = -Temp(2, 0)
        Temp(5, 1) = Temp(2, 1)

        Temp(6, 0) = -Temp(1, 0)
        Temp(6, 1) = Temp(1, 1)

        ' Temp(7) starts as a copy of the mirrored touch point, then is turned by one tooth pitch
        ' so the outer arc can reach the next tooth.
        Temp(7, 0) = -Temp(1, 0)
        Temp(7, 1) = Temp(1, 1)


        ' The pitch angle in degrees, for example 360/24 = 15 for 24 teeth.
        RotatePointDBL(Temp(7, 0), Temp(7, 1), 0, 0, CSng(2 * System.Math.PI / GB.intNumberOfTeeth / (System.Math.PI / 180)))

        For i = 0 To GB.intNumberOfTeeth - 1
            dblAngleX = 2 * System.Math.PI / GB.intNumberOfTeeth * i / (System.Math.PI / 180) + Rotation / (System.Math.PI / 180)

            ' Outer-diameter arc about the origin, from the neighbouring tooth's touch point to
            ' this tooth's touch point.
            DrawArc3dByCSE(G, myPen, "Z", Temp(7, 0), Temp(7, 1), Temp(1, 0), Temp(1, 1), 0, 0, _
                             myAP.dblX, dblAPy, myAP.dblZ, sngEW, sngNS, dblAngleX, 8, Scale / sngInch, 1)

            DrawArc3dByCSE(G, myPen, "Z", Temp(1, 0), Temp(1, 1), Temp(2, 0), Temp(2, 1), Temp(0, 0), Temp(0, 1), _
                             myAP.dblX, dblAPy, myAP.dblZ, sngEW, sngNS, dblAngleX, 8, Scale / sngInch, 1)

            ' Root arc about Temp(3), running from Temp(2) to its mirror image.
            DrawArc3dByCSE(G, myPen, "Z", Temp(2, 0), Temp(2, 1), -Temp(2, 0), Temp(2, 1), Temp(3, 0), Temp(3, 1), _
                             myAP.dblX, dblAPy, myAP.dblZ, sngEW, sngNS, dblAngleX, 8, Scale / sngInch, -1)

            ' The second fillet, about the mirrored centre Temp(4).
            DrawArc3dByCSE(G, myPen, "Z", Temp(5, 0), Temp(5, 1), Temp(6, 0), Temp(6, 1), Temp(4, 0), Temp(4, 1), _
                             myAP.dblX, dblAPy, myAP.dblZ, sngEW, sngNS, dblAngleX, 8, Scale / sngInch, 1)

        Next i
    End Sub

    ''' <summary>
    ''' Draws the pulley body as a surface of revolution: a half profile of axial offset and
    ''' diameter points is drawn as ring faces and edges on the +Z side, then mirrored to the -Z
    ''' side, with a dashed pitch circle at the end. The profile depends on the flange style, and no
    ''' body is drawn for a flange style not handled here.
    ''' </summary>
    Public Shared Sub DrawBaseRevolve(ByVal GB As GearBelt, _
                               ByVal myAP As AssyPosition, _
                               ByVal G As Graphics, _
                               ByVal myPen As Pen, _
                               ByVal sngEW As Single, _
                               ByVal sngNS As Single, _
                               ByVal Rotation As Single, _
                               ByVal Scale As Single)
        Dim MyNewPen As Pen

        Dim i As Short
        Dim PulleyPts(,) As Double
        Dim newPen As Pen
        Dim dblAPy As Double = -myAP.dblY
        Dim sngInch As Single = GB.Inch
        Dim temp() As Single

        ' A semi-transparent copy of the caller's colour with a width of 1/DpiX; this method
        ' creates it and disposes of it, while the caller keeps ownership of myPen.
        MyNewPen = New Pen(Color.FromArgb(120, myPen.Color), 1 / G.DpiX)
        If GB.Flange_Creation = FlangeCreation.Standard_Flange Then
            ReDim PulleyPts(9, 1)

            ' In each row, column 0 is the axial offset from the assembly Z and column 1 is the
            ' diameter-type value for that station. Row 0 is not used by the loops below.
            PulleyPts(0, 0) = 0
            PulleyPts(0, 1) = GB.dblBore(GB)

            PulleyPts(1, 0) = GB.dblPulleyWidth / 2
            PulleyPts(1, 1) = GB.dblShadingID1stSide(GB)

            PulleyPts(2, 0) = GB.dblPulleyWidth / 2
            PulleyPts(2, 1) = GB.dblFlangeID

            PulleyPts(3, 0) = GB.dblPulleyWidth / 2 - GB.dblFlangeInset
            PulleyPts(3, 1) = GB.dblFlangeID

            PulleyPts(4, 0) = GB.dblPulleyWidth / 2 - GB.dblFlangeInset
            PulleyPts(4, 1) = GB.dblFlangeDiaAtOutsideBend

            PulleyPts(5, 0) = GB.dblFlangeTipAtOutside
            PulleyPts(5, 1) = GB.dblFlangeTipDiaAtOutside

            PulleyPts(6, 0) = GB.dblFlangeTipAtOD
            PulleyPts(6, 1) = GB.dblFlangeOD

            PulleyPts(7, 0) = GB.dblToothWidth / 2
            PulleyPts(7, 1) = GB.dblPitchDiameter

            PulleyPts(8, 0) = GB.dblToothWidth / 2
            PulleyPts(8, 1) = GB.dblBlankOD

            PulleyPts(9, 0) = 0
            PulleyPts(9, 1) = GB.dblBlankOD

            ' Draws the ring faces for segments 1–2 through 8–9 on the +Z side. Segments starting
            ' at points 1 to 5 pass an extra False argument, while segments 6 to 8 do not.
            For i = 1 To 8
                If i > 0 And i < 6 Then
                    DrawRingFace3dOLD(G, MyNewPen, PulleyPts(i, 1), PulleyPts(i + 1, 1), _
                                   myAP.dblX, dblAPy, myAP.dblZ + PulleyPts(i, 0), myAP.dblZ + PulleyPts(i + 1, 0), _
                                   False, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
                Else
                    DrawRingFace3dOLD(G, MyNewPen, PulleyPts(i, 1), PulleyPts(i + 1, 1), _
                                    myAP.dblX, dblAPy, myAP.dblZ + PulleyPts(i, 0), myAP.dblZ + PulleyPts(i + 1, 0), _
                                    False, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, 0)
                End If
            Next i

            ' The second side may have a different shading diameter, so point 1 is changed before
            ' the mirrored pass; after this, point 1 holds the second-side value.
            PulleyPts(1, 1) = GB.dblShadingID2ndSide(GB)

            ' Walks the profile backwards with Z offsets negated, which mirrors the faces onto the
            ' other side, and passes True where the first pass passed False.
            For i = 9 To 2 Step -1
                If i > 1 And i < 7 Then
                    DrawRingFace3dOLD(G, MyNewPen, PulleyPts(i - 1, 1), PulleyPts(i, 1), _
                                    myAP.dblX, dblAPy, myAP.dblZ - PulleyPts(i - 1, 0), myAP.dblZ - PulleyPts(i, 0), _
                                   True, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, 0)
                Else
                    DrawRingFace3dOLD(G, MyNewPen, PulleyPts(i - 1, 1), PulleyPts(i, 1), _
                                   myAP.dblX, dblAPy, myAP.dblZ - PulleyPts(i - 1, 0), myAP.dblZ - PulleyPts(i, 0), _
                                   True, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, 0)
                End If
            Next i

            'Next Face
            For i = 1 To 8
                ' Edges are drawn only between points at different axial offsets; a pair at the
                ' same offset is a flat ring that is already drawn as a face. For example, points
                ' 1 and 2 are skipped.
                If PulleyPts(i, 0) <> PulleyPts(i + 1, 0) Then
                    DrawCylinderEdgesRev2(G, MyNewPen, "Z", PulleyPts(i, 1), 0, 0, PulleyPts(i, 0), _
                                          PulleyPts(i + 1, 1), 0, 0, PulleyPts(i + 1, 0), _
                                          myAP.dblX, dblAPy, myAP.dblZ, 0, 0, sngEW, sngNS, Scale / sngInch)
                End If
            Next i

            For i = 9 To 2 Step -1
                If PulleyPts(i, 0) <> PulleyPts(i - 1, 0) Then
                    DrawCylinderEdgesRev2(G, MyNewPen, "Z", PulleyPts(i, 1), 0, 0, -PulleyPts(i, 0), _
                                          PulleyPts(i - 1, 1), 0, 0, -PulleyPts(i - 1, 0), _
                                          myAP.dblX, dblAPy, myAP.dblZ, 0, 0, sngEW, sngNS, Scale / sngInch)
                End If
            Next i
        ElseIf GB.Flange_Creation = FlangeCreation.No_Flange Then
            ' With no flange the profile is a plain rectangle: bore to blank diameter, from the
            ' centre plane to half the pulley width.
            Dim n As Short
            Dim arrGB(3, 1) As Double
            arrGB(0, 0) = 0
            arrGB(0, 1) = GB.dblBore(GB)

            arrGB(1, 0) = GB.dblPulleyWidth / 2
            arrGB(1, 1) = GB.dblBore(GB)


            arrGB(2, 0) = GB.dblPulleyWidth / 2
            arrGB(2, 1) = GB.dblBlankOD

            arrGB(3, 0) = 0
            arrGB(3, 1) = GB.dblBlankOD


            ' Draws faces 0–1, 1–2 and 2–3 on the +Z side; the next loop repeats them mirrored
            ' onto -Z.
            For n = 0 To 2
                DrawRingFace3dOLD(G, MyNewPen, arrGB(n, 1), arrGB(n + 1, 1), myAP.dblX, dblAPy, _
                                myAP.dblZ + arrGB(n, 0), myAP.dblZ + arrGB(n + 1, 0), False, 0, _
                                sngEW, sngNS, 60, Scale / sngInch, 0.25, 0)
            Next n

            ' == Front Face =================================================================================
            For n = 3 To 1 Step -1
                DrawRingFace3dOLD(G, MyNewPen, arrGB(n, 1), arrGB(n - 1, 1), myAP.dblX, dblAPy, _
                                 myAP.dblZ - arrGB(n, 0), myAP.dblZ - arrGB(n - 1, 0), True, 0, _
                                 sngEW, sngNS, 60, Scale / sngInch, 0.25, 0)
            Next n
            ' == Edges ========================================================================================

            ' == Rear Face ===================================================================================
            For n = 0 To 2
                ' Only segments 0–1 (bore) and 2–3 (blank outside) change axial offset, so only
                ' these get cylinder edges.
                If arrGB(n, 0) <> arrGB(n + 1, 0) Then
                    DrawEdgesBetween2Circles(G, MyNewPen, "Z", arrGB(n, 1), myAP.dblX, dblAPy, myAP.dblZ + arrGB(n, 0), arrGB(n + 1, 1), myAP.dblX, dblAPy, myAP.dblZ + arrGB(n + 1, 0), 0, sngEW, sngNS, Scale / sngInch)
                End If
            Next n
            For n = 3 To 1 Step -1
                If arrGB(n, 0) <> arrGB(n - 1, 0) Then
                    DrawEdgesBetween2Circles(G, MyNewPen, "Z", arrGB(n, 1), myAP.dblX, dblAPy, myAP.dblZ - arrGB(n, 0), arrGB(n - 1, 1), myAP.dblX, dblAPy, myAP.dblZ - arrGB(n - 1, 0), 0, sngEW, sngNS, Scale / sngInch)
                End If
            Next
        ElseIf GB.Flange_Creation = FlangeCreation.Cast_Flange Or GB.Flange_Creation = FlangeCreation.Single_Cast_Flange Then
            ' The cast flange profile adds a flange of dblFlangeThickness at the outer face, with
            ' a 45-degree chamfer whose size is one fifth of that thickness.
            Dim n As Short
            Dim arrGB(6, 1) As Double
            Dim dbl As Double
            ' For example, a thickness of 0.5 gives dbl = 0.1; with a width of 2, point 3 sits at
            ' 1.0 - 0.5 + 0.1 = 0.6 and point 4 sits at 0.5, with a diameter 0.1 below the flange
            ' OD.
            dbl = GB.dblFlangeThickness / 5


            arrGB(0, 0) = 0
            arrGB(0, 1) = GB.dblBore(GB)

            arrGB(1, 0) = GB.dblPulleyWidth / 2
            arrGB(1, 1) = GB.dblBore(GB)

            arrGB(2, 0) = GB.dblPulleyWidth / 2
            arrGB(2, 1) = GB.dblFlangeOD


            arrGB(3, 0) = GB.dblPulleyWidth / 2 - GB.dblFlangeThickness + dbl
            arrGB(3, 1) = GB.dblFlangeOD

            arrGB(4, 0) = GB.dblPulleyWidth / 2 - GB.dblFlangeThickness
            arrGB(4, 1) = GB.dblFlangeOD - dbl

            arrGB(5, 0) = GB.dblPulleyWidth / 2 - GB.dblFlangeThickness
            arrGB(5, 1) = GB.dblBlankOD

            arrGB(6, 0) = 0
            arrGB(6, 1) = GB.dblBlankOD


            For n = 0 To 5
                DrawRingFace3dOLD(G, MyNewPen, arrGB(n, 1), arrGB(n + 1, 1), myAP.dblX, dblAPy, _
                                  myAP.dblZ + arrGB(n, 0), myAP.dblZ + arrGB(n + 1, 0), False, 0, _
                                  sngEW, sngNS, 60, Scale / sngInch, 0.25, 0)
            Next n

            ' == Front Face =================================================================================

            If GB.Flange_Creation = FlangeCreation.Cast_Flange Then
                ' Both sides are flanged, so the whole profile is mirrored onto -Z.
                For n = 6 To 1 Step -1
                    DrawRingFace3dOLD(G, MyNewPen, arrGB(n, 1), arrGB(n - 1, 1), myAP.dblX, dblAPy, _
                                     myAP.dblZ - arrGB(n, 0), myAP.dblZ - arrGB(n - 1, 0), True, 0, _
                                     sngEW, sngNS, 60, Scale / sngInch, 0.25, 0)
                Next n
            Else
                ' For a single cast flange the -Z side is only one flat ring from bore to blank
                ' diameter at minus half the width, with no flange.
                DrawRingFace3dOLD(G, MyNewPen, GB.dblBore(GB), GB.dblBlankOD, myAP.dblX, dblAPy, _
                                      myAP.dblZ - arrGB(1, 0), myAP.dblZ - arrGB(1, 0), True, 0, _
                                      sngEW, sngNS, 60, Scale / sngInch, 0.25, 0)
            End If
            ' == Edges ========================================================================================

            ' == Rear Face ===================================================================================
            For n = 0 To 5
                If arrGB(n, 0) <> arrGB(n + 1, 0) Then
                    DrawEdgesBetween2Circles(G, MyNewPen, "Z", arrGB(n, 1), myAP.dblX, dblAPy, _
                                 myAP.dblZ + arrGB(n, 0), arrGB(n + 1, 1), myAP.dblX, dblAPy, myAP.dblZ + arrGB(n + 1, 0), 0, sngEW, sngNS, Scale / sngInch)
                End If
            Next n

            If GB.Flange_Creation = FlangeCreation.Cast_Flange Then
                For n = 6 To 1 Step -1
                    If arrGB(n, 0) <> arrGB(n - 1, 0) Then
                        DrawEdgesBetween2Circles(G, MyNewPen, "Z", arrGB(n, 1), myAP.dblX, dblAPy, myAP.dblZ - arrGB(n, 0), arrGB(n - 1, 1), myAP.dblX, dblAPy, myAP.dblZ - arrGB(n - 1, 0), 0, sngEW, sngNS, Scale / sngInch)
                    End If
                Next n
            Else
                ' Its single edge runs along the blank diameter from the assembly Z to the -Z
                ' face.
                DrawEdgesBetween2Circles(G, MyNewPen, "Z", GB.dblBlankOD, myAP.dblX, dblAPy, myAP.dblZ, GB.dblBlankOD, myAP.dblX, dblAPy, myAP.dblZ - arrGB(1, 0), 0, sngEW, sngNS, Scale / sngInch)
            End If
        End If
        ' Pitch circle pen: its colour and alpha come from objOptions.
        newPen = New Pen(Color.FromArgb(objOptions.Color_Pitch_Line_Intensity, objOptions.Color_Pitch_Line), 1 / G.DpiX)
        ' GDI+ dash lengths are multiples of the pen width, giving a long-short chain-line
        ' pattern.
        temp = {2, 2, 15, 2, 2, 2}
        newPen.DashPattern = temp
        DrawCircle3d(G, newPen, GB.dblPitchDiameter, myAP.dblX, dblAPy, myAP.dblZ, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)

        ' Both pens made here are disposed of; myPen belongs to the caller.
        MyNewPen.Dispose()
        newPen.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the CAD description of this pulley: a 360-degree base revolve about the X axis, a
    ''' tooth sketch cut and patterned around the pitch circle, hub revolves on both sides, a bore
    ''' cut, an auxiliary sketch and a keyway. Browsable(False) hides it from property grids, and as
    ''' the Default property it is reached as obj(myAP, blnForDXF).
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Overloads Default ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Const SngDegrees As Single = 360

            Dim thePartFeatures As New PartFeaturesALL

            Dim LineCIRevolveAxis As LineCI

            'Axis of rotation is X and it is Fixed
            thePartFeatures.Units = Inch
            ' Features are built in the part's own model units, given by Inch.
            thePartFeatures.PartName = Me.strName

            LineCIRevolveAxis = New LineCI

            ' The revolve axis is a fixed construction line from (0,0) to (1,0), which is the
            ' sketch X axis.
            LineCIRevolveAxis.Xs = 0
            LineCIRevolveAxis.Ys = 0
            LineCIRevolveAxis.Xe = 1
            LineCIRevolveAxis.Ye = 0
            LineCIRevolveAxis.Construction = True

            LineCIRevolveAxis.Restraint(0) = EntitiesCI.Restraints.Fixed

            thePartFeatures.SketchRevolveBase.Axis = LineCIRevolveAxis
            thePartFeatures.SketchRevolveBase.Name = Me.strName
            thePartFeatures.SketchRevolveBase.Degrees = SngDegrees
            thePartFeatures.SketchRevolveBase.IsCut = False

            thePartFeatures.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            thePartFeatures.SketchRevolveBase.SketchCI.Entities = colRevolveGearBelt
            thePartFeatures.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName

            '////////////////////////////////////////////////////////////////////////////////////////////
            '//////////////////////////////////Sketch Tooth//////////////////////////////////////////////
            '////////////////////////////////////////////////////////////////////////////////////////////
            thePartFeatures.SketchExtrudeTooth.SketchCI.Entities = colToothEntities(blnForDXF)
            thePartFeatures.SketchExtrudeTooth.SketchCI.SketchName = "SketchTooth" & strName
            thePartFeatures.SketchExtrudeTooth.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front

            ' The tooth sketch is cut, so its depths give how far the tooth gaps extend on each
            ' side of the sketch plane.
            thePartFeatures.SketchExtrudeTooth.IsCut = True

            ' A single cast flange cuts half the tooth width to one side and dblMidPlane to the
            ' other. With no flange both sides use dblMidPlane, and all other styles use half the
            ' tooth width on each side.
            If Flange_Creation = FlangeCreation.Single_Cast_Flange Then
                thePartFeatures.SketchExtrudeTooth.Depth1 = dblToothWidth / 2
                thePartFeatures.SketchExtrudeTooth.Depth2 = dblMidPlane
            ElseIf Flange_Creation = FlangeCreation.No_Flange Then
                thePartFeatures.SketchExtrudeTooth.Depth1 = dblMidPlane
                thePartFeatures.SketchExtrudeTooth.Depth2 = dblMidPlane
            Else
                thePartFeatures.SketchExtrudeTooth.Depth1 = dblToothWidth / 2
                thePartFeatures.SketchExtrudeTooth.Depth2 = dblToothWidth / 2
            End If
            thePartFeatures.SketchExtrudeTooth.intSideSE = 2

            'If this is a construction sketch but is mated


            Dim objMating As Object = Nothing
            ' With no assembly position, or no mated component, dblOffsetADD stays at its default
            ' of 0.
            If myAP IsNot Nothing Then
                objMating = myAP.objComponent
            End If
            Dim dblOffsetADD As Double ' The offset above the far part side used for part position

            Dim objNotRef As Object

            If objMating IsNot Nothing Then
                If myAP.intMateType = MateType.Joined_Part_Side_1 _
                    Or myAP.intMateType = MateType.Joined_Part_Side_2 Then
                    objNotRef = objMating
                    ' The offset is this part's mid-plane plus the joined part's mid-plane,
                    ' changed into this part's units. For example, 12.7 on a part with Inch 25.4
                    ' is 0.5 inch, which is 0.5 here when Inch is 1. objNotRef is late-bound,
                    ' which Option Strict Off allows.
                    dblOffsetADD = dblMidPlane + objNotRef.dblMidPlane / objNotRef.Inch * Inch
                    If myAP.intMateType = MateType.Joined_Part_Side_2 Then
                        ' Joining on side 2 places the tooth sketch on the opposite side, so the
                        ' offset is negated.
                        dblOffsetADD = -dblOffsetADD
                    End If
                End If

            End If

            thePartFeatures.SketchExtrudeTooth.Offset = dblOffsetADD

            thePartFeatures.SketchExtrudeTooth.Name = "ToothExtrudeCut" & strName

            thePartFeatures.Pattern.Name = "Pattern" & strName
            thePartFeatures.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            ' The angle between teeth in radians, for example 2π/24 ≈ 0.2618 for 24 teeth.
            thePartFeatures.Pattern.RepeatIncrement = 2 * System.Math.PI / intNumberOfTeeth
            thePartFeatures.Pattern.dblPatternRadius = dblPitchDiameter / 2
            thePartFeatures.Pattern.PatternType = EntitiesCI.PatternType.Circular

            thePartFeatures.Pattern.TeethToPattern = intTeethToPattern

            'Sketch for Hub Side 1
            thePartFeatures.HubRevolve1.SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
            thePartFeatures.HubRevolve1.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            thePartFeatures.HubRevolve1.SketchCI.SketchName = "HubSketchSide1"
            thePartFeatures.HubRevolve1.Name = "HubRevolve1"
            thePartFeatures.HubRevolve1.Degrees = SngDegrees
            ' A positive hub projection adds material; zero or a negative value turns the revolve
            ' into a cut.
            If dblHubProjectionSide(1) > 0 Then
                thePartFeatures.HubRevolve1.IsCut = False
            Else
                thePartFeatures.HubRevolve1.IsCut = True
            End If
            'Sketch for Hub Side 2
            thePartFeatures.HubRevolve2.SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
            thePartFeatures.HubRevolve2.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            thePartFeatures.HubRevolve2.SketchCI.SketchName = "HubSketchSide2"
            thePartFeatures.HubRevolve2.Name = "HubRevolve2"
            thePartFeatures.HubRevolve2.Degrees = SngDegrees
            If dblHubProjectionSide(2) > 0 Then
                thePartFeatures.HubRevolve2.IsCut = False
            Else
                thePartFeatures.HubRevolve2.IsCut = True
            End If

            thePartFeatures.TaperBoreRevolve.SketchCI.Entities = colBoreCutRevolveEntities(Me, 0)
            thePartFeatures.TaperBoreRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            thePartFeatures.TaperBoreRevolve.SketchCI.SketchName = "BoreRevolveSketch"
            thePartFeatures.TaperBoreRevolve.Degrees = SngDegrees
            thePartFeatures.TaperBoreRevolve.IsCut = True
            thePartFeatures.TaperBoreRevolve.Name = "BoreRevolveCut"
            '///////////////////////////////////////////////////////////////////////////////////
            '////////////////////////////////Auxiliary Sketch //////////////////////////////////
            '///////////////////////////////////////////////////////////////////////////////////
            thePartFeatures.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
            thePartFeatures.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
            thePartFeatures.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            ' Both depths are zero, so the auxiliary sketch adds no solid.
            thePartFeatures.AuxiliarySketch.Depth1 = 0
            thePartFeatures.AuxiliarySketch.Depth2 = 0

            thePartFeatures.Keyway.SketchCI.Entities = colKeyway(Me, 0)
            thePartFeatures.Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            thePartFeatures.Keyway.SketchCI.SketchName = "KeywaySketch"
            thePartFeatures.Keyway.Name = "Keyway"
            thePartFeatures.Keyway.IsCut = True

            ' CType needs the returned object to be Nothing or a SplineInternal; any other type
            ' throws InvalidCastException.
            thePartFeatures.objBore = CType(GetChildBoreObject(Me), SplineInternal)

            Return thePartFeatures
        End Get
    End Property

End Class
