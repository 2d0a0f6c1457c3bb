' Works out tooth-gap geometry for the sprocket and uses it in two ways: it draws every tooth gap
' through DrawRoutines and builds the CAD feature set returned by PartCAD. The three DrawToothCut
' routines each compute one gap profile in local coordinates, draw one side, and then mirror it
' for the other side, repeating this at 2π/N steps plus Rotation. The silent-chain profile depends
' on a chain of derived values. dblSC_E and GetRtXY_SC give the root centre, dblSC_TipRadius
' (through dblOPD and dblPin) gives the tip radius used by dblRt and dblThk, and dblBW depends on
' both dblRt and dblThk. Every value is recomputed on each read from the current tooth count,
' chain pitch and chain number, so no result is cached.
Imports System.ComponentModel
Partial Public Class Sprocket : Inherits HubBore

    ''' <summary>
    ''' Fills seven profile points and the flank angle ang2 through ByRef, all relative to the part
    ''' centre with the gap centred on the +Y axis. Everything is derived from pnt3, so the
    ''' assignment order matters.
    ''' </summary>
    Private Sub GetASME_B29_10_15_Points( _
        ByRef pnt1 As PointF, _
        ByRef pnt2 As PointF, _
        ByRef pnt3 As PointF, _
        ByRef pnt4 As PointF, _
        ByRef pnt5 As PointF, _
        ByRef pnt6 As PointF, _
        ByRef pnt7 As PointF, _
        ByRef ang2 As Single)

        Dim PtAngleToul1Orig As Single
        ' pnt3 is the seat-arc centre: half of dblCp to the right of the Y axis, on a circle of
        ' diameter dblPitchDiameter minus 0.06 Inch.
        pnt3.X = dblCp / 2
        pnt3.Y = Math.Sqrt(((dblPitchDiameter - (0.06 * Inch)) * 0.5) ^ 2 - pnt3.X ^ 2)
        ' Polar angle of pnt3 measured from the +Y axis toward +X; pnt1 and pnt7 are placed
        ' relative to it.
        PtAngleToul1Orig = Math.Atan(pnt3.X / pnt3.Y)

        ' ang2 adds half a tooth pitch (π/N) and the pressure angle dblPA, which is stored in
        ' degrees and converted here; it orients the straight flank.
        ang2 = PtAngleToul1Orig + Math.PI / intNumberofTeeth + (dblPA * (Math.PI / 180))

        ' pnt1 lies on the dblDb circle along the same ray as pnt3, so the seat arc ends exactly
        ' radially inward of its centre.
        pnt1.X = Math.Sin(PtAngleToul1Orig) * dblDb * 0.5
        pnt1.Y = Math.Cos(PtAngleToul1Orig) * dblDb * 0.5

        ' pnt2 is dblRp from pnt3 along (cos ang2, −sin ang2), which is where the seat arc meets
        ' the flank.
        pnt2.X = pnt3.X + Math.Cos(ang2) * dblRp
        pnt2.Y = pnt3.Y - Math.Sin(ang2) * dblRp

        ' pnt4 is dblWf from pnt2 along (sin ang2, cos ang2), perpendicular to the pnt3→pnt2
        ' direction, so pnt2–pnt4 is the straight flank tangent to the seat arc.
        pnt4.X = pnt2.X + Math.Sin(ang2) * dblWf
        pnt4.Y = pnt2.Y + Math.Cos(ang2) * dblWf

        ' pnt6 is the topping-arc centre, dblRt beyond pnt4 on the same perpendicular, so the arc
        ' is tangent to the flank at pnt4.
        pnt6.X = pnt4.X + Math.Cos(ang2) * dblRt
        pnt6.Y = pnt4.Y - Math.Sin(ang2) * dblRt

        Dim ang1 As Single
        ' ang1 (radians) falls linearly across the allowed tooth counts. With N=18 it is 1.5 −
        ' 12/30·0.65 = 1.24, or 1.5 − 0.38 = 1.12 above chain number 74. At N=36 it reaches 0.85
        ' or 0.55.
        If Chain_Number <= 74 Then
            ang1 = 1.5 - ((intNumberofTeeth - 6) / 30 * 0.65)
        Else
            ang1 = 1.5 - ((intNumberofTeeth - 6) / 30 * 0.95)
        End If

        ' pnt5 is also dblRt from pnt6, so it is the far end of the topping arc.
        pnt5.X = pnt6.X - Math.Cos(ang1) * dblRt
        pnt5.Y = pnt6.Y + Math.Sin(ang1) * dblRt

        Dim ang3 As Single
        ang3 = PtAngleToul1Orig + (Math.PI * 2) / intNumberofTeeth

        ' pnt7 lies on the pitch circle one full tooth pitch (2π/N) beyond pnt3's ray.
        pnt7.X = Math.Sin(ang3) * (dblPitchDiameter * 0.5)
        pnt7.Y = Math.Cos(ang3) * (dblPitchDiameter * 0.5)

    End Sub

    ''' <summary>
    ''' Draws every gap of the profile from GetASME_B29_10_15_Points: topping arc, flank and seat
    ''' arc on +X, then the root arc, then the mirror image with X negated.
    ''' </summary>
    Private Sub DrawToothCutASME_B29_10M_1997(ByVal g As Graphics, ByVal S As Sprocket, ByVal myAP As AssyPosition, ByVal mInstance As Integer, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal x As Single, ByVal y As Single, ByVal z As Single, ByVal Rotation As Single, ByVal Scale As Single)

        ' Tooth counts above 36, or below 7 (chain number ≤ 74) or 6 (otherwise), draw nothing.
        ' This keeps (N−6)/30 in the ang1 formula between 0 and 1.
        If intNumberofTeeth > 36 Then Exit Sub
        If Chain_Number <= 74 Then
            If intNumberofTeeth < 7 Then Exit Sub
        Else
            If intNumberofTeeth < 6 Then Exit Sub
        End If

        Dim pnt1 As PointF
        Dim pnt2 As PointF
        Dim pnt3 As PointF
        Dim pnt4 As PointF
        Dim pnt5 As PointF
        Dim pnt6 As PointF
        Dim pnt7 As PointF
        Dim ang2 As Single
        GetASME_B29_10_15_Points(pnt1, pnt2, pnt3, pnt4, pnt5, pnt6, pnt7, ang2)

        Dim InLinePen As New Pen(Drawing.Color.Black, 2 / g.DpiX)

        Dim ang As Single
        Dim i As Integer

        Dim Factor As Single = 1
        'Draw Tooth Profiles
        For i = 0 To S.intNumberofTeeth - 1
            ' ang is in radians. Arc calls receive it converted to degrees, while DrawLine3dRev1
            ' receives it unchanged in radians.
            ang = ((Math.PI * 2) / S.intNumberofTeeth) * i + Rotation
            ' In each arc call the third point pair is the centre: pnt6 is dblRt from both pnt4
            ' and pnt5, and pnt3 is dblRp from pnt2.
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z"c, pnt5.X, pnt5.Y, pnt4.X, pnt4.Y, pnt6.X, pnt6.Y, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang / (Math.PI / 180), S.intNumberofTeeth, Scale / Factor, 1)
            DrawRoutines.DrawLine3dRev1(g, myPen, pnt4.X, pnt4.Y, 0, pnt2.X, pnt2.Y, 0, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang, Scale / Factor, 1)
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z"c, pnt2.X, pnt2.Y, pnt1.X, pnt1.Y, pnt3.X, pnt3.Y, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang / (Math.PI / 180), S.intNumberofTeeth, Scale / Factor, -1)
            'Draw root circle
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z"c, pnt1.X, pnt1.Y, -pnt1.X, pnt1.Y, 0, 0, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang / (Math.PI / 180), S.intNumberofTeeth, Scale / Factor, 1)
            ' Left side is the same chain of entities with every X negated, traversed in reverse
            ' order so that it ends back at the topping arc.
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z"c, -pnt1.X, pnt1.Y, -pnt2.X, pnt2.Y, -pnt3.X, pnt3.Y, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang / (Math.PI / 180), S.intNumberofTeeth, Scale / Factor, -1)
            DrawRoutines.DrawLine3dRev1(g, myPen, -pnt2.X, pnt2.Y, 0, -pnt4.X, pnt4.Y, 0, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang, Scale / Factor, 1)
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z"c, -pnt4.X, pnt4.Y, -pnt5.X, pnt5.Y, -pnt6.X, pnt6.Y, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang / (Math.PI / 180), S.intNumberofTeeth, Scale / Factor, 1)
        Next i
        InLinePen.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the ANSI gap profile along the +X axis and mirrors it about that axis by negating Y.
    ''' Every X coordinate is shifted by S.dbl41Adder, except in the final outside-diameter arc, and
    ''' the scale is divided by S.Inch.
    ''' </summary>
    Private Sub DrawToothCutANSI(ByVal g As Graphics, ByVal S As Sprocket, ByVal myAP As AssyPosition, ByVal mInstance As Integer, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal x As Single, ByVal y As Single, ByVal z As Single, ByVal Rotation As Single, ByVal Scale As Single)

        Dim InLinePen As New Pen(Drawing.Color.Black, 2 / g.DpiX)

        Dim BC As Single
        Dim Flk2X As Single
        Dim Flk2Y As Single
        Dim AC As Single
        Dim Flk1X As Single
        Dim Flk1Y As Single
        Dim AngA As Single
        Dim Subtend1 As Single
        Dim Subtend2 As Single
        Dim ang As Single

        Dim i As Integer
        Dim dblInch As Single

        ' BC is the distance from the part centre to the flank-arc centre (PD/2 − V, W).
        BC = Math.Sqrt(S.W ^ 2 + (S.dblPitchDiameter / 2 - S.V) ^ 2)
        ' AngA is solved from the triangle with sides F, OD/2 and BC, whose corners are the part
        ' centre, the flank-arc centre, and the point where the radius-F arc reaches the outside
        ' diameter.
        AngA = Formulas.ObliqueTriangleSolveA(S.F, S.OD / 2, BC)
        ' Subtend2 is the polar angle of the flank-arc centre; subtracting AngA gives the polar
        ' angle of that outside-diameter point.
        Subtend2 = Math.Asin(S.W / BC)
        Subtend1 = Subtend2 - AngA
        dblInch = S.Inch

        ' Flk1 is the point where the side-1 flank arc meets the OD/2 circle.
        Flk1Y = Math.Sin(Subtend1) * S.OD / 2
        Flk1X = Math.Cos(Subtend1) * S.OD / 2

        For i = 0 To S.intNumberofTeeth - 1
            ang = ((Math.PI * 2) / S.intNumberofTeeth) * i + Rotation
            ' The centre point (third pair) is (PD/2 − V, W), the same point used for BC, so this
            ' arc runs from the flank start to Flk1.
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z"c, (S.dblPitchDiameter / 2 - S.V) + S.F * Math.Sin((S.a - S.b) * (Math.PI / 180)) + S.dbl41Adder, S.W - S.F * Math.Cos((S.a - S.b) * (Math.PI / 180)), Flk1X + S.dbl41Adder, Flk1Y, (S.dblPitchDiameter / 2 - S.V) + S.dbl41Adder, S.W, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang / (Math.PI / 180), S.intNumberofTeeth, Scale / dblInch, 1)
            'draw flank line of side 1
            DrawRoutines.DrawLine3dRev1(g, myPen, (S.dblPitchDiameter / 2 - S.V) + S.F * Math.Sin((S.a - S.b) * (Math.PI / 180)) + S.dbl41Adder, S.W - S.F * Math.Cos((S.a - S.b) * (Math.PI / 180)), 0, (S.dblPitchDiameter / 2 + S.T) - S.E * Math.Sin((S.a - S.b) * (Math.PI / 180)) + S.dbl41Adder, S.E * Math.Cos((S.a - S.b) * (Math.PI / 180)) - S.M, 0, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang, Scale / dblInch, 1)
            'draw top of tooth
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z"c, (S.dblPitchDiameter / 2 + S.T) - S.E * Math.Sin((S.a - S.b) * (Math.PI / 180)) + S.dbl41Adder, S.E * Math.Cos((S.a - S.b) * (Math.PI / 180)) - S.M, S.dblPitchDiameter / 2 - S.dblSeatRadius * Math.Sin(S.a * (Math.PI / 180)) + S.dbl41Adder, S.dblSeatRadius * Math.Cos(S.a * (Math.PI / 180)), S.dblPitchDiameter / 2 + S.T + S.dbl41Adder, -S.M, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang / (Math.PI / 180), S.intNumberofTeeth, Scale / dblInch, 1)
            ' Seat arc of radius dblSeatRadius centred at (PD/2, 0). Its two ends are at ±S.a
            ' degrees, symmetric about the X axis.
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z"c, S.dblPitchDiameter / 2 - S.dblSeatRadius * Math.Sin(S.a * (Math.PI / 180)) + S.dbl41Adder, S.dblSeatRadius * Math.Cos(S.a * (Math.PI / 180)), S.dblPitchDiameter / 2 - S.dblSeatRadius * Math.Sin(S.a * (Math.PI / 180)) + S.dbl41Adder, -(S.dblSeatRadius * Math.Cos(S.a * (Math.PI / 180))), S.dblPitchDiameter / 2 + S.dbl41Adder, 0, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang / (Math.PI / 180), S.intNumberofTeeth, Scale / dblInch, 1)
            ' Side-2 topping arc mirrors the side-1 one: its centre (PD/2 + T, M) is the side-1
            ' centre with Y negated.
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z"c, S.dblPitchDiameter / 2 - S.dblSeatRadius * Math.Sin(S.a * (Math.PI / 180)) + S.dbl41Adder, -(S.dblSeatRadius * Math.Cos(S.a * (Math.PI / 180))), (S.dblPitchDiameter / 2 + S.T) - S.E * Math.Sin((S.a - S.b) * (Math.PI / 180)) + S.dbl41Adder, -(S.E * Math.Cos((S.a - S.b) * (Math.PI / 180)) - S.M), S.dblPitchDiameter / 2 + S.T + S.dbl41Adder, S.M, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang / (Math.PI / 180), S.intNumberofTeeth, Scale / dblInch, 1)
            'draw flank line of side2
            DrawRoutines.DrawLine3dRev1(g, myPen, (S.dblPitchDiameter / 2 + S.T) - S.E * Math.Sin((S.a - S.b) * (Math.PI / 180)) + S.dbl41Adder, -S.E * Math.Cos((S.a - S.b) * (Math.PI / 180)) + S.M, 0, (S.dblPitchDiameter / 2 - S.V) + S.F * Math.Sin((S.a - S.b) * (Math.PI / 180)) + S.dbl41Adder, -S.W + S.F * Math.Cos((S.a - S.b) * (Math.PI / 180)), 0, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang, Scale / dblInch, 1)
            ' Closes side 2 at (Flk1X, −Flk1Y), the reflection of Flk1.
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z"c, Flk1X + S.dbl41Adder, -Flk1Y, (S.dblPitchDiameter / 2 - S.V) + S.F * Math.Sin((S.a - S.b) * (Math.PI / 180)) + S.dbl41Adder, -S.W + S.F * Math.Cos((S.a - S.b) * (Math.PI / 180)), (S.dblPitchDiameter / 2 - S.V) + S.dbl41Adder, -S.W, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang / (Math.PI / 180), S.intNumberofTeeth, Scale / dblInch, 1)
            ' AC reflects Flk1 onto the next gap. For N = 20 and Subtend1 = 0.05 rad it is 0.314 −
            ' 0.05 = 0.264 rad, so the arc below spans the tooth tip between gaps. Its value
            ' depends only on N and Subtend1, so it is the same on every pass.
            AC = ((Math.PI * 2) / S.intNumberofTeeth) - Subtend1
            Flk2Y = Math.Sin(AC) * S.OD / 2
            Flk2X = Math.Cos(AC) * S.OD / 2
            ' Outside-diameter arc centred at the origin, from Flk1 to Flk2.
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z"c, Flk1X, Flk1Y, Flk2X, Flk2Y, 0, 0, myAP.dblX, -myAP.dblY, z, sngEW, sngNS, ang / (Math.PI / 180), S.intNumberofTeeth, Scale / dblInch, 1)
        Next i
        InLinePen.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the silent-chain gap from points T(0)..T(5). These are computed once in local
    ''' coordinates, with the gap on the polar ray at π/N, and then redrawn for each tooth at its
    ''' rotated angle.
    ''' </summary>
    Shared Sub DrawToothCutASME( _
            ByVal SP As Sprocket, _
            ByVal myAP As AssyPosition, _
            ByVal G As Graphics, _
            ByVal myPen As Pen, _
            ByVal sngEW As Single, _
            ByVal sngNS As Single, _
            ByVal Rotation As Single, _
            ByVal Scale As Single)


        Dim RtCntX As Double
        Dim RtCntY As Double
        Dim T(6, 1) As Double     'Multipurpose temp array
        Dim i As Single = 1
        ' Root centre from GetRtXY_SC: radius dblSC_E/2 at polar angle π/N.
        GetRtXY_SC(SP, RtCntX, RtCntY)
        Dim Base As Double
        Dim ang As Double

        Dim intInstance As Short

        Base = Math.PI / SP.intNumberofTeeth
        T(0, 0) = RtCntX
        T(0, 1) = RtCntY
        ' T(1) is dblRt from the root centre along the same π/N ray, on the outer side. T(2) is
        ' dblRt from it along (sin SA, −cos SA), where the side flank leaves the root arc.
        T(1, 0) = RtCntX + SP.dblRt * Math.Cos(Base)
        T(1, 1) = RtCntY + SP.dblRt * Math.Sin(Base)
        T(2, 0) = RtCntX + SP.dblRt * Math.Sin(SP.dblSC_SideAngle_Rad)
        T(2, 1) = RtCntY - Math.Cos(SP.dblSC_SideAngle_Rad) * SP.dblRt
        ' Tangent length of a fillet of radius dblRb between the line x = MHD/2 − dblThk and a
        ' side line at SA. For SA = 30° and dblRb = 0.0375 it is tan 30° · 0.0375 ≈ 0.0217.
        Dim dblTanLen As Double = Math.Tan((Math.PI / 2 - SP.dblSC_SideAngle_Rad) / 2) * SP.dblRb
        T(3, 1) = SP.dblBW / 2 - dblTanLen
        ' T(3) is the fillet centre, dblRb inside the line x = MHD/2 − dblThk and dblTanLen below
        ' the corner (MHD/2 − dblThk, dblBW/2).
        T(3, 0) = SP.MHD / 2 - SP.dblThk + SP.dblRb
        ' T(4) is dblTanLen from that corner along (cos SA, sin SA), on the side line. T(5) is
        ' dblTanLen below the corner, on the vertical line; both lie dblRb from T(3).
        T(4, 0) = SP.MHD / 2 - SP.dblThk + Math.Cos(SP.dblSC_SideAngle_Rad) * dblTanLen
        T(4, 1) = SP.dblBW / 2 + Math.Sin(SP.dblSC_SideAngle_Rad) * dblTanLen
        T(5, 1) = SP.dblBW / 2 - dblTanLen
        T(5, 0) = SP.MHD / 2 - SP.dblThk

        For intInstance = 0 To SP.intNumberofTeeth - 1
            ' Here ang is in degrees, since Rotation arrives in radians and is converted. The line
            ' calls convert it back to radians.
            ang = ((Math.PI * 2) / SP.intNumberofTeeth) * intInstance / (Math.PI / 180) + Rotation / (Math.PI / 180)
            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, T(6, 0), T(6, 1), T(1, 0), T(1, 1), 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, ang, 8, Scale, -1)
            ' Root arc from T(1) to T(2) around T(0), then a straight flank to T(4).
            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, T(1, 0), T(1, 1), T(2, 0), T(2, 1), T(0, 0), T(0, 1), myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, ang, 8, Scale, -1)
            DrawRoutines.DrawLine3dRev1(G, myPen, T(2, 0), T(2, 1), 0, T(4, 0), T(4, 1), 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, ang * (Math.PI / 180), Scale, 1)
            ' Fillet around T(3), then an arc about the origin from T(5) to its reflection (T5x,
            ' −T5y).
            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, T(4, 0), T(4, 1), T(5, 0), T(5, 1), T(3, 0), T(3, 1), myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, ang, 8, Scale, 1)
            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, T(5, 0), T(5, 1), T(5, 0), -T(5, 1), 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, ang, 8, Scale, -1)
            ' The other fillet, flank and root arc are reflected about the X axis (Y negated) for
            ' odd tooth counts, and through the Y axis (X negated) for even ones.
            If Formulas.IsOdd(SP.intNumberofTeeth) Then
                DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, T(4, 0), -T(4, 1), T(5, 0), -T(5, 1), T(3, 0), -T(3, 1), myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, ang, 8, Scale, -1)
                DrawRoutines.DrawLine3dRev1(G, myPen, T(2, 0), -T(2, 1), 0, T(4, 0), -T(4, 1), 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, ang * (Math.PI / 180), Scale, 1)
                DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, T(1, 0), -T(1, 1), T(2, 0), -T(2, 1), T(0, 0), -T(0, 1), myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, ang, 8, Scale, 1)
            Else
                DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, -T(4, 0), T(4, 1), -T(5, 0), T(5, 1), -T(3, 0), T(3, 1), myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, ang, 8, Scale, -1)
                DrawRoutines.DrawLine3dRev1(G, myPen, -T(2, 0), T(2, 1), 0, -T(4, 0), T(4, 1), 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, ang * (Math.PI / 180), Scale, 1)
                DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, -T(1, 0), T(1, 1), -T(2, 0), T(2, 1), -T(0, 0), T(0, 1), myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, ang, 8, Scale, 1)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Result is half the difference of two radii, rescaled by Inch. Before adjustment it is (1.16
    ''' − 0.22)/2 = 0.47 × pitch. The tip-radius term then adds (dblSC_TipRadius/Inch − 0.016 or
    ''' 0.04) × pitch.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblThk() As Double
        Get
            ' dblOuter before the addition equals dblSC_E/Inch, the radius-doubling value used for
            ' the root centre.
            Dim dblInner As Double = dblChainPitch / Inch * (Formulas.Cotan(Math.PI / intNumberofTeeth) - 1.16)
            Dim dblOuter As Double = dblChainPitch / Inch * (Formulas.Cotan(Math.PI / intNumberofTeeth) - 0.22)
            If Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch Or Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_4_76mm_Pitch Then
                dblOuter += (dblSC_TipRadius(Me) / Inch - 0.016) * dblChainPitch * 2 / Inch
            Else
                dblOuter += (dblSC_TipRadius(Me) / Inch - 0.04) * dblChainPitch * 2 / Inch
            End If
            Return (dblOuter - dblInner) / 2 * Inch
        End Get
    End Property

    ''' <summary>
    ''' Full width between the two side lines at x = MHD/2 − dblThk; T(4) and T(5) use half of it as
    ''' the corner's Y coordinate.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblBW() As Double
        Get
            Dim dblE As Double = dblSC_E(Me) / Inch
            Dim dblHalfE As Double = dblE * 0.5
            ' Starts from the Y coordinate of the root centre (half E · sin π/N), in inches.
            Dim dblWidth As Double = dblHalfE * Math.Sin(Math.PI / intNumberofTeeth)
            ' Moves inward to the side line, which is offset dblRt from the root centre; measured
            ' along Y, that offset is dblRt/cos SA.
            dblWidth -= dblRt / Inch / Math.Cos(dblSC_SideAngle_Rad)
            ' Depth is the X distance from the root centre to the line x = MHD/2 − dblThk. Along
            ' it the side line drifts by depth · tan SA, which is removed next.
            Dim dblDepth As Double = dblHalfE * Math.Cos(Math.PI / intNumberofTeeth) - (MHD / 2 / Inch - dblThk / Inch)
            dblWidth -= dblDepth * Math.Tan(dblSC_SideAngle_Rad)
            dblWidth = dblWidth * 2 * Inch
            Return dblWidth
        End Get
    End Property

    ''' <summary>
    ''' Topping or root radius. Chain numbers 67–83 use half the chain pitch; all others use the
    ''' silent-chain tip radius.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblRt() As Double
        Get
            If Chain_Number >= 67 And Chain_Number <= 83 Then
                Return 0.5 * dblChainPitch
            Else
                Return dblSC_TipRadius(Me)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fillet radius for T(3)–T(5). Every branch returns 0.1 × dblChainPitch, for example 0.0375
    ''' for a pitch of 0.375.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblRb() As Double
        Get
            If Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch Or Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_9_52mm_Pitch Then
                Return 0.1 * dblChainPitch
            Else
                Return 0.1 * dblChainPitch
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns a root centre by solving a quadratic. Base and Offset start from the ring line x =
    ''' MHD/2 − dblThk, moved by half of dblBW over tan(PA/2) and by the dblRt terms.
    ''' </summary>
    Public Shared Sub GetRtXY(ByVal SP As Sprocket, ByRef RtCntX As Double, ByRef RtCntY As Double)
        Dim dblBase As Double
        Dim dblCos As Double
        Dim dblOffset As Double
        Dim dblSin As Double
        Dim dblRadSq As Double
        Dim dblRoot As Double
        Dim dblAngle As Double = SP.dblPA
        dblBase = SP.MHD / 2 - SP.dblThk - SP.dblBW / 2 / Math.Tan(dblAngle / 2 * (Math.PI / 180)) - Math.Sin(dblAngle / 2 * (Math.PI / 180)) * SP.dblRt
        dblCos = Math.Cos(dblAngle / 2 * (Math.PI / 180))
        dblOffset = Math.Cos(dblAngle / 2 * (Math.PI / 180)) * SP.dblRt
        dblSin = Math.Sin(dblAngle / 2 * (Math.PI / 180))
        ' Target radius is MHD/2 − dblRt. The quadratic finds t where (Base + t·cos, Offset +
        ' t·sin) lies on that circle; its leading coefficient cos² + sin² is 1.
        dblRadSq = (SP.MHD / 2 - SP.dblRt) ^ 2
        On Error Resume Next
        ' Takes the root with the + square root. A negative discriminant makes Math.Sqrt return
        ' NaN, which then passes into both outputs.
        dblRoot = (-(2 * dblBase * dblCos + 2 * dblOffset * dblSin) + Math.Sqrt((2 * dblBase * dblCos + 2 * dblOffset * dblSin) ^ 2 - 4 * (dblCos ^ 2 + dblSin ^ 2) * (dblBase ^ 2 + dblOffset ^ 2 - dblRadSq))) / (2 * (dblCos ^ 2 + dblSin ^ 2))
        On Error GoTo 0
        ' Converts t into coordinates using the silent-chain side angle rather than PA/2.
        RtCntX = dblRoot * Math.Sin(SP.dblSC_SideAngle_Rad) + dblOffset
        RtCntY = dblBase + Math.Cos(SP.dblSC_SideAngle_Rad) * dblRoot
    End Sub

    ''' <summary>
    ''' For N = 20: cot 9° ≈ 6.314, so E ≈ 6.094 × pitch. Half of E is the root-centre radius used
    ''' by GetRtXY_SC and dblSC_TipRadius.
    ''' </summary>
    Public Shared Function dblSC_E(ByVal SP As Sprocket) As Double
        Return SP.dblChainPitch * (Formulas.Cotan(Math.PI / SP.intNumberofTeeth) - 0.22)
    End Function

    ''' <summary>
    ''' Tip radius is the perpendicular distance from the root centre to a line through a point
    ''' derived from dblOPD and dblPin.
    ''' </summary>
    Public Shared Function dblSC_TipRadius(ByVal SP As Sprocket) As Double
        Dim dblRadius As Double = (SP.dblOPD() - SP.dblPin()) / 2
        ' For N = 20 the angle is (60° − 18°)/2 = 21°.
        Dim dblAngle As Double = (Math.PI / 3 - (Math.PI * 2) / SP.intNumberofTeeth) / 2
        Dim dblX1 As Double = dblRadius - Math.Sin(dblAngle) * (0.3125 * SP.dblChainPitch)
        Dim dblY1 As Double = Math.Cos(dblAngle) * (0.3125 * SP.dblChainPitch)
        ' Point 2 only sets the direction (cos, sin) of the first line; the 0.1 step length
        ' cancels out of the intersection.
        Dim dblX2 As Double = dblX1 + Math.Cos(dblAngle) * 0.1
        Dim dblY2 As Double = dblY1 + Math.Sin(dblAngle) * 0.1
        Dim dblHalfTooth As Double = Math.PI / SP.intNumberofTeeth
        Dim dblX3 As Double = dblSC_E(SP) * Math.Cos(dblHalfTooth) / 2
        Dim dblY3 As Double = dblSC_E(SP) * Math.Sin(dblHalfTooth) / 2
        ' The second line starts at the root centre and runs along (sin, −cos), perpendicular to
        ' the first. Because of that, the distance to the intersection is the perpendicular
        ' distance.
        Dim dblX4 As Double = dblX3 + Math.Sin(dblAngle) * 0.1
        Dim dblY4 As Double = dblY3 - Math.Cos(dblAngle) * 0.1
        Dim dblIntX As Double
        Dim dblIntY As Double
        Formulas.GetIntersection(dblX1, dblY1, dblX2, dblY2, dblX3, dblY3, dblX4, dblY4, dblIntX, dblIntY)
        Return Math.Sqrt((dblIntX - dblX3) ^ 2 + (dblIntY - dblY3) ^ 2)
    End Function

    ''' <summary>
    ''' Measures over pins. The two small-pitch chain numbers use a 0.16 pitch coefficient, all
    ''' others 0.125. Odd tooth counts scale the diameter by cos(π/2N), for example 0.9972 at N =
    ''' 21, before adding dblPin.
    ''' </summary>
    Private Function dblOPD() As Double
        If Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch Or Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_4_76mm_Pitch Then
            If Formulas.IsEven(intNumberofTeeth) Then
                Return dblPitchDiameter - 0.16 * dblChainPitch * Formulas.CSC(dblPA * (Math.PI / 180) - Math.PI / intNumberofTeeth) + dblPin()
            Else
                Dim dblCos As Double = Math.Cos((Math.PI / 2) / intNumberofTeeth)
                Dim dblDiameter As Double = dblPitchDiameter - 0.16 * dblChainPitch * Formulas.CSC(dblPA * (Math.PI / 180) - Math.PI / intNumberofTeeth)
                Return dblCos * dblDiameter + dblPin()
            End If
        Else
            If Formulas.IsEven(intNumberofTeeth) Then
                Return dblPitchDiameter - 0.125 * dblChainPitch * Formulas.CSC(dblPA * (Math.PI / 180) - Math.PI / intNumberofTeeth) + dblPin()
            Else
                Dim dblCos As Double = Math.Cos((Math.PI / 2) / intNumberofTeeth)
                Dim dblDiameter As Double = dblPitchDiameter - 0.125 * dblChainPitch * Formulas.CSC(dblPA * (Math.PI / 180) - Math.PI / intNumberofTeeth)
                Return dblCos * dblDiameter + dblPin()
            End If
        End If
    End Function

    ''' <summary>
    ''' Two chain numbers return fixed constants; every other chain number returns 0.625 ×
    ''' dblChainPitch/Inch.
    ''' </summary>
    Public Function dblPin() As Double
        If Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch Then
            Return 0.1250625
        ElseIf Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_4_76mm_Pitch Then
            Return 3.1765874999999997
        Else
            Return dblChainPitch / Inch * 0.625
        End If
    End Function

    ''' <summary>
    ''' Root centre sits on the ray at π/N, midway between tooth centrelines (9° for N = 20), at
    ''' radius E/2.
    ''' </summary>
    Public Shared Sub GetRtXY_SC(ByVal SP As Sprocket, ByRef RtCntX As Double, ByRef RtCntY As Double)
        Dim dblE As Double = dblSC_E(SP)
        Dim dblHalfTooth As Double = Math.PI / SP.intNumberofTeeth
        RtCntX = dblE / 2 * Math.Cos(dblHalfTooth)
        RtCntY = dblE / 2 * Math.Sin(dblHalfTooth)
    End Sub

    ''' <summary>
    ''' Builds a new PartFeaturesALL on each read. It contains a base revolve around a fixed
    ''' construction axis, a symmetric tooth extrude-cut, a circular tooth pattern, both hub
    ''' revolves, the bore, an auxiliary sketch and the keyway.
    ''' </summary>
    Public ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Dim sngDegrees As Single = 360
            Dim PF As New PartFeaturesALL
            PF.Units = Inch
            PF.PartName = strName
            Dim AxisLine As New LineCI
            AxisLine.Xs = 0
            AxisLine.Ys = 0
            AxisLine.Xe = 1
            AxisLine.Ye = 0
            AxisLine.Restraint(0) = EntitiesCI.Restraints.Fixed
            AxisLine.Construction = True
            PF.SketchRevolveBase.Axis = AxisLine
            PF.SketchRevolveBase.Name = strName
            PF.SketchRevolveBase.Degrees = sngDegrees
            PF.SketchRevolveBase.IsCut = False
            PF.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            PF.SketchExtrudeTooth.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            ' Depth1 and Depth2 are each half of dblSprocketWidthTotal, so the tooth cut spans the
            ' full width centred on the sketch plane.
            PF.SketchExtrudeTooth.Depth1 = dblSprocketWidthTotal / 2
            PF.SketchExtrudeTooth.Depth2 = dblSprocketWidthTotal / 2
            PF.SketchExtrudeTooth.IsCut = True
            PF.SketchExtrudeTooth.intSideSE = 2
            ' Entity sets are chosen by chain-number range: below 29 ANSI, 29–44 silent chain,
            ' 67–83 the B92 tooth with the ANSI revolve, and everything else (including 45–66 and
            ' above 83) DIN.
            If Chain_Number < 29 Then
                PF.SketchRevolveBase.SketchCI.Entities = colANSIRevolveEntities
                PF.SketchExtrudeTooth.SketchCI.Entities = colANSIToothEntities(blnForDXF)
            ElseIf Chain_Number < 45 Then
                PF.SketchRevolveBase.SketchCI.Entities = colASMERevolveEntities
                PF.SketchExtrudeTooth.SketchCI.Entities = colASMESilentChainToothEntities(blnForDXF)
            ElseIf Chain_Number >= 67 And Chain_Number <= 74 Then
                PF.SketchRevolveBase.SketchCI.Entities = colANSIRevolveEntities
                PF.SketchExtrudeTooth.SketchCI.Entities = colASME_B92_10M_15M_ToothEntities(blnForDXF)
            ElseIf Chain_Number >= 75 And Chain_Number <= 83 Then
                PF.SketchRevolveBase.SketchCI.Entities = colANSIRevolveEntities
                PF.SketchExtrudeTooth.SketchCI.Entities = colASME_B92_10M_15M_ToothEntities(blnForDXF)
            Else
                PF.SketchRevolveBase.SketchCI.Entities = colDINRevolveEntities
                PF.SketchExtrudeTooth.SketchCI.Entities = colDINToothEntities(blnForDXF)
            End If
            PF.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
            PF.SketchExtrudeTooth.SketchCI.SketchName = "SketchTooth" & strName
            PF.SketchExtrudeTooth.Name = "ToothExtrudeCut" & strName
            Dim dblOffset As Double
            Dim objParent As Object = Nothing
            ' Offset stays 0 unless there is a parent component and the mate type is one of the
            ' two joined sides.
            If myAP IsNot Nothing Then objParent = myAP.objComponent
            If objParent IsNot Nothing Then
                If myAP.intMateType = MateType.Joined_Part_Side_1 Or myAP.intMateType = MateType.Joined_Part_Side_2 Then
                    Dim objMate As Object = objParent
                    ' Adds the parent's mid-plane after converting it into this part's units
                    ' (divided by its Inch, times this Inch); side 2 flips the sign. objMate is
                    ' late-bound as Object.
                    dblOffset = dblMidPlane + objMate.dblMidPlane / objMate.Inch * Inch
                    If myAP.intMateType = MateType.Joined_Part_Side_2 Then dblOffset = -dblOffset
                End If
            End If
            PF.SketchExtrudeTooth.Offset = dblOffset
            PF.Pattern.Name = "Pattern" & strName
            PF.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            ' Pattern step in radians, one tooth pitch: 2π/20 ≈ 0.314 for 20 teeth.
            PF.Pattern.RepeatIncrement = (Math.PI * 2) / intNumberofTeeth
            PF.Pattern.dblPatternRadius = dblPitchDiameter / 2
            PF.Pattern.PatternType = EntitiesCI.PatternType.Circular
            PF.Pattern.TeethToPattern = intTeethToPattern
            If Chain_Number >= 67 And Chain_Number <= 83 Then
                PF.Pattern.blnGeoPattern = False
            Else
                PF.Pattern.blnGeoPattern = True
            End If
            PF.HubRevolve1.SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
            PF.HubRevolve1.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            PF.HubRevolve1.SketchCI.SketchName = "HubSketchSide1"
            PF.HubRevolve1.Name = "HubRevolve1"
            PF.HubRevolve1.Degrees = sngDegrees
            ' A positive projection adds hub material; zero or negative makes the revolve a cut.
            If dblHubProjectionSide(1) > 0 Then
                PF.HubRevolve1.IsCut = False
            Else
                PF.HubRevolve1.IsCut = True
            End If
            PF.HubRevolve2.SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
            PF.HubRevolve2.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            PF.HubRevolve2.SketchCI.SketchName = "HubSketchSide2"
            PF.HubRevolve2.Name = "HubRevolve2"
            PF.HubRevolve2.Degrees = sngDegrees
            If dblHubProjectionSide(2) > 0 Then
                PF.HubRevolve2.IsCut = False
            Else
                PF.HubRevolve2.IsCut = True
            End If
            PF.TaperBoreRevolve.SketchCI.Entities = colBoreCutRevolveEntities(Me, 0)
            PF.TaperBoreRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            PF.TaperBoreRevolve.SketchCI.SketchName = "BoreRevolveSketch"
            PF.TaperBoreRevolve.Degrees = sngDegrees
            PF.TaperBoreRevolve.IsCut = True
            PF.TaperBoreRevolve.Name = "BoreRevolveCut"
            PF.objBore = CType(Formulas.GetChildBoreObject(Me), SplineInternal)
            PF.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
            PF.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
            PF.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            ' Both depths are 0, so the auxiliary sketch is not extruded.
            PF.AuxiliarySketch.Depth1 = 0
            PF.AuxiliarySketch.Depth2 = 0
            PF.Keyway.SketchCI.Entities = colKeyway(Me, 0)
            PF.Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            PF.Keyway.SketchCI.SketchName = "KeywaySketch"
            PF.Keyway.Name = "Keyway"
            PF.Keyway.IsCut = True
            Return PF
        End Get
    End Property

End Class
