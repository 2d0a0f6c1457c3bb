' Builds the sketch entities for one tooth space of a toothed-belt pulley and returns them as an
' ordered Collection of splines, lines and arcs, with Belt_Pitch choosing the profile. Each branch
' first computes key points, either from the part's dimension fields (blank diameter, pitch-to-OD
' offset, pitch angle, radii, tooth count) or from helper routines that fill point arrays. It then
' adds entities so that most of them start where the previous one ended. Tangent and Equal
' settings carry partner numbers that line up with entity positions in the collection, so the
' order of the col.Add calls matters. When blnForDXF is False, each outline is closed with two
' extra lines. When it is True, those lines are replaced by one arc centred on the origin that
' reaches toward the matching point of the neighbouring tooth, one tooth angle of
' 360/intNumberOfTeeth degrees away.
Imports System.Math

Imports System.Runtime.Serialization.Formatters.Soap

Imports System.Windows.Forms


Partial Public Class GearBelt
    Inherits HubBore

    ''' <summary>
    ''' Every read builds a new Collection from the current field values; nothing is cached between
    ''' calls. The True path adds an origin-centred arc in place of the closing lines, so the two
    ''' modes return different entity counts for the same pitch.
    ''' </summary>
    Public ReadOnly Property colToothEntities(blnForDXF As Boolean) As Collection
        Get
            ' These locals serve as working handles: after each col.Add the matching local is
            ' pointed at the entry just added, and its fields are filled through it.
            Dim LineCI As New LineCI
            Dim ArcByCSECI As New ArcByCSECI

            ' The Collection is 1-based, so col.Item(col.Count) below names the entry added by the
            ' col.Add just before it.
            Dim col As New Collection

            '***********************************************
            'Get (create) tooth geometry for the belt
            '***********************************************

            Select Case Belt_Pitch

                ' Select Case tries its branches in order and takes the first match, so the two
                ' Gates pitches land here whatever numeric ranges the later Case lines cover. This
                ' profile is a single spline through 23 precomputed points rather than arcs and
                ' lines.
                Case BeltPitch.Gates_PolyChain_GT_8mm, BeltPitch.Gates_PolyChain_GT_14mm                              'Gates Poly-chain GT. Used Excel solver to find best possible tooth profile

                    ' GetTypeRToothPoints fills this array with 23 points, column 0 holding x and
                    ' column 1 holding y.
                    Dim dblTemp(22, 1) As Double
                    'THE SOLVER FOR THIS HAD SOME PROBLEM AREAS WITH FINDING THE AREA OF THE TEETH THESE POINTS WERE PICKED TO COMPENSATE AS BEST AS POSSIBLE WITHOUT CHANGING THE DEVIATION FOR THE PROFILE
                    GetTypeRToothPoints(Me, dblTemp)
                    ' SplineCI.DB takes one flat array of alternating x and y values, which is 46
                    ' numbers for 23 points.
                    Dim Points(45) As Double
                    For i As Short = 0 To 22
                        ' Row i goes to slots 2i and 2i+1. For example, row 5 fills Points(10)
                        ' with x and Points(11) with y, so Points(0) and Points(1) are the first
                        ' spline point.
                        Points(i * 2) = dblTemp(i, 0)
                        Points(i * 2 + 1) = dblTemp(i, 1)
                    Next
                    col.Add(New SplineCI)
                    ' In this branch, the start restraint of the spline is the only restraint that
                    ' gets set.
                    With CType(col.Item(col.Count), SplineCI)
                        .DB = Points
                        .Construction = False
                        .Is2d = True
                        ' The user option decides whether the spline start is pinned with a Fixed
                        ' restraint or is explicitly left with None.
                        If Default1.objOptions.Constrain_Involute_Sketch Then
                            .Restraint(EntitiesCI.RestraintLocations.Start) = EntitiesCI.Restraints.Fixed
                        Else
                            .Restraint(EntitiesCI.RestraintLocations.Start) = EntitiesCI.Restraints.None

                        End If
                    End With 'spline

                    ' In the sketch version, the outline is closed with two straight lines that
                    ' meet on the Y axis above the first spline point. The first line rises by
                    ' exactly Points(0) while running Points(0) across, so it slopes at 45
                    ' degrees.
                    If blnForDXF <> True Then
                        col.Add(New LineCI)
                        LineCI = col.Item(col.Count)
                        LineCI.Xs = Points(0)
                        LineCI.Ys = Points(1)
                        LineCI.Xe = 0
                        ' Example: a first point of (3, 40) puts the apex at (0, 43), and the
                        ' second line then drops to (-3, 40), the mirror of the first point across
                        ' the Y axis.
                        LineCI.Ye = Points(0) + Points(1)

                        col.Add(New LineCI)
                        LineCI = col.Item(col.Count)
                        LineCI.Xs = 0
                        LineCI.Ys = Points(0) + Points(1)
                        LineCI.Xe = -Points(0)
                        LineCI.Ye = Points(1)
                    Else
                        '   *********************************************
                        '       Create the DXF geometry for the tooth
                        '   *********************************************
                        'Create arc from adjacent tooth root to adjacent tooth root
                        dblTemp(0, 0) = -Points(0)      'Use left side of equation because we are always rotating clockwise below
                        ' Negating both coordinates reflects the first spline point through the
                        ' origin, and the rotation then turns it by one tooth angle of -360/N
                        ' degrees, for example -12 degrees with 30 teeth.
                        dblTemp(0, 1) = -Points(1)
                        DrawRoutines.RotatePointDBL(dblTemp(0, 0), dblTemp(0, 1), 0, 0, -360 / Me.intNumberOfTeeth)

                        ' Reflection through the origin and rotation about it both keep the
                        ' distance from the origin, so the start and end of this arc lie on one
                        ' circle about the centre (0, 0).
                        col.Add(New ArcByCSECI)
                        ArcByCSECI = col.Item(col.Count)
                        ArcByCSECI.Xs = Points(0)
                        ArcByCSECI.Ys = Points(1)
                        ArcByCSECI.Xe = dblTemp(0, 0)
                        ArcByCSECI.Ye = dblTemp(0, 1)
                        ArcByCSECI.Xc = 0
                        ArcByCSECI.Yc = 0
                        ArcByCSECI.Direction = 1
                    End If

                ' Hump profile made of three arcs. This Case comes before the 30 To 41 range
                ' further down, so the values 40 and 41 take this branch.
                Case 40 To 44
                    'CREATE AN INITIAL SKETCH THAT WILL BE USED TO MAKE THE OUTER PERIMITER OF THE TEETH, THIS SKETCH WILL THEN BE REPEATED AROUND THE HUB.
                    'WHAT IS A COMMON SHAPE FOR A HUMP TOOTH. THIS WILL CREATE A CONSTANT PERIMITER BELT THAT CAN BE CUT TO LENGTH AND WORK PERFECTLY.
                    Dim dblTemp(7, 1) As Double
                    ' In dblTemp, row 0 is the side-arc centre, row 1 its tangent point on the
                    ' circle of radius Rstart, row 2 its lower end at (B1, Rt), and row 3 the
                    ' centre of the middle arc. Rows 4 to 6 mirror rows 0, 2 and 1 across the Y
                    ' axis.
                    Dim B1 As Double, Rt As Double, Rstart As Double, Angle1 As Double, XTan As Double, YTan As Double
                    Dim Hc As Double

                    '   *********************************************
                    '       SET VARIABLES FOR EQUATIONS
                    'B1 IS THE DIFFERENCE BETWEEN THE LINE THAT INTERSECTS THE Y AXIS AND THE RT ARC.
                    '    THIS LINE IS PARRALEL TO THE PITCH LINE.
                    '    THE AMOUNT OF LINE IS THE PITCH HEIGHT VALUE ADN THE BEGIN POINT OF THE ARC IT IS TANGENT to.
                    'RSTART IS THE DISTANCE TO ORIGIN TO START THE ARC.
                    'H IS THE HEIGHT DIFFERENCE BETWEEN RSTART AND RT
                    'YTAN IS THE MINIMUM DISTANCE AWAY FROM THE ORIGIN
                    '    THIS EQUATION CAN BE FOUND BY ASSUMING THAT THE HEIGHT DIFFERENCE BETWEEN RSTART 
                    'AND RT MULTIPLIED BY THE VALUES  OF THE UNIT CIRCLE     
                    '    AND ADDING THAT BACK TO RSTART
                    '   *********************************************
                    B1 = 0.3 * dblHTSPitch
                    ' B1, set just above as 0.3 of dblHTSPitch, is both the radius of the middle
                    ' arc and the x of the points where the side arcs meet it.
                    Rstart = dblBlankOD / 2
                    ' Rt is the common height of the side-arc centres and the middle-arc centre:
                    ' the blank radius less the pitch-to-OD offset and B1.
                    Rt = Rstart - dblPitchToOD - B1
                    ' Hc is the side-arc radius. The centre (B1+Hc, Rt) must lie Rstart-Hc from
                    ' the origin, so that the arc touches the blank circle from inside while
                    ' passing through (B1, Rt). Squaring (B1+Hc)^2 + Rt^2 = (Rstart-Hc)^2 and
                    ' solving for Hc gives this line. Example: B1 = 2.4, Rstart = 50 and Rt = 46.6
                    ' give Hc = -322.68 / -104.8 ≈ 3.08. Hc stays positive only while Rstart^2
                    ' exceeds Rt^2 + B1^2.
                    Hc = (Rt ^ 2 - Rstart ^ 2 + B1 ^ 2) / (-2 * Rstart - 2 * B1)
                    ' Angle1 is the angle of the side-arc centre measured from the Y axis. The
                    ' tangent point lies on the same ray from the origin, at distance Rstart. With
                    ' the numbers above, the centre is about (5.48, 46.6), Angle1 is about 0.117
                    ' rad, and the tangent point is about (5.84, 49.66).
                    Angle1 = Atan((B1 + Hc) / Rt)
                    YTan = Sin(Angle1) * Rstart
                    XTan = Cos(Angle1) * Rstart
                    dblTemp(0, 0) = B1 + Hc
                    dblTemp(0, 1) = Rt
                    ' The x column takes the sine part and the y column takes the cosine part,
                    ' which matches Angle1 being measured from the Y axis.
                    dblTemp(1, 0) = YTan
                    dblTemp(1, 1) = XTan
                    dblTemp(2, 0) = B1
                    dblTemp(2, 1) = Rt
                    dblTemp(3, 0) = 0
                    dblTemp(3, 1) = Rt
                    dblTemp(4, 0) = -dblTemp(0, 0)  'Mirror these points
                    dblTemp(4, 1) = dblTemp(0, 1)
                    dblTemp(5, 0) = -dblTemp(2, 0)  'Mirror these points
                    dblTemp(5, 1) = dblTemp(2, 1)
                    dblTemp(6, 0) = -dblTemp(1, 0)  'Mirror these points
                    dblTemp(6, 1) = dblTemp(1, 1)
                    dblTemp(7, 0) = -dblTemp(1, 0)  'Mirror these points
                    dblTemp(7, 1) = dblTemp(1, 1)

                    '   *********************************************
                    '       Add tooth root for HTD and GT pitches
                    '   *********************************************
                    col.Add(New ArcByCSECI)
                    ' First side arc: it runs from the tangent point on the blank circle down to
                    ' (B1, Rt), about the centre in row 0, with radius Hc.
                    ArcByCSECI = col.Item(col.Count)
                    ArcByCSECI.Xs = dblTemp(1, 0)
                    ArcByCSECI.Ys = dblTemp(1, 1)
                    ArcByCSECI.Xe = dblTemp(2, 0)
                    ArcByCSECI.Ye = dblTemp(2, 1)
                    ArcByCSECI.Xc = dblTemp(0, 0)
                    ArcByCSECI.Yc = dblTemp(0, 1)
                    ArcByCSECI.Direction = 1
                    ' The default indexer picks the kind of dimension held in slot 0. Each slot
                    ' (0, 1, 2) also has its own name, placement values and partner.
                    ArcByCSECI(0) = EntitiesCI.DimensionOrient.Diameter
                    ArcByCSECI.DimensionName(0) = "GearBeltToothR1"
                    ArcByCSECI.DimX(0) = LineCI.Ye / 2
                    ArcByCSECI.DimY(0) = LineCI.Xe * 2

                    ' Middle arc of radius B1 about (0, Rt). It joins (B1, Rt) to (-B1, Rt),
                    ' sweeping with Direction -1 where the side arcs use 1.
                    col.Add(New ArcByCSECI)
                    ArcByCSECI = col.Item(col.Count)
                    ArcByCSECI.Xs = dblTemp(2, 0)
                    ArcByCSECI.Ys = dblTemp(2, 1)
                    ArcByCSECI.Xe = -dblTemp(2, 0)
                    ArcByCSECI.Ye = dblTemp(2, 1)
                    ArcByCSECI.Xc = dblTemp(3, 0)
                    ArcByCSECI.Yc = dblTemp(3, 1)
                    ArcByCSECI.Direction = -1
                    ArcByCSECI(0) = EntitiesCI.DimensionOrient.Diameter
                    ArcByCSECI.DimensionName(0) = "GearBeltToothR2"
                    ArcByCSECI.DimX(0) = LineCI.Ye / 2
                    ArcByCSECI.DimY(0) = LineCI.Xe * 2
                    ' Slot 1 marks this arc tangent to partner 1, which is the side arc added just
                    ' before it.
                    ArcByCSECI(1) = EntitiesCI.DimensionOrient.Tangent
                    ArcByCSECI.DimensionPartner(1) = 1
                    ' Mirrored side arc from (-B1, Rt) up to the left tangent point. Its Equal
                    ' partner of 2 matches the entry two places back, the first side arc, whose
                    ' radius Hc it shares by symmetry.
                    col.Add(New ArcByCSECI)
                    ArcByCSECI = col.Item(col.Count)
                    ArcByCSECI.Xs = dblTemp(5, 0)
                    ArcByCSECI.Ys = dblTemp(5, 1)
                    ArcByCSECI.Xe = dblTemp(6, 0)
                    ArcByCSECI.Ye = dblTemp(6, 1)
                    ArcByCSECI.Xc = dblTemp(4, 0)
                    ArcByCSECI.Yc = dblTemp(4, 1)
                    ArcByCSECI.Direction = 1
                    ArcByCSECI(0) = EntitiesCI.DimensionOrient.Tangent
                    ArcByCSECI.DimensionPartner(0) = 1
                    ArcByCSECI(1) = EntitiesCI.DimensionOrient.Equal
                    ArcByCSECI.DimensionPartner(1) = 2

                    ' In the sketch version, two lines run from the left tangent point up to an
                    ' apex on the Y axis and back down to the right tangent point, so the outline
                    ' ends where the first arc began.
                    If blnForDXF <> True Then
                        col.Add(New LineCI)
                        LineCI = col.Item(col.Count)
                        LineCI.Xs = dblTemp(6, 0)
                        LineCI.Ys = dblTemp(6, 1)
                        LineCI.Xe = 0
                        ' The apex sits 0.1 * Inch above Rstart, which puts it outside the blank
                        ' circle that the tangent points lie on.
                        LineCI.Ye = Rstart + 0.1 * Inch
                        LineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        LineCI.DimensionName(0) = "GearBeltToothCapX1"
                        ' The label placement values come from the line's own end points, so they
                        ' move with the geometry when the dimensions change.
                        LineCI.DimX(0) = LineCI.Ye * 2
                        LineCI.DimY(0) = (LineCI.Xe + LineCI.Xs) / 2
                        LineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                        LineCI.DimensionName(1) = "GearBeltToothCapY1"
                        LineCI.DimX(1) = (LineCI.Ys + LineCI.Ye) / 2
                        LineCI.DimY(1) = LineCI.Xs * 4

                        col.Add(New LineCI)
                        LineCI = col.Item(col.Count)
                        LineCI.Xs = 0
                        LineCI.Ys = Rstart + 0.1 * Inch
                        LineCI.Xe = dblTemp(1, 0)
                        LineCI.Ye = dblTemp(1, 1)
                        LineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        LineCI.DimensionName(0) = "GearBeltToothCapX2"
                        LineCI.DimX(0) = LineCI.Ye * 2
                        LineCI.DimY(0) = (LineCI.Xe + LineCI.Xs) / 2
                        LineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                        LineCI.DimensionName(1) = "GearBeltToothCapY2"
                        LineCI.DimX(1) = (LineCI.Ys + LineCI.Ye) / 2
                        LineCI.DimY(1) = LineCI.Xs * 4
                    Else
                        '   *********************************************
                        '       Create the DXF geometry for the tooth
                        '   *********************************************
                        'Create arc from adjacent tooth root to adjacent tooth root
                        XTan = -dblTemp(1, 0)       'Use left side of equation because we are always rotating clockwise below
                        ' In the DXF version, the right tangent point is mirrored to the left and
                        ' then rotated by +360/N degrees, for example 18 degrees with 20 teeth.
                        YTan = dblTemp(1, 1)
                        DrawRoutines.RotatePointDBL(XTan, YTan, 0, 0, 360 / Me.intNumberOfTeeth)
                        ' This branch pairs the positive rotation with Direction -1. Both ends lie
                        ' at radius Rstart, so the arc follows the blank circle between
                        ' neighbouring teeth.
                        col.Add(New ArcByCSECI)
                        ArcByCSECI = col.Item(col.Count)
                        ArcByCSECI.Xs = dblTemp(1, 0)
                        ArcByCSECI.Ys = dblTemp(1, 1)
                        ArcByCSECI.Xe = XTan
                        ArcByCSECI.Ye = YTan
                        ArcByCSECI.Xc = 0
                        ArcByCSECI.Yc = 0
                        ArcByCSECI.Direction = -1
                    End If

                ' Same hump construction as the 40 To 44 branch, recomputed from the same fields.
                ' The only textual difference is that the cap apex height is written as dblBlankOD
                ' / 2 + 0.1 * Inch, which equals Rstart + 0.1 * Inch.
                Case 10 To 19
                    'CREATE AN INITIAL SKETCH THAT WILL BE USED TO MAKE THE OUTER PERIMITER OF THE TEETH, THIS SKETCH WILL THEN BE REPEATED AROUND THE HUB.
                    'WHAT IS A COMMON SHAPE FOR A HUMP TOOTH. THIS WILL CREATE A CONSTANT PERIMITER BELT THAT CAN BE CUT TO LENGTH AND WORK PERFECTLY.
                    Dim dblTemp(7, 1) As Double
                    Dim B1 As Double, Rt As Double, Rstart As Double, Angle1 As Double, XTan As Double, YTan As Double
                    Dim Hc As Double

                    '   *********************************************
                    '       SET VARIABLES FOR EQUATIONS
                    'B1 IS THE DIFFERENCE BETWEEN THE LINE THAT INTERSECTS THE Y AXIS AND THE RT ARC.
                    '    THIS LINE IS PARRALEL TO THE PITCH LINE.
                    '    THE AMOUNT OF LINE IS THE PITCH HEIGHT VALUE ADN THE BEGIN POINT OF THE ARC IT IS TANGENT to.
                    'RSTART IS THE DISTANCE TO ORIGIN TO START THE ARC.
                    'H IS THE HEIGHT DIFFERENCE BETWEEN RSTART AND RT
                    'YTAN IS THE MINIMUM DISTANCE AWAY FROM THE ORIGIN
                    '    THIS EQUATION CAN BE FOUND BY ASSUMING THAT THE HEIGHT DIFFERENCE BETWEEN RSTART 
                    'AND RT MULTIPLIED BY THE VALUES  OF THE UNIT CIRCLE     
                    '    AND ADDING THAT BACK TO RSTART
                    '   *********************************************
                    B1 = 0.3 * dblHTSPitch
                    Rstart = dblBlankOD / 2
                    ' As above, Rt is the blank radius less the pitch-to-OD offset and B1, and it
                    ' sets the height of every arc centre in this branch.
                    Rt = Rstart - dblPitchToOD - B1
                    ' Hc again solves (B1+Hc)^2 + Rt^2 = (Rstart-Hc)^2, the condition for the side
                    ' arc to touch the blank circle from inside.
                    Hc = (Rt ^ 2 - Rstart ^ 2 + B1 ^ 2) / (-2 * Rstart - 2 * B1)
                    ' Atan of x over y gives the angle of the centre from the Y axis. Sine and
                    ' cosine of that angle, scaled by Rstart, then give the tangent point on the
                    ' same ray.
                    Angle1 = Atan((B1 + Hc) / Rt)
                    YTan = Sin(Angle1) * Rstart
                    XTan = Cos(Angle1) * Rstart
                    dblTemp(0, 0) = B1 + Hc
                    dblTemp(0, 1) = Rt
                    ' As in the earlier branch, the sine part goes to the x column and the cosine
                    ' part to the y column.
                    dblTemp(1, 0) = YTan
                    dblTemp(1, 1) = XTan
                    dblTemp(2, 0) = B1
                    dblTemp(2, 1) = Rt
                    dblTemp(3, 0) = 0
                    dblTemp(3, 1) = Rt
                    dblTemp(4, 0) = -dblTemp(0, 0)  'Mirror these points
                    dblTemp(4, 1) = dblTemp(0, 1)
                    dblTemp(5, 0) = -dblTemp(2, 0)  'Mirror these points
                    dblTemp(5, 1) = dblTemp(2, 1)
                    dblTemp(6, 0) = -dblTemp(1, 0)  'Mirror these points
                    dblTemp(6, 1) = dblTemp(1, 1)
                    dblTemp(7, 0) = -dblTemp(1, 0)  'Mirror these points
                    dblTemp(7, 1) = dblTemp(1, 1)

                    '   *********************************************
                    '       Add tooth root for HTD and GT pitches
                    '   *********************************************
                    col.Add(New ArcByCSECI)
                    ' The entities follow the same order as before: right side arc, middle arc,
                    ' left side arc, then either cap lines or the DXF arc.
                    ArcByCSECI = col.Item(col.Count)
                    ArcByCSECI.Xs = dblTemp(1, 0)
                    ArcByCSECI.Ys = dblTemp(1, 1)
                    ArcByCSECI.Xe = dblTemp(2, 0)
                    ArcByCSECI.Ye = dblTemp(2, 1)
                    ArcByCSECI.Xc = dblTemp(0, 0)
                    ArcByCSECI.Yc = dblTemp(0, 1)
                    ArcByCSECI.Direction = 1
                    ArcByCSECI(0) = EntitiesCI.DimensionOrient.Diameter
                    ArcByCSECI.DimensionName(0) = "GearBeltToothR1"
                    ArcByCSECI.DimX(0) = LineCI.Ye / 2
                    ArcByCSECI.DimY(0) = LineCI.Xe * 2

                    col.Add(New ArcByCSECI)
                    ArcByCSECI = col.Item(col.Count)
                    ArcByCSECI.Xs = dblTemp(2, 0)
                    ArcByCSECI.Ys = dblTemp(2, 1)
                    ArcByCSECI.Xe = -dblTemp(2, 0)
                    ArcByCSECI.Ye = dblTemp(2, 1)
                    ArcByCSECI.Xc = dblTemp(3, 0)
                    ArcByCSECI.Yc = dblTemp(3, 1)
                    ArcByCSECI.Direction = -1
                    ArcByCSECI(0) = EntitiesCI.DimensionOrient.Diameter
                    ArcByCSECI.DimensionName(0) = "GearBeltToothR2"
                    ArcByCSECI.DimX(0) = LineCI.Ye / 2
                    ArcByCSECI.DimY(0) = LineCI.Xe * 2
                    ArcByCSECI(1) = EntitiesCI.DimensionOrient.Tangent
                    ArcByCSECI.DimensionPartner(1) = 1
                    ' This Equal partner of 2 again points two entries back, to the right side arc
                    ' with the matching radius.
                    col.Add(New ArcByCSECI)
                    ArcByCSECI = col.Item(col.Count)
                    ArcByCSECI.Xs = dblTemp(5, 0)
                    ArcByCSECI.Ys = dblTemp(5, 1)
                    ArcByCSECI.Xe = dblTemp(6, 0)
                    ArcByCSECI.Ye = dblTemp(6, 1)
                    ArcByCSECI.Xc = dblTemp(4, 0)
                    ArcByCSECI.Yc = dblTemp(4, 1)
                    ArcByCSECI.Direction = 1
                    ArcByCSECI(0) = EntitiesCI.DimensionOrient.Tangent
                    ArcByCSECI.DimensionPartner(0) = 1
                    ArcByCSECI(1) = EntitiesCI.DimensionOrient.Equal
                    ArcByCSECI.DimensionPartner(1) = 2

                    ' Sketch version: the closing lines meet on the Y axis 0.1 inch outside the
                    ' blank circle.
                    If blnForDXF <> True Then
                        col.Add(New LineCI)
                        LineCI = col.Item(col.Count)
                        LineCI.Xs = dblTemp(6, 0)
                        LineCI.Ys = dblTemp(6, 1)
                        LineCI.Xe = 0
                        LineCI.Ye = dblBlankOD / 2 + 0.1 * Inch
                        LineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        LineCI.DimensionName(0) = "GearBeltToothCapX1"
                        LineCI.DimX(0) = LineCI.Ye * 2
                        LineCI.DimY(0) = (LineCI.Xe + LineCI.Xs) / 2
                        LineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                        LineCI.DimensionName(1) = "GearBeltToothCapY1"
                        LineCI.DimX(1) = (LineCI.Ys + LineCI.Ye) / 2
                        LineCI.DimY(1) = LineCI.Xs * 4

                        col.Add(New LineCI)
                        LineCI = col.Item(col.Count)
                        LineCI.Xs = 0
                        LineCI.Ys = dblBlankOD / 2 + 0.1 * Inch
                        LineCI.Xe = dblTemp(1, 0)
                        LineCI.Ye = dblTemp(1, 1)
                        LineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        LineCI.DimensionName(0) = "GearBeltToothCapX2"
                        LineCI.DimX(0) = LineCI.Ye * 2
                        LineCI.DimY(0) = (LineCI.Xe + LineCI.Xs) / 2
                        LineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                        LineCI.DimensionName(1) = "GearBeltToothCapY2"
                        LineCI.DimX(1) = (LineCI.Ys + LineCI.Ye) / 2
                        LineCI.DimY(1) = LineCI.Xs * 4
                    Else
                        '   *********************************************
                        '       Create the DXF geometry for the tooth
                        '   *********************************************
                        'Create arc from adjacent tooth root to adjacent tooth root
                        XTan = -dblTemp(1, 0)       'Use left side of equation because we are always rotating clockwise below
                        ' DXF version: the mirrored tangent point is rotated by +360/N degrees,
                        ' and the arc runs with Direction -1. Both ends stay at radius Rstart.
                        YTan = dblTemp(1, 1)
                        DrawRoutines.RotatePointDBL(XTan, YTan, 0, 0, 360 / Me.intNumberOfTeeth)
                        col.Add(New ArcByCSECI)
                        ArcByCSECI = col.Item(col.Count)
                        ArcByCSECI.Xs = dblTemp(1, 0)
                        ArcByCSECI.Ys = dblTemp(1, 1)
                        ArcByCSECI.Xe = XTan
                        ArcByCSECI.Ye = YTan
                        ArcByCSECI.Xc = 0
                        ArcByCSECI.Yc = 0
                        ArcByCSECI.Direction = -1
                    End If

                ' Trapezoidal groove between two tip arcs. Is < 10 also catches zero and negative
                ' values. The 30 To 41 range only receives 30 to 39 here, because 40 and 41 are
                ' taken by the hump branch above.
                Case Is < 10, 30 To 41
                    'Trapezoidal tooth with rounded tip and root
                    Dim dblRtX As Double, dblRtY As Double
                    Dim dblAngle As Double
                    Dim dblPoints(6, 1) As Double
                    ' GetRtXY returns the tip-arc centre through its by-reference arguments, and
                    ' the code places that centre at (-dblRtX, dblRtY), on the left of the Y axis.
                    GetRtXY(Me, dblRtX, dblRtY)
                    ' dblAngle is the angle of that centre from the Y axis. It is used to find the
                    ' point on the tip arc farthest from the origin.
                    dblAngle = Atan(dblRtX / dblRtY)
                    dblPoints(0, 0) = -dblRtX
                    dblPoints(0, 1) = dblRtY
                    ' Point 1 is the centre pushed outward by dblRt along the ray from the origin,
                    ' which is the outermost point of the tip arc.
                    dblPoints(1, 0) = -(dblRtX + dblRt * Sin(dblAngle))
                    dblPoints(1, 1) = dblRtY + dblRt * Cos(dblAngle)
                    ' Point 2 is where the tip arc meets the flank. The flank leans dblPA/2
                    ' degrees from vertical, so its tangent point sits dblRt from the centre,
                    ' perpendicular to the flank. dblPA is in degrees, and PI/180 converts it for
                    ' Sin and Cos.
                    dblPoints(2, 0) = -(dblRtX - dblRt * Cos(dblPA / 2 * (PI / 180)))
                    dblPoints(2, 1) = dblRtY + Sin(dblPA / 2 * (PI / 180)) * dblRt
                    ' The flank and the root flat meet at an interior angle of 90 + dblPA/2
                    ' degrees. A fillet of radius dblRb touches each side R / tan(half that angle)
                    ' from the corner, which equals R * tan((90 - dblPA/2) / 2). Example: dblPA =
                    ' 40 and dblRb = 1 give tan(35°) ≈ 0.700.
                    Dim dblTanLength As Double = Tan((90 - dblPA / 2) / 2 * (PI / 180)) * dblRb
                    ' Point 3, the fillet centre, sits dblRb above the root flat and dblTanLength
                    ' inside the corner at (-dblBW/2, dblBlankOD/2 - dblThk).
                    dblPoints(3, 0) = -(dblBW / 2 - dblTanLength)
                    dblPoints(3, 1) = dblBlankOD / 2 - dblThk + dblRb
                    ' Point 4 is the flank end of the fillet. It lies dblTanLength from that
                    ' corner along the flank, which climbs outward at dblPA/2 from vertical.
                    dblPoints(4, 0) = -(dblBW / 2 + Sin(dblPA / 2 * (PI / 180)) * dblTanLength)
                    dblPoints(4, 1) = dblBlankOD / 2 - dblThk + Cos(dblPA / 2 * (PI / 180)) * dblTanLength
                    ' Point 5 is the flat end of the fillet, straight below its centre on the root
                    ' flat at depth dblThk under the blank radius.
                    dblPoints(5, 0) = -(dblBW / 2 - dblTanLength)
                    dblPoints(5, 1) = dblBlankOD / 2 - dblThk
                    dblPoints(6, 0) = -dblPoints(1, 0)
                    dblPoints(6, 1) = dblPoints(1, 1)
                    DrawRoutines.RotatePointDBL(dblPoints(6, 0), dblPoints(6, 1), 0, 0, -(2 * PI / Me.intNumberOfTeeth) / (PI / 180))

                    ' From here the entities run from the left tip point around the groove to the
                    ' mirrored right tip point: tip arc, flank, fillet and root flat, then the
                    ' mirrored fillet, flank and tip arc.
                    col.Add(New ArcByCSECI)
                    ArcByCSECI = col.Item(col.Count)
                    ArcByCSECI.Xs = dblPoints(1, 0)
                    ArcByCSECI.Ys = dblPoints(1, 1)
                    ArcByCSECI.Xe = dblPoints(2, 0)
                    ArcByCSECI.Ye = dblPoints(2, 1)
                    ArcByCSECI.Xc = dblPoints(0, 0)
                    ArcByCSECI.Yc = dblPoints(0, 1)
                    ArcByCSECI.Direction = -1
                    ArcByCSECI(0) = EntitiesCI.DimensionOrient.Diameter
                    ArcByCSECI.DimensionName(0) = "GearBeltToothR1"
                    ArcByCSECI.DimX(0) = LineCI.Ye / 2
                    ArcByCSECI.DimY(0) = LineCI.Xe * 2

                    ' Left flank, from the tip tangent point down to the fillet. Slot 2 makes it
                    ' tangent to the tip arc added just before it.
                    col.Add(New LineCI)
                    LineCI = col.Item(col.Count)
                    LineCI.Xs = dblPoints(2, 0)
                    LineCI.Ys = dblPoints(2, 1)
                    LineCI.Xe = dblPoints(4, 0)
                    LineCI.Ye = dblPoints(4, 1)
                    LineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    LineCI.DimensionName(0) = "GearBeltToothX1"
                    LineCI.DimX(0) = LineCI.Ye * 2
                    LineCI.DimY(0) = (LineCI.Xe + LineCI.Xs) / 2
                    LineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    LineCI.DimensionName(1) = "GearBeltToothY1"
                    LineCI.DimX(1) = (LineCI.Ys + LineCI.Ye) / 2
                    LineCI.DimY(1) = LineCI.Xs * 4
                    LineCI(2) = EntitiesCI.DimensionOrient.Tangent
                    LineCI.DimensionPartner(2) = 1

                    ' Left root fillet, from the flank end (point 4) to the flat end (point 5),
                    ' about its centre at point 3.
                    col.Add(New ArcByCSECI)
                    ArcByCSECI = col.Item(col.Count)
                    ArcByCSECI.Xs = dblPoints(4, 0)
                    ArcByCSECI.Ys = dblPoints(4, 1)
                    ArcByCSECI.Xe = dblPoints(5, 0)
                    ArcByCSECI.Ye = dblPoints(5, 1)
                    ArcByCSECI.Xc = dblPoints(3, 0)
                    ArcByCSECI.Yc = dblPoints(3, 1)
                    ArcByCSECI.Direction = 1
                    ArcByCSECI(0) = EntitiesCI.DimensionOrient.Diameter
                    ArcByCSECI.DimensionName(0) = "GearBeltToothR2"
                    ' LineCI here still holds the flank line added just before, so this label is
                    ' placed from the flank's end point.
                    ArcByCSECI.DimX(0) = LineCI.Ye / 2
                    ArcByCSECI.DimY(0) = LineCI.Xe * 2
                    ArcByCSECI(1) = EntitiesCI.DimensionOrient.Tangent
                    ArcByCSECI.DimensionPartner(1) = 1

                    ' Root flat across the groove floor, from point 5 to its mirror. Besides its
                    ' horizontal and vertical dimensions, its start carries a Horizontal
                    ' restraint.
                    col.Add(New LineCI)
                    LineCI = col.Item(col.Count)
                    LineCI.Xs = dblPoints(5, 0)
                    LineCI.Ys = dblPoints(5, 1)
                    LineCI.Xe = -dblPoints(5, 0)
                    LineCI.Ye = dblPoints(5, 1)
                    LineCI(0) = EntitiesCI.DimensionOrient.Horizontal
                    LineCI.DimensionName(0) = "GearBeltToothRootX"
                    LineCI.DimX(0) = LineCI.Ye / 2
                    LineCI.DimY(0) = LineCI.Xe * 2
                    LineCI(1) = EntitiesCI.DimensionOrient.Vertical
                    LineCI.DimensionName(1) = "GearBeltToothRootY"
                    LineCI.DimX(1) = LineCI.Ye / 1.2
                    LineCI.DimY(1) = LineCI.Xe * 1.2
                    LineCI.DimensionPartner(1) = 0
                    LineCI(2) = EntitiesCI.DimensionOrient.Tangent
                    LineCI.DimensionPartner(2) = 1
                    LineCI.Restraint(EntitiesCI.RestraintLocations.Start) = EntitiesCI.Restraints.Horizontal

                    ' Right root fillet, the mirror of the left one. Its Equal partner of 2 lines
                    ' up with the left fillet two entries back, so only the left fillet carries
                    ' the named R2 dimension.
                    col.Add(New ArcByCSECI)
                    ArcByCSECI = col.Item(col.Count)
                    ArcByCSECI.Xs = -dblPoints(5, 0)
                    ArcByCSECI.Ys = dblPoints(5, 1)
                    ArcByCSECI.Xe = -dblPoints(4, 0)
                    ArcByCSECI.Ye = dblPoints(4, 1)
                    ArcByCSECI.Xc = -dblPoints(3, 0)
                    ArcByCSECI.Yc = dblPoints(3, 1)
                    ArcByCSECI.Direction = 1
                    ArcByCSECI(0) = EntitiesCI.DimensionOrient.Equal
                    ArcByCSECI.DimensionPartner(0) = 2
                    ArcByCSECI.DimX(0) = LineCI.Ye / 2
                    ArcByCSECI.DimY(0) = LineCI.Xe * 2
                    ArcByCSECI(1) = EntitiesCI.DimensionOrient.Tangent
                    ArcByCSECI.DimensionPartner(1) = 1

                    ' Right flank, the mirror of the left flank, made tangent to the fillet before
                    ' it.
                    col.Add(New LineCI)
                    LineCI = col.Item(col.Count)
                    LineCI.Xs = -dblPoints(4, 0)
                    LineCI.Ys = dblPoints(4, 1)
                    LineCI.Xe = -dblPoints(2, 0)
                    LineCI.Ye = dblPoints(2, 1)
                    LineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    LineCI.DimensionName(0) = "GearBeltToothX2"
                    LineCI.DimX(0) = LineCI.Ye * 2
                    LineCI.DimY(0) = (LineCI.Xe + LineCI.Xs) / 2
                    LineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    LineCI.DimensionName(1) = "GearBeltToothY2"
                    LineCI.DimX(1) = (LineCI.Ys + LineCI.Ye) / 2
                    LineCI.DimY(1) = LineCI.Xs * 4
                    LineCI(2) = EntitiesCI.DimensionOrient.Tangent
                    LineCI.DimensionPartner(2) = 1

                    ' Right tip arc. Its Equal partner of 6 counts back to the left tip arc, the
                    ' first entry of this branch, six places earlier.
                    col.Add(New ArcByCSECI)
                    ArcByCSECI = col.Item(col.Count)
                    ArcByCSECI.Xs = -dblPoints(2, 0)
                    ArcByCSECI.Ys = dblPoints(2, 1)
                    ArcByCSECI.Xe = -dblPoints(1, 0)
                    ArcByCSECI.Ye = dblPoints(1, 1)
                    ArcByCSECI.Xc = -dblPoints(0, 0)
                    ArcByCSECI.Yc = dblPoints(0, 1)
                    ArcByCSECI.Direction = -1
                    ArcByCSECI(0) = EntitiesCI.DimensionOrient.Equal
                    ArcByCSECI.DimensionPartner(0) = 6
                    ArcByCSECI.DimX(0) = LineCI.Ye / 2
                    ArcByCSECI.DimY(0) = LineCI.Xe * 2
                    ArcByCSECI(1) = EntitiesCI.DimensionOrient.Tangent
                    ArcByCSECI.DimensionPartner(1) = 1

                    ' In the sketch version, two cap lines run from the right tip point to an apex
                    ' 0.1 inch above point 1 on the Y axis and back to the left tip point, where
                    ' the first arc began.
                    If blnForDXF <> True Then
                        col.Add(New LineCI)
                        LineCI = col.Item(col.Count)
                        LineCI.Xs = -dblPoints(1, 0)
                        LineCI.Ys = dblPoints(1, 1)
                        LineCI.Xe = 0
                        LineCI.Ye = dblPoints(1, 1) + 0.1 * Inch
                        LineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        LineCI.DimensionName(0) = "GearBeltToothCapX1"
                        LineCI.DimX(0) = LineCI.Ye * 2
                        LineCI.DimY(0) = (LineCI.Xe + LineCI.Xs) / 2
                        LineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                        LineCI.DimensionName(1) = "GearBeltToothCapY1"
                        LineCI.DimX(1) = (LineCI.Ys + LineCI.Ye) / 2
                        LineCI.DimY(1) = LineCI.Xs * 4

                        col.Add(New LineCI)
                        LineCI = col.Item(col.Count)
                        LineCI.Xs = 0
                        LineCI.Ys = dblPoints(1, 1) + 0.1 * Inch
                        LineCI.Xe = dblPoints(1, 0)
                        LineCI.Ye = dblPoints(1, 1)
                        LineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        LineCI.DimensionName(0) = "GearBeltToothCapX2"
                        LineCI.DimX(0) = LineCI.Ye * 2
                        LineCI.DimY(0) = (LineCI.Xe + LineCI.Xs) / 2
                        LineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                        LineCI.DimensionName(1) = "GearBeltToothCapY2"
                        LineCI.DimX(1) = (LineCI.Ys + LineCI.Ye) / 2
                        LineCI.DimY(1) = LineCI.Xs * 4
                    Else
                        '   *********************************************
                        '       Create the DXF geometry for the tooth
                        '   *********************************************
                        'Create arc from adjacent tooth root to adjacent tooth root
                        Dim dblX As Double = -dblPoints(1, 0)
                        ' In the DXF version, the right tip point is rotated by -360/N degrees.
                        ' The arc about the origin then joins the left tip point to it with
                        ' Direction 1, and both ends lie on one circle about the origin.
                        Dim dblY As Double = dblPoints(1, 1)
                        DrawRoutines.RotatePointDBL(dblX, dblY, 0, 0, -360 / Me.intNumberOfTeeth)
                        col.Add(New ArcByCSECI)
                        ArcByCSECI = col.Item(col.Count)
                        ArcByCSECI.Xs = dblPoints(1, 0)
                        ArcByCSECI.Ys = dblPoints(1, 1)
                        ArcByCSECI.Xe = dblX
                        ArcByCSECI.Ye = dblY
                        ArcByCSECI.Xc = 0
                        ArcByCSECI.Yc = 0
                        ArcByCSECI.Direction = 1
                    End If

                Case 20 To 29
                    ' The HTD profile is used only for 8 mm pitches with at least 22 teeth or 14
                    ' mm pitches with at least 28 teeth. Every other value in 20 To 29 falls back
                    ' to the hump construction. Example: HTD_8mm with 20 teeth uses the hump, and
                    ' with 30 teeth it uses the HTD points.
                    Dim blnHTDProfile As Boolean = True
                    Select Case Belt_Pitch
                        Case BeltPitch.HTS_8mm, BeltPitch.HTD_8mm
                            Select Case intNumberOfTeeth
                                Case Is < 22
                                    blnHTDProfile = False
                            End Select
                        Case BeltPitch.HTS_14mm, BeltPitch.HTD_14mm
                            Select Case intNumberOfTeeth
                                Case Is < 28
                                    blnHTDProfile = False
                            End Select
                        ' Any pitch value in 20 To 29 that is not one of the four named pitches
                        ' never gets the HTD profile.
                        Case Else
                            blnHTDProfile = False
                    End Select

                    ' This fallback hump matches the 10 To 19 branch, except that its DXF arc
                    ' rotates by -360/N and runs with Direction 1.
                    If Not blnHTDProfile Then
                        Dim dblTemp(7, 1) As Double
                        Dim B1 As Double, Rt As Double, Rstart As Double, Angle1 As Double, XTan As Double, YTan As Double
                        Dim Hc As Double

                        B1 = 0.3 * dblHTSPitch
                        Rstart = dblBlankOD / 2
                        Rt = Rstart - dblPitchToOD - B1
                        ' Same side-arc radius as before: the arc through (B1, Rt) centred at
                        ' height Rt that touches the blank circle from inside.
                        Hc = (Rt ^ 2 - Rstart ^ 2 + B1 ^ 2) / (-2 * Rstart - 2 * B1)
                        Angle1 = Atan((B1 + Hc) / Rt)
                        YTan = Sin(Angle1) * Rstart
                        XTan = Cos(Angle1) * Rstart
                        dblTemp(0, 0) = B1 + Hc
                        dblTemp(0, 1) = Rt
                        dblTemp(1, 0) = YTan
                        dblTemp(1, 1) = XTan
                        dblTemp(2, 0) = B1
                        dblTemp(2, 1) = Rt
                        dblTemp(3, 0) = 0
                        dblTemp(3, 1) = Rt
                        dblTemp(4, 0) = -dblTemp(0, 0)  'Mirror these points
                        dblTemp(4, 1) = dblTemp(0, 1)
                        dblTemp(5, 0) = -dblTemp(2, 0)  'Mirror these points
                        dblTemp(5, 1) = dblTemp(2, 1)
                        dblTemp(6, 0) = -dblTemp(1, 0)  'Mirror these points
                        dblTemp(6, 1) = dblTemp(1, 1)
                        dblTemp(7, 0) = -dblTemp(1, 0)  'Mirror these points
                        dblTemp(7, 1) = dblTemp(1, 1)

                        ' Right side arc, from the tangent point down to (B1, Rt), about the
                        ' centre in row 0.
                        col.Add(New ArcByCSECI)
                        ArcByCSECI = col.Item(col.Count)
                        ArcByCSECI.Xs = dblTemp(1, 0)
                        ArcByCSECI.Ys = dblTemp(1, 1)
                        ArcByCSECI.Xe = dblTemp(2, 0)
                        ArcByCSECI.Ye = dblTemp(2, 1)
                        ArcByCSECI.Xc = dblTemp(0, 0)
                        ArcByCSECI.Yc = dblTemp(0, 1)
                        ArcByCSECI.Direction = 1
                        ArcByCSECI(0) = EntitiesCI.DimensionOrient.Diameter
                        ArcByCSECI.DimensionName(0) = "GearBeltToothR1"
                        ArcByCSECI.DimX(0) = LineCI.Ye / 2
                        ArcByCSECI.DimY(0) = LineCI.Xe * 2

                        col.Add(New ArcByCSECI)
                        ArcByCSECI = col.Item(col.Count)
                        ArcByCSECI.Xs = dblTemp(2, 0)
                        ArcByCSECI.Ys = dblTemp(2, 1)
                        ArcByCSECI.Xe = -dblTemp(2, 0)
                        ArcByCSECI.Ye = dblTemp(2, 1)
                        ArcByCSECI.Xc = dblTemp(3, 0)
                        ArcByCSECI.Yc = dblTemp(3, 1)
                        ArcByCSECI.Direction = -1
                        ArcByCSECI(0) = EntitiesCI.DimensionOrient.Diameter
                        ArcByCSECI.DimensionName(0) = "GearBeltToothR2"
                        ArcByCSECI.DimX(0) = LineCI.Ye / 2
                        ArcByCSECI.DimY(0) = LineCI.Xe * 2
                        ArcByCSECI(1) = EntitiesCI.DimensionOrient.Tangent
                        ArcByCSECI.DimensionPartner(1) = 1
                        ' Left side arc, the mirror of the first; its Equal partner of 2 refers
                        ' back to that first arc.
                        col.Add(New ArcByCSECI)
                        ArcByCSECI = col.Item(col.Count)
                        ArcByCSECI.Xs = dblTemp(5, 0)
                        ArcByCSECI.Ys = dblTemp(5, 1)
                        ArcByCSECI.Xe = dblTemp(6, 0)
                        ArcByCSECI.Ye = dblTemp(6, 1)
                        ArcByCSECI.Xc = dblTemp(4, 0)
                        ArcByCSECI.Yc = dblTemp(4, 1)
                        ArcByCSECI.Direction = 1
                        ArcByCSECI(0) = EntitiesCI.DimensionOrient.Tangent
                        ArcByCSECI.DimensionPartner(0) = 1
                        ArcByCSECI(1) = EntitiesCI.DimensionOrient.Equal
                        ArcByCSECI.DimensionPartner(1) = 2

                        ' In the sketch version, the cap lines meet on the Y axis 0.1 inch above
                        ' Rstart.
                        If blnForDXF <> True Then
                            col.Add(New LineCI)
                            LineCI = col.Item(col.Count)
                            LineCI.Xs = dblTemp(6, 0)
                            LineCI.Ys = dblTemp(6, 1)
                            LineCI.Xe = 0
                            LineCI.Ye = Rstart + 0.1 * Inch
                            LineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                            LineCI.DimensionName(0) = "GearBeltToothCapX1"
                            LineCI.DimX(0) = LineCI.Ye * 2
                            LineCI.DimY(0) = (LineCI.Xe + LineCI.Xs) / 2
                            LineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                            LineCI.DimensionName(1) = "GearBeltToothCapY1"
                            LineCI.DimX(1) = (LineCI.Ys + LineCI.Ye) / 2
                            LineCI.DimY(1) = LineCI.Xs * 4

                            col.Add(New LineCI)
                            LineCI = col.Item(col.Count)
                            LineCI.Xs = 0
                            LineCI.Ys = Rstart + 0.1 * Inch
                            LineCI.Xe = dblTemp(1, 0)
                            LineCI.Ye = dblTemp(1, 1)
                            LineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                            LineCI.DimensionName(0) = "GearBeltToothCapX2"
                            LineCI.DimX(0) = LineCI.Ye * 2
                            LineCI.DimY(0) = (LineCI.Xe + LineCI.Xs) / 2
                            LineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                            LineCI.DimensionName(1) = "GearBeltToothCapY2"
                            LineCI.DimX(1) = (LineCI.Ys + LineCI.Ye) / 2
                            LineCI.DimY(1) = LineCI.Xs * 4
                        Else
                            '   *********************************************
                            '       Create the DXF geometry for the tooth
                            '   *********************************************
                            'Create arc from adjacent tooth root to adjacent tooth root
                            XTan = -dblTemp(1, 0)
                            YTan = dblTemp(1, 1)
                            ' In the DXF version, the mirrored tangent point is rotated by -360/N
                            ' degrees, and the arc about the origin runs with Direction 1 from the
                            ' right tangent point to it.
                            DrawRoutines.RotatePointDBL(XTan, YTan, 0, 0, -360 / Me.intNumberOfTeeth)
                            col.Add(New ArcByCSECI)
                            ArcByCSECI = col.Item(col.Count)
                            ArcByCSECI.Xs = dblTemp(1, 0)
                            ArcByCSECI.Ys = dblTemp(1, 1)
                            ArcByCSECI.Xe = XTan
                            ArcByCSECI.Ye = YTan
                            ArcByCSECI.Xc = 0
                            ArcByCSECI.Yc = 0
                            ArcByCSECI.Direction = 1
                        End If
                    Else
                        ' GetHTDToothPoints fills nine points. Rows 0, 4 and 8 are used as arc
                        ' centres, and the entities below walk the remaining rows in the order 3,
                        ' 2, 1, 5, 6, 7.
                        Dim dblPoints(8, 1) As Double
                        GetHTDToothPoints(Me, dblPoints)

                        ' Construction line from the origin to point 0, which is also the centre
                        ' of the middle arc below. It carries the horizontal dimension named
                        ' Center and does not form part of the profile outline.
                        col.Add(New LineCI)
                        LineCI = col.Item(col.Count)
                        LineCI.Xs = 0
                        LineCI.Ys = 0
                        LineCI.Xe = dblPoints(0, 0)
                        LineCI.Ye = dblPoints(0, 1)
                        LineCI.Construction = True
                        LineCI.Restraint(EntitiesCI.RestraintLocations.Start) = EntitiesCI.Restraints.Horizontal
                        LineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        LineCI.DimensionName(0) = "Center"

                        ' First arc, from point 3 to point 2 about point 4. Slots 1 and 2 add
                        ' horizontal and vertical dimensions of its position, each with partner 0.
                        col.Add(New ArcByCSECI)
                        ArcByCSECI = col.Item(col.Count)
                        ArcByCSECI.Xs = dblPoints(3, 0)
                        ArcByCSECI.Ys = dblPoints(3, 1)
                        ArcByCSECI.Xe = dblPoints(2, 0)
                        ArcByCSECI.Ye = dblPoints(2, 1)
                        ArcByCSECI.Xc = dblPoints(4, 0)
                        ArcByCSECI.Yc = dblPoints(4, 1)
                        ArcByCSECI.Direction = -1
                        ArcByCSECI(0) = EntitiesCI.DimensionOrient.Diameter
                        ArcByCSECI.DimensionName(0) = "GearBeltToothRt1"
                        ArcByCSECI.DimX(0) = ArcByCSECI.Ye / 2
                        ArcByCSECI.DimY(0) = ArcByCSECI.Xe * 2
                        ArcByCSECI(1) = EntitiesCI.DimensionOrient.Horizontal
                        ArcByCSECI.DimensionName(1) = "Rt1X"
                        ArcByCSECI.DimensionPartner(1) = 0
                        ArcByCSECI(2) = EntitiesCI.DimensionOrient.Vertical
                        ArcByCSECI.DimensionName(2) = "Rt1Y"
                        ArcByCSECI.DimensionPartner(2) = 0

                        ' Straight flank from point 2 to point 1, tangent to the arc before it.
                        col.Add(New LineCI)
                        LineCI = col.Item(col.Count)
                        LineCI.Xs = dblPoints(2, 0)
                        LineCI.Ys = dblPoints(2, 1)
                        LineCI.Xe = dblPoints(1, 0)
                        LineCI.Ye = dblPoints(1, 1)
                        LineCI(0) = EntitiesCI.DimensionOrient.Tangent
                        LineCI.DimensionPartner(0) = 1

                        ' Middle arc from point 1 to point 5 about point 0, the far end of the
                        ' construction line. It is tangent to the flank before it and carries the
                        ' R1 diameter and a horizontal position dimension.
                        col.Add(New ArcByCSECI)
                        ArcByCSECI = col.Item(col.Count)
                        ArcByCSECI.Xs = dblPoints(1, 0)
                        ArcByCSECI.Ys = dblPoints(1, 1)
                        ArcByCSECI.Xe = dblPoints(5, 0)
                        ArcByCSECI.Ye = dblPoints(5, 1)
                        ArcByCSECI.Xc = dblPoints(0, 0)
                        ArcByCSECI.Yc = dblPoints(0, 1)
                        ArcByCSECI.Direction = 1
                        ArcByCSECI(0) = EntitiesCI.DimensionOrient.Tangent
                        ArcByCSECI.DimensionPartner(0) = 1
                        ArcByCSECI(1) = EntitiesCI.DimensionOrient.Diameter
                        ArcByCSECI.DimensionName(1) = "GearBeltToothR1"
                        ArcByCSECI.DimensionPartner(1) = 0
                        ArcByCSECI.DimX(1) = ArcByCSECI.Ye / 2
                        ArcByCSECI.DimY(1) = ArcByCSECI.Xe * 2
                        ArcByCSECI(2) = EntitiesCI.DimensionOrient.Horizontal
                        ArcByCSECI.DimensionName(2) = "R1X"
                        ArcByCSECI.DimensionPartner(2) = 0
                        ArcByCSECI.DimX(2) = ArcByCSECI.Ye / 2
                        ArcByCSECI.DimY(2) = ArcByCSECI.Xe * 2

                        ' Second straight flank, from point 5 to point 6, tangent to the middle
                        ' arc.
                        col.Add(New LineCI)
                        LineCI = col.Item(col.Count)
                        LineCI.Xs = dblPoints(5, 0)
                        LineCI.Ys = dblPoints(5, 1)
                        LineCI.Xe = dblPoints(6, 0)
                        LineCI.Ye = dblPoints(6, 1)
                        LineCI(0) = EntitiesCI.DimensionOrient.Tangent
                        LineCI.DimensionPartner(0) = 1

                        ' Last arc, from point 6 to point 7 about point 8, tangent to the flank
                        ' before it and dimensioned like the first arc.
                        col.Add(New ArcByCSECI)
                        ArcByCSECI = col.Item(col.Count)
                        ArcByCSECI.Xs = dblPoints(6, 0)
                        ArcByCSECI.Ys = dblPoints(6, 1)
                        ArcByCSECI.Xe = dblPoints(7, 0)
                        ArcByCSECI.Ye = dblPoints(7, 1)
                        ArcByCSECI.Xc = dblPoints(8, 0)
                        ArcByCSECI.Yc = dblPoints(8, 1)
                        ArcByCSECI.Direction = -1
                        ArcByCSECI(0) = EntitiesCI.DimensionOrient.Tangent
                        ArcByCSECI.DimensionPartner(0) = 1
                        ArcByCSECI(1) = EntitiesCI.DimensionOrient.Diameter
                        ArcByCSECI.DimensionName(1) = "GearBeltToothRt2"
                        ArcByCSECI.DimX(1) = ArcByCSECI.Ye / 2
                        ArcByCSECI.DimY(1) = ArcByCSECI.Xe * 2
                        ArcByCSECI(2) = EntitiesCI.DimensionOrient.Horizontal
                        ArcByCSECI.DimensionName(2) = "Rt2X"
                        ArcByCSECI.DimensionPartner(2) = 0
                        ArcByCSECI.DimX(2) = ArcByCSECI.Ye / 2
                        ArcByCSECI.DimY(2) = ArcByCSECI.Xe * 2

                        ' In the sketch version, the outline closes through a point on the X axis
                        ' found by moving left from point 7 by its own height, a 45-degree drop.
                        ' For example, point 7 at (10, 4) gives (6, 0). The second line then
                        ' returns to point 3, where the first arc began, and both lines have Fixed
                        ' starts.
                        If blnForDXF <> True Then
                            col.Add(New LineCI)
                            LineCI = col.Item(col.Count)
                            LineCI.Xs = dblPoints(7, 0)
                            LineCI.Ys = dblPoints(7, 1)
                            LineCI.Xe = dblPoints(7, 0) - dblPoints(7, 1)
                            LineCI.Ye = 0
                            LineCI.Restraint(EntitiesCI.RestraintLocations.Start) = EntitiesCI.Restraints.Fixed

                            col.Add(New LineCI)
                            LineCI = col.Item(col.Count)
                            LineCI.Xs = dblPoints(7, 0) - dblPoints(7, 1)
                            LineCI.Ys = 0
                            LineCI.Xe = dblPoints(3, 0)
                            LineCI.Ye = dblPoints(3, 1)
                            LineCI.Restraint(EntitiesCI.RestraintLocations.Start) = EntitiesCI.Restraints.Fixed
                        Else
                            '   *********************************************
                            '       Create the DXF geometry for the tooth
                            '   *********************************************
                            'Create arc from adjacent tooth root to adjacent tooth root
                            Dim dblX As Double = -dblPoints(1, 0)
                            ' In the DXF version, point 1 is mirrored across the Y axis and
                            ' rotated by -360/N degrees. The arc about the origin joins point 1 to
                            ' it with Direction 1.
                            Dim dblY As Double = dblPoints(1, 1)
                            DrawRoutines.RotatePointDBL(dblX, dblY, 0, 0, -360 / Me.intNumberOfTeeth)
                            col.Add(New ArcByCSECI)
                            ArcByCSECI = col.Item(col.Count)
                            ArcByCSECI.Xs = dblPoints(1, 0)
                            ArcByCSECI.Ys = dblPoints(1, 1)
                            ArcByCSECI.Xe = dblX
                            ArcByCSECI.Ye = dblY
                            ArcByCSECI.Xc = 0
                            ArcByCSECI.Yc = 0
                            ArcByCSECI.Direction = 1
                        End If
                    End If

            End Select

            ' When Belt_Pitch matches no branch, for example a value of 45 or more that is not one
            ' of the Gates pitches, the collection is returned empty.
            Return col
        End Get
    End Property

End Class
