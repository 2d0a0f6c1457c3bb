' Supplies derived tooth-form values and the routines that draw a sprocket revolved about its Z
' axis as a 3D wireframe, with separate routines for DIN, ANSI and ASME chain families. Each
' Revolve routine is Shared and takes the sprocket, its AssyPosition for placement, a Graphics
' surface and view angles. It steps strand by strand along Z, drawing hub faces, chamfer circles
' and edge lines, then calls a per-standard tooth-cut routine at each strand's mid-plane. T, W, F
' and V derive from the chain number, roller diameter and tooth count. The ANSI and multi-strand
' ASME routines write dblSprocketThickness and dblCutDepth back onto the sprocket, so those fields
' reflect the last render. SetAllMateChainNumbers pushes a chain number to directly mated
' sprockets.
Imports System.ComponentModel
Imports System.Math
Imports NorlaTo.Formulas
Imports Microsoft.VisualBasic.Collection

Partial Public Class Sprocket
    Inherits HubBore
#Region "Variables"
#End Region
#Region "Properties"
    ''' <summary>
    ''' Hidden from the property grid. For each listed DIN and ASME chain number the value is a
    ''' fixed constant scaled by Inch. Only ANSI_41__ISO_085_Chain and unlisted chains derive it
    ''' from roller diameter and tooth count.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property T As Double
        Get
            Select Case Chain_Number
                Case ChainNumber.DIN_03_8187_1 : Return 0.0984251968503937 * Inch
                Case ChainNumber.DIN_04_8187_1 : Return 0.11023622047244094 * Inch
                Case ChainNumber.DIN_05B_1_8187_1 : Return 0.11811023622047245 * Inch
                Case ChainNumber.DIN_06B_1_8187_1 : Return 0.2251968503937008 * Inch
                Case ChainNumber.DIN_081_8187_1 : Return 0.12992125984251968 * Inch
                Case ChainNumber.DIN_082_8187_1 : Return 0.09370078740157481 * Inch
                Case ChainNumber.DIN_083_8187_1 : Return 0.1921259842519685 * Inch
                Case ChainNumber.DIN_084_8187_1 : Return 0.1921259842519685 * Inch
                Case ChainNumber.DIN_085_8187_1 : Return 0.25118110236220476 * Inch
                Case ChainNumber.DIN_08B_1_8187_1 : Return 0.3051181102362205 * Inch
                Case ChainNumber.DIN_10B_1_8187_1 : Return 0.37992125984251973 * Inch
                Case ChainNumber.DIN_12B_1_8187_1 : Return 0.45984251968503936 * Inch
                Case ChainNumber.DIN_16B_1_8187_1 : Return 0.6700787401574804 * Inch
                Case ChainNumber.DIN_20B_1_8187_1 : Return 0.7700787401574803 * Inch
                Case ChainNumber.DIN_24B_1_8187_1 : Return 1.0 * Inch
                Case ChainNumber.DIN_28B_1_8187_1 : Return 1.2200787401574804 * Inch
                Case ChainNumber.DIN_32B_1_8187_1 : Return 1.2200787401574804 * Inch
                Case ChainNumber.DIN_40B_1_8187_1 : Return 1.5000000000000002 * Inch
                Case ChainNumber.DIN_48B_1_8187_1 : Return 1.8 * Inch
                Case ChainNumber.DIN_56B_1_8187_1 : Return 2.1 * Inch
                Case ChainNumber.DIN_64B_1_8187_1 : Return 2.4000000000000004 * Inch
                Case ChainNumber.DIN_72B_1_8187_1 : Return 2.7 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_2010 : Return 1.44 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_2512 : Return 1.5 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_2814 : Return 1.44 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_3315 : Return 1.86 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_3618 : Return 1.98 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_4020 : Return 2.64 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_4824 : Return 2.88 * Inch
                Case ChainNumber.ASME_B29_10M_1997_No_5628 : Return 3.12 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_10 : Return 1.0 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_20 : Return 1.0 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_30 : Return 1.13 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_40 : Return 0.88 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_50 : Return 1.31 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_60 : Return 1.13 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_70 : Return 1.25 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_80 : Return 1.31 * Inch
                Case ChainNumber.ASME_B29_15M_1997_No_2915_90 : Return 1.38 * Inch

                ' Uses the Case Else formula with 0.312 * Inch in place of dblRollerDiameter. With
                ' 20 teeth the angle is 35 + 3 = 38 degrees and sin 38° ≈ 0.616, giving 0.8 *
                ' 0.312 * 0.616 ≈ 0.154, times Inch.
                Case ChainNumber.ANSI_41__ISO_085_Chain : Return 0.8 * (0.312 * Inch) * sin((35 + 60 / intNumberofTeeth) * DegToRad)
                Case Else
                    ' The angle grows as the tooth count falls: 60 / intNumberofTeeth adds 6
                    ' degrees at 10 teeth but only 1 degree at 60, so T tends toward 0.8 * roller
                    ' diameter * sin 35° ≈ 0.459 * roller diameter. The / operator divides in
                    ' floating point, so a zero tooth count gives NaN here rather than an
                    ' exception.
                    Return 0.8 * dblRollerDiameter * sin((35 + 60 / intNumberofTeeth) * DegToRad)
            End Select
        End Get
    End Property
    ''' <summary>
    ''' 1.4 times the roller diameter (0.312 * Inch for ANSI_41__ISO_085_Chain), times the cosine of
    ''' PI / intNumberofTeeth. With 20 teeth, cos 9° ≈ 0.988, so W ≈ 1.383 * roller diameter.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property W As Double
        Get
            If Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                Return 1.4 * (0.312 * Inch) * cos(PI / intNumberofTeeth)
            Else
                Return 1.4 * dblRollerDiameter * cos(PI / intNumberofTeeth)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Adds two cosine terms whose angles shrink as the tooth count falls, removes 1.3025, then
    ''' scales by the roller diameter. With 20 teeth: 0.8 * cos 15.2° ≈ 0.772, plus 1.4 * cos 13.8°
    ''' ≈ 1.359, minus 1.3025, gives ≈ 0.829 * roller diameter. The trailing 0.0015 is subtracted
    ''' after the multiplication, so it is scaled by neither roller diameter nor Inch.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property F As Double
        Get
            If Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                Return 0.312 * Inch * (0.8 * cos((18 - 56 / intNumberofTeeth) * DegToRad) + 1.4 * cos((17 - 64 / intNumberofTeeth) * DegToRad) - 1.3025) - 0.0015
            Else
                Return dblRollerDiameter * (0.8 * cos((18 - 56 / intNumberofTeeth) * DegToRad) + 1.4 * cos((17 - 64 / intNumberofTeeth) * DegToRad) - 1.3025) - 0.0015
            End If
        End Get
    End Property
    ''' <summary>
    ''' Sine counterpart of W: W and V are the cosine and sine components of the same 1.4 * roller
    ''' diameter length at angle PI / intNumberofTeeth. With 20 teeth, sin 9° ≈ 0.156, so V ≈ 0.219
    ''' * roller diameter.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property V As Double
        Get
            If Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                Return 1.4 * (0.312 * Inch) * sin(PI / intNumberofTeeth)
            Else
                Return 1.4 * dblRollerDiameter * sin(PI / intNumberofTeeth)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Plain wrapper over m_intNumberOfStrands with no range check. The ANSI and ASME strand loops
    ''' run 0 To intNumberOfStrands - 1, so zero or a negative value draws no strands.
    ''' </summary>
    <Browsable(False)>
    Public Property intNumberOfStrands As Integer
        Get
            Return m_intNumberOfStrands
        End Get
        Set(ByVal value As Integer)
            m_intNumberOfStrands = value
        End Set
    End Property
    ''' <summary>
    ''' First_10 caps the count at 10: 24 teeth gives 10, and 8 teeth gives 8. Maximum returns every
    ''' tooth. Any other Teeth_To_Pattern setting returns 0.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property intTeethToPattern As Short
        Get
            If Teeth_To_Pattern = TeethToPattern.First_10 Then
                If intNumberofTeeth > 10 Then
                    Return 10
                Else
                    Return intNumberofTeeth
                End If
            Else
                If Teeth_To_Pattern = TeethToPattern.Maximum Then
                    Return intNumberofTeeth
                Else
                    Return 0
                End If
            End If
        End Get
    End Property

#End Region
#Region "Methods"
    ''' <summary>
    ''' Copies objMe's chain number onto each Sprocket joined to it by a Belt_or_Chain mate, in
    ''' either direction. The other side is taken as parent when objMe is the component, and as
    ''' component when objMe is the parent. Only direct mates are visited, so a sprocket two links
    ''' away is not updated by this call. Does nothing while AddingNewComponent is True.
    ''' </summary>
    Private Sub SetAllMateChainNumbers(objMe As Object)
        ' Mates are gathered first and updated in a second pass, so colAssyPositions is not being
        ' walked while mates change. A sprocket reached by two mates is added twice and simply
        ' receives the same value twice.
        Dim colSrpkts As New Microsoft.VisualBasic.Collection
        If AddingNewComponent = False Then
            For Each myAP As AssyPosition In objAssemblyDraleLor.colAssyPositions
                If myAP.intMateType = MateType.Belt_or_Chain Then
                    ' Is compares references, so only the exact instance passed in matches.
                    If myAP.objComponent Is objMe And TypeOf myAP.objComponentParent Is Sprocket Then colSrpkts.Add(myAP.objComponentParent)
                    If myAP.objComponentParent Is objMe And TypeOf myAP.objComponent Is Sprocket Then colSrpkts.Add(myAP.objComponent)
                End If
            Next
            For Each mate As Sprocket In colSrpkts
                ' Writes the backing field rather than the Chain_Number property, so the property
                ' setter does not run for the mate and no further propagation starts from here.
                ' IsDirty marks the mate as changed.
                mate.m_intChainNumber = objMe.Chain_Number
                mate.IsDirty = True
            Next
        End If
    End Sub

    Public Sub FindChildrenBeltChainMateUntilShaftMate(myObj As Object, myInstance As Short, ByRef colC As Collection)

    End Sub


    Public Sub FindParentBeltChainMateUntilOtherMate(objMe As Object, myInstance As Short, ByRef colC As Collection)

    End Sub


#End Region
#Region "SubParts"
    ''' <summary>
    ''' Each strand is drawn as a stack along Z: the near face or root circle, OD chamfer circles
    ''' inset by g, edges joining them, the far face or root circle, and, between strands, the MHD
    ''' spacer. The DIN tooth cut then follows at the strand's mid-plane. All Z values are offsets
    ''' from myAP.dblZ starting at -A, so the whole stack is centred on the assembly position.
    ''' </summary>
    Public Shared Sub RevolveSprocketDIN(s As Sprocket, myAP As AssyPosition, myInstance As Integer, G As Graphics,
       myPen As Pen, sngEW As Single, sngNS As Single, Rotation As Single, Scale As Single)

        'Purpose:   To revolve a DIN Sprocket about a Vertical Axis in multiple strands

        Dim i As Integer, t As Double, R2 As Double
        ' Centre-line pen. GDI+ dash lengths are multiples of pen width, so 8, 4, 2, 4 gives long
        ' dash, gap, short dash, gap.
        Dim myGreyPen As New Pen(myPen.Color, 1 / G.DpiX)
        Dim pattern() As Single = {8, 4, 2, 4}
        myGreyPen.DashPattern = pattern

        t = 0
        ' A is half the total width across all strands, and every Z below is measured from -A, the
        ' near face of the first strand.
        Dim A As Single = s.dblSprocketWidthTotal / 2
        R2 = s.OD / 2 - s.h1

        Dim myTrackPen As New Pen(myPen.Color, 1 / G.DpiX)
        ' Alpha 120 of 255 makes the outline lines partly transparent; only the tooth cuts use the
        ' opaque myPen.
        myTrackPen.Color = Color.FromArgb(120, myPen.Color)
        Dim dblBore As Double, sngInch As Single = s.Inch, dblNegY As Double = -myAP.dblY
        For i = 0 To s.Number_of_Strands - 1
            ' t is the Z offset of strand i: spacing s(s.intSeries) times i. A spacing of 0.5
            ' gives offsets 0, 0.5 and 1.0 for three strands.
            t = s(s.intSeries) * i
            dblBore = s.dblBore(s)
            ' Only the first strand's near side is a shaded ring face from the bore out to OD - 2
            ' * h1. Later strands draw just the circle there, where the spacer meets them.
            If i = 0 Then
                DrawRingFace3dRev2(G, myTrackPen, dblBore, s.OD - s.h1 * 2, 0, 0, -A + t, -A + t, 1, 0, 0, myAP.dblX, dblNegY, myAP.dblZ, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            Else
                DrawCircle3d(G, myTrackPen, s.OD - s.h1 * 2, myAP.dblX, dblNegY, myAP.dblZ - A + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
            End If
            ' The OD circle sits g in from the strand's near face. Edges then run from the root
            ' diameter OD - 2 * h1 out to OD across that g step, and along the full OD between the
            ' two chamfer circles, each g from its face.
            DrawCircle3d(G, myTrackPen, s.OD, myAP.dblX, dblNegY, myAP.dblZ - A + s.g + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
            DrawCylinderEdgesRev2(G, myTrackPen, "Z", s.OD - s.h1 * 2, 0, 0, -A + t, s.OD, 0, 0, -A + s.g + t, myAP.dblX, dblNegY, myAP.dblZ, 0, 0, sngEW, sngNS, Scale / sngInch)
            DrawCircle3d(G, myTrackPen, s.OD, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth - s.g + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
            DrawCylinderEdgesRev2(G, myTrackPen, "Z", s.OD, 0, 0, -A + s.g + t, s.OD, 0, 0, -A + s.dblSprocketWidth - s.g + t, myAP.dblX, dblNegY, myAP.dblZ, 0, 0, sngEW, sngNS, Scale / sngInch)
            dblBore = s.dblBore(s)
            ' The last strand's far side is closed with a ring face. Other strands get only the
            ' circle where the next spacer joins.
            If i = s.intNumberOfStrands - 1 Then
                DrawRingFace3dRev2(G, myTrackPen, dblBore, s.OD - s.h1 * 2, 0, 0, -A + s.dblSprocketWidth + t, -A + s.dblSprocketWidth + t, 0, 0, 0, myAP.dblX, dblNegY, myAP.dblZ, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            Else
                DrawCircle3d(G, myTrackPen, s.OD - s.h1 * 2, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
            End If
            DrawCylinderEdgesRev2(G, myTrackPen, "Z", s.OD, 0, 0, -A + s.dblSprocketWidth - s.g + t, s.OD - s.h1 * 2, 0, 0, -A + s.dblSprocketWidth + t, myAP.dblX, dblNegY, myAP.dblZ, 0, 0, sngEW, sngNS, Scale / sngInch)
            ' Between adjacent strands, two MHD circles mark the end of this strand and the start
            ' of the next. Edges join them, centred in the gap of s(s.intSeries) -
            ' dblSprocketWidth. With spacing 0.6 and width 0.4, the gap is 0.2, drawn from +0.1 to
            ' -0.1 about its centre.
            If i <> s.intNumberOfStrands - 1 Then
                DrawCircle3d(G, myTrackPen, s.MHD, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
                DrawCircle3d(G, myTrackPen, s.MHD, myAP.dblX, dblNegY, myAP.dblZ - A + s(s.intSeries) + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
                DrawCylinderEdges(G, myTrackPen, "Z", s.MHD, (s(s.intSeries) - s.dblSprocketWidth) / 2, s.MHD, -(s(s.intSeries) - s.dblSprocketWidth) / 2,
                            myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth + (s(s.intSeries) - s.dblSprocketWidth) / 2 + t, 0, sngEW, sngNS, Scale / sngInch)
            End If
            ' Tooth profile placed at the strand's mid-plane: -A + dblSprocketWidth / 2, plus the
            ' strand offset t.
            s.DrawToothCutDIN(G, s, myPen, sngEW, sngNS, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth / 2 + t, Rotation, Scale / sngInch)
        Next

        If s.intNumberOfStrands > 1 Then
            t = s(s.intSeries) * (s.intNumberOfStrands - 1)
        Else
            t = 0
        End If

        ' Centre line along Z from -A / 0.8 to A / 0.8, which is 1.25 times the half-width on each
        ' side. With A = 0.4 it spans -0.5 to 0.5.
        DrawLine3dRev2(G, myGreyPen, 0, 0, -A / 0.8, 0, 0, A / 0.8, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 0, Scale / sngInch, 1)

        ' Both pens are created in this routine and released here; myPen belongs to the caller and
        ' is not disposed.
        myGreyPen.Dispose()
        myTrackPen.Dispose()

    End Sub

    ''' <summary>
    ''' Builds one tooth-gap profile in a local frame, with pt index 1 radial and index 2
    ''' tangential. It then draws that profile once per tooth, rotated about Z around (x, y, z). The
    ''' profile is a seating arc of radius K about pt(1), plus two flank arcs about pt(4) and its
    ''' mirror.
    ''' </summary>
    Private Sub DrawToothCutDIN(g As Graphics, S As Sprocket, myPen As Pen, sngEW As Single, sngNS As Single, x As Single, y As Single, z As Single, _
                        Rotation As Single, Scale As Single)
        Dim myBlackPenThin As New Pen(Color.Black, 1 / g.DpiX)
        Dim myBlackPenThick As New Pen(Color.Black, 2 / g.DpiX)
        Dim a As Single, b As Single, gam As Single, lambda As Single, RAngle As Single, R As Single
        Dim i As Short, Theta As Single, ang As Single
        Dim K As Single, l As Single, pt(5, 2) As Double

        ' K is the seating radius, just over half the roller diameter, while l grows with tooth
        ' count. A roller of 0.5 with 20 teeth gives K = 0.2525 and l = 0.12 * 0.5 * 22 = 1.32.
        K = 0.505 * S.dblRollerDiameter
        l = 0.12 * S.dblRollerDiameter * (S.intNumberofTeeth + 2)
        ' Theta is half of ang, in radians. With 20 teeth, ang = 135.5 degrees and Theta = 67.75
        ' degrees.
        ang = 140 - 90 / S.intNumberofTeeth
        Theta = ang / 2 * DegToRad

        ' pt(4) lies K + l from the seating centre pt(1), along the direction Theta from the
        ' radial axis. pt(3) is K along the same direction, so it lies exactly l from pt(4). That
        ' makes the seating arc and a flank arc of radius l about pt(4) meet at pt(3) with a
        ' shared tangent.
        pt(4, 2) = (K + l) * sin(Theta)
        pt(4, 1) = S.dblSprocketRootDiameter / 2 + K - (K + l) * cos(Theta)
        b = pt(4, 1)
        a = tan(PI / S.intNumberofTeeth) * b
        ' RAngle is the distance from the sprocket axis to pt(4).
        RAngle = sqrt((pt(4, 2) ^ 2) + (pt(4, 1) ^ 2))

        ' Sides l, OD / 2 and RAngle form the triangle joining pt(4), the axis and a point on the
        ' OD circle l from pt(4). gam from ObliqueTriangleSolveA is subtracted from lambda,
        ' pt(4)'s polar angle, to give R.
        gam = ObliqueTriangleSolveA(l, S.OD / 2, RAngle)
        lambda = atan(pt(4, 2) / pt(4, 1))
        R = lambda - gam

        ' pt(5) is placed on the OD circle at polar angle R, so the flank ends at the tip
        ' diameter.
        a = sin(R) * (S.OD / 2)
        b = cos(R) * (S.OD / 2)

        ang = 140 - 90 / S.intNumberofTeeth
        ' pt(1) is the seating centre, pt(2) the root point on the root circle under it, and pt(3)
        ' the seating arc end. The opposite flank is formed by negating the tangential coordinate.
        pt(1, 2) = 0 : pt(1, 1) = S.dblSprocketRootDiameter / 2 + K
        pt(2, 2) = 0 : pt(2, 1) = S.dblSprocketRootDiameter / 2
        pt(3, 2) = K * sin(Theta) : pt(3, 1) = S.dblSprocketRootDiameter / 2 + K - K * cos(Theta)
        pt(5, 2) = a : pt(5, 1) = b


        ' Theta is reused as the rotation of tooth i: equal steps of 2π / teeth plus Rotation,
        ' converted to degrees for DrawArc3dByCSE. With 20 teeth each step is 18 degrees.
        For i = 0 To S.intNumberofTeeth - 1
            Theta = 2 * PI / S.intNumberofTeeth * i + Rotation
            DrawArc3dByCSE(g, myPen, "Z", pt(3, 1), pt(3, 2), pt(5, 1), pt(5, 2), pt(4, 1), pt(4, 2), x, y, z, sngEW, sngNS, _
                                           CSng(Theta / DegToRad), S.intNumberofTeeth, Scale, 1)
            DrawArc3dByCSE(g, myPen, "Z", pt(3, 1), pt(3, 2), pt(3, 1), -pt(3, 2), pt(1, 1), pt(1, 2), x, y, z, sngEW, sngNS, _
                                           CSng(Theta / DegToRad), S.intNumberofTeeth, Scale, 1)
            ' Mirror of the first flank: every tangential coordinate is negated, and the last
            ' argument is -1 where the first flank passes 1.
            DrawArc3dByCSE(g, myPen, "Z", pt(3, 1), -pt(3, 2), pt(5, 1), -pt(5, 2), pt(4, 1), -pt(4, 2), x, y, z, sngEW, sngNS, _
                                           CSng(Theta / DegToRad), S.intNumberofTeeth, Scale, -1)
        Next
        myBlackPenThin.Dispose()
        myBlackPenThick.Dispose()

    End Sub

    ''' <summary>
    ''' Same strand stack as RevolveSprocketDIN, but built with the DrawCylinderEdges helper and the
    ''' ANSI tooth cut. It then draws pitch lines at dblPitchDiameter across the full width and
    ''' stores the resulting thickness and cut depth on the sprocket.
    ''' </summary>
    Public Shared Sub RevolveSprocketANSI(s As Sprocket, myAP As AssyPosition, myInstance As Integer, G As Graphics,
       myPen As Pen, sngEW As Single, sngNS As Single, Rotation As Single, Scale As Single)

        'Purpose:   To revolve a ASNI Sprocket about a Vertical Axis in multiple strands
        Dim i As Integer, t As Single, R2 As Double
        Dim myGreyPen As New Pen(myPen.Color, 1 / G.DpiX)
        Dim pattern() As Single = {8, 4, 2, 4}
        myGreyPen.DashPattern = pattern
        Dim myBlackPenThick As New Pen(Color.Black, 2 / G.DpiX)
        Dim A As Single, dblOffsetZ As Double
        Dim sngInch As Single = s.Inch, dblNegY As Double = -myAP.dblY

        A = s.dblSprocketWidthTotal / 2
        t = 0
        R2 = s.OD / 2 - s.h1
        Dim sngHeight As Double = s.dblChainPitch * 0.04


        Dim myTrackPen As New Pen(myPen.Color, 1 / G.DpiX)
        myTrackPen.Color = Color.FromArgb(120, myPen.Color)
        Dim dblBore As Double
        ' With zero or fewer strands the loop body never runs and t stays 0, but the pitch lines
        ' and centre line are still drawn.
        For i = 0 To s.intNumberOfStrands - 1
            dblOffsetZ = -(t + s(s.intSeries))
            t = s(s.intSeries) * i
            dblBore = s.dblBore(s)
            If i = 0 Then
                DrawRingFace3dRev2(G, myTrackPen, dblBore, s.OD - s.h1 * 2, 0, 0, -A + t, -A + t, 1, 0, 0, myAP.dblX, dblNegY, myAP.dblZ, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            Else
                DrawCircle3d(G, myTrackPen, s.OD - s.h1 * 2, myAP.dblX, dblNegY, myAP.dblZ - A + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
            End If
            DrawCircle3d(G, myTrackPen, s.OD, myAP.dblX, dblNegY, myAP.dblZ - A + s.g + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
            DrawCylinderEdges(G, myTrackPen, "Z", s.OD - s.h1 * 2, -A + t, s.OD, -A + s.g + t, myAP.dblX, dblNegY, myAP.dblZ, 0, sngEW, sngNS, Scale / sngInch)
            DrawCircle3d(G, myTrackPen, s.OD, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth - s.g + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
            DrawCylinderEdges(G, myTrackPen, "Z", s.OD, -A + s.g + t, s.OD, -A + s.dblSprocketWidth - s.g + t, myAP.dblX, dblNegY, myAP.dblZ, 0, sngEW, sngNS, Scale / sngInch)
            If i = s.intNumberOfStrands - 1 Then
                DrawRingFace3dRev2(G, myTrackPen, dblBore, s.OD - s.h1 * 2, 0, 0, -A + s.dblSprocketWidth + t, -A + s.dblSprocketWidth + t, 0, 0, 0, myAP.dblX, dblNegY, myAP.dblZ, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            Else
                DrawCircle3d(G, myTrackPen, s.OD - s.h1 * 2, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
            End If
            DrawCylinderEdges(G, myTrackPen, "Z", s.OD, -A + s.dblSprocketWidth - s.g + t, s.OD - s.h1 * 2, -A + s.dblSprocketWidth + t, myAP.dblX, dblNegY, myAP.dblZ, 0, sngEW, sngNS, Scale / sngInch)
            If i <> s.intNumberOfStrands - 1 Then
                DrawCircle3d(G, myTrackPen, s.MHD, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
                DrawCircle3d(G, myTrackPen, s.MHD, myAP.dblX, dblNegY, myAP.dblZ - A + s(s.intSeries) + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
                DrawCylinderEdges(G, myTrackPen, "Z", s.MHD, (s(s.intSeries) - s.dblSprocketWidth) / 2, s.MHD, -(s(s.intSeries) - s.dblSprocketWidth) / 2,
                            myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth + (s(s.intSeries) - s.dblSprocketWidth) / 2 + t, 0, sngEW, sngNS, Scale / sngInch)
            End If
            s.DrawToothCutANSI(G, s, myAP, myInstance, myPen, sngEW, sngNS, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth / 2 + t, Rotation, Scale)
        Next
        ' Pitch lines span the whole strand stack, from dblZ - A to dblZ + A.
        DrawPitchLines(G, myTrackPen, s.dblPitchDiameter, myAP.dblZ - A, myAP.dblZ + A, sngEW, sngNS, myAP.dblX, dblNegY, 0, 0, HelixDirection.Left_hand,
                                s.intNumberofTeeth, Rotation, False, False, Scale / sngInch)
        ' t still holds the last strand's offset, so thickness is A plus (strands - 1) times the
        ' spacing. A = 0.7 with three strands at spacing 0.6 gives 0.7 + 1.2 = 1.9, and
        ' dblCutDepth copies it.
        s.dblSprocketThickness = A + t
        s.dblCutDepth = s.dblSprocketThickness
        DrawLine3dRev2(G, myGreyPen, 0, 0, -A / 0.8, 0, 0, A / 0.8, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 0, Scale / sngInch, 1)

        myGreyPen.Dispose()
        myTrackPen.Dispose()
        myBlackPenThick.Dispose()

    End Sub

    ''' <summary>
    ''' Same strand stack, pitch lines and write-back as RevolveSprocketANSI. Each strand's tooth
    ''' cut is drawn by DrawToothCutASME_B29_10M_1997 at the strand mid-plane, using Scale /
    ''' sngInch.
    ''' </summary>
    Public Shared Sub RevolveSprocketASME_B92_10_15(s As Sprocket, myAP As AssyPosition, myInstance As Integer, G As Graphics,
       myPen As Pen, sngEW As Single, sngNS As Single, Rotation As Single, Scale As Single)

        'Purpose:   To revolve an ASME Sprocket about a Vertical Axis in multiple strands
        Dim i As Integer, t As Single, R2 As Double
        Dim myGreyPen As New Pen(myPen.Color, 1 / G.DpiX)
        Dim pattern() As Single = {8, 4, 2, 4}
        myGreyPen.DashPattern = pattern
        Dim myBlackPenThick As New Pen(Color.Black, 2 / G.DpiX)
        Dim A As Single, dblOffsetZ As Double
        Dim sngInch As Single = s.Inch, dblNegY As Double = -myAP.dblY

        A = s.dblSprocketWidthTotal / 2
        t = 0
        R2 = s.OD / 2 - s.h1
        Dim sngHeight As Double = s.dblChainPitch * 0.04


        Dim myTrackPen As New Pen(myPen.Color, 1 / G.DpiX)
        myTrackPen.Color = Color.FromArgb(120, myPen.Color)
        Dim dblBore As Double
        For i = 0 To s.intNumberOfStrands - 1
            dblOffsetZ = -(t + s(s.intSeries))
            t = s(s.intSeries) * i
            dblBore = s.dblBore(s)
            If i = 0 Then
                DrawRingFace3dRev2(G, myTrackPen, dblBore, s.OD - s.h1 * 2, 0, 0, -A + t, -A + t, 1, 0, 0, myAP.dblX, dblNegY, myAP.dblZ, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            Else
                DrawCircle3d(G, myTrackPen, s.OD - s.h1 * 2, myAP.dblX, dblNegY, myAP.dblZ - A + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
            End If
            DrawCircle3d(G, myTrackPen, s.OD, myAP.dblX, dblNegY, myAP.dblZ - A + s.g + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
            DrawCylinderEdges(G, myTrackPen, "Z", s.OD - s.h1 * 2, -A + t, s.OD, -A + s.g + t, myAP.dblX, dblNegY, myAP.dblZ, 0, sngEW, sngNS, Scale / sngInch)
            DrawCircle3d(G, myTrackPen, s.OD, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth - s.g + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
            DrawCylinderEdges(G, myTrackPen, "Z", s.OD, -A + s.g + t, s.OD, -A + s.dblSprocketWidth - s.g + t, myAP.dblX, dblNegY, myAP.dblZ, 0, sngEW, sngNS, Scale / sngInch)
            If i = s.intNumberOfStrands - 1 Then
                DrawRingFace3dRev2(G, myTrackPen, dblBore, s.OD - s.h1 * 2, 0, 0, -A + s.dblSprocketWidth + t, -A + s.dblSprocketWidth + t, 0, 0, 0, myAP.dblX, dblNegY, myAP.dblZ, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
            Else
                DrawCircle3d(G, myTrackPen, s.OD - s.h1 * 2, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
            End If
            DrawCylinderEdges(G, myTrackPen, "Z", s.OD, -A + s.dblSprocketWidth - s.g + t, s.OD - s.h1 * 2, -A + s.dblSprocketWidth + t, myAP.dblX, dblNegY, myAP.dblZ, 0, sngEW, sngNS, Scale / sngInch)
            If i <> s.intNumberOfStrands - 1 Then
                DrawCircle3d(G, myTrackPen, s.MHD, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
                DrawCircle3d(G, myTrackPen, s.MHD, myAP.dblX, dblNegY, myAP.dblZ - A + s(s.intSeries) + t, 0, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, 0)
                DrawCylinderEdges(G, myTrackPen, "Z", s.MHD, (s(s.intSeries) - s.dblSprocketWidth) / 2, s.MHD, -(s(s.intSeries) - s.dblSprocketWidth) / 2,
                            myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth + (s(s.intSeries) - s.dblSprocketWidth) / 2 + t, 0, sngEW, sngNS, Scale / sngInch)
            End If
            If s.Chain_Number <= 74 Then
                s.DrawToothCutASME_B29_10M_1997(G, s, myAP, myInstance, myPen, sngEW, sngNS, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth / 2 + t, Rotation, _
                                                Scale / sngInch)
            Else
                s.DrawToothCutASME_B29_10M_1997(G, s, myAP, myInstance, myPen, sngEW, sngNS, myAP.dblX, dblNegY, myAP.dblZ - A + s.dblSprocketWidth / 2 + t, Rotation, _
                                                Scale / sngInch)
            End If
        Next
        DrawPitchLines(G, myTrackPen, s.dblPitchDiameter, myAP.dblZ - A, myAP.dblZ + A, sngEW, sngNS, myAP.dblX, dblNegY, 0, 0, HelixDirection.Left_hand,
                                s.intNumberofTeeth, Rotation, False, False, Scale / sngInch)
        ' Same value rule as in RevolveSprocketANSI: A plus the last strand offset, copied into
        ' dblCutDepth.
        s.dblSprocketThickness = A + t
        s.dblCutDepth = s.dblSprocketThickness
        DrawLine3dRev2(G, myGreyPen, 0, 0, -A / 0.8, 0, 0, A / 0.8, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 0, Scale / sngInch, 1)
        myGreyPen.Dispose()
        myTrackPen.Dispose()
        myBlackPenThick.Dispose()

    End Sub
    ''' <summary>
    ''' Single-strand variant: one face from the bore to MHD at -A, hub edges between the g insets,
    ''' then DrawToothCutASME. That routine takes its placement from myAP rather than explicit
    ''' coordinates. This routine does not compute dblSprocketThickness, so dblCutDepth copies
    ''' whatever value the sprocket already holds.
    ''' </summary>
    Public Shared Sub RevolveSprocketASME(s As Sprocket, myAP As AssyPosition, myInstance As Integer, G As Graphics,
        myPen As Pen, sngEW As Single, sngNS As Single, Rotation As Single, Scale As Single)

        'Purpose:   To revolve an ASME Sprocket about a Vertical Axis
        Dim dblA As Double, R2 As Double
        Dim myGreyPen As New Pen(myPen.Color, 1 / G.DpiX)
        Dim pattern() As Single = {8, 4, 2, 4}
        myGreyPen.DashPattern = pattern
        Dim myBlackPenThick As New Pen(Color.Black, 2 / G.DpiX)
        Dim A As Single
        Dim sngInch As Single = s.Inch, dblNegY As Double = -myAP.dblY

        A = s.dblSprocketWidthTotal / 2
        R2 = s.OD / 2 - s.h1
        Dim myTrackPen As New Pen(myPen.Color, 1 / G.DpiX)
        myTrackPen.Color = Color.FromArgb(120, myPen.Color)
        ' The bore, and below it the hub-edge Z positions, are divided by sngInch before they are
        ' passed to the drawing helpers.
        Dim dblBore As Double = s.dblBore(s) / sngInch
        DrawRingFace3dRev2(G, myTrackPen, dblBore, s.MHD, 0, 0, -A, -A, 1, 0, 0, myAP.dblX, dblNegY, myAP.dblZ, sngEW, sngNS, 60, Scale / sngInch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode)
        DrawCylinderEdges(G, myTrackPen, "Z", s.MHD, (-A + s.g) / sngInch, s.MHD, (-A + s.dblSprocketWidth - s.g) / sngInch, myAP.dblX, dblNegY, myAP.dblZ, 0, sngEW, sngNS, Scale / sngInch)
        DrawToothCutASME(s, myAP, G, myPen, sngEW, sngNS, Rotation, Scale / sngInch)

        DrawPitchLines(G, myTrackPen, s.dblPitchDiameter, myAP.dblZ - A, myAP.dblZ + A, sngEW, sngNS, myAP.dblX, dblNegY, 0, 0, HelixDirection.Left_hand,
                                s.intNumberofTeeth, Rotation, False, False, Scale / sngInch)
        s.dblCutDepth = s.dblSprocketThickness
        DrawLine3dRev2(G, myGreyPen, 0, 0, -A / 0.8, 0, 0, A / 0.8, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 0, Scale / sngInch, 1)

        ' Releases the three pens created in this routine; the caller's myPen stays open.
        myGreyPen.Dispose()
        myTrackPen.Dispose()
        myBlackPenThick.Dispose()

    End Sub
#End Region
End Class
