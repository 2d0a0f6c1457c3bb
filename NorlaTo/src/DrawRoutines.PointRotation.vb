' Rotates single points for drawing. The 2D routines turn a point about a center by an angle in
' degrees and pass the turned offset back through the ByRef X and Y. The 3D routines turn a point
' about the origin by an east-west angle and then a north-south angle. RotatePoint3dWithOrigin
' first adds a turn within the point's plane and a tilt by a mate angle. The routines share no
' state.
Imports system.io
Imports System.Reflection
Imports system.texT

Partial Module DrawRoutines
    ''' <summary>
    ''' The result is the rotated offset from (Xc, Yc), and the center is not added back. For
    ''' example, point (6, 5) turned about (5, 5) by 90 gives (0, -1).
    ''' </summary>
    Public Sub RotatePointSNG(ByRef X As Single, ByRef Y As Single, ByVal Xc As Single, ByVal Yc As Single, ByVal AngleDEG As Single)
        '************************************************
        '   ROTATES A POINT CLOCKWISE
        '************************************************

        Dim Xs, Ys As Single

        ' Both results are computed from the original X and Y before either is overwritten.
        ' Assigning X first would feed the new X into the Y formula.
        Xs = (Math.Cos(AngleDEG * DegToRad) * (X - Xc)) + (Math.Sin(AngleDEG * DegToRad) * (Y - Yc))
        Ys = (Math.Cos(AngleDEG * DegToRad) * (Y - Yc)) - (Math.Sin(AngleDEG * DegToRad) * (X - Xc))
        X = Xs
        Y = Ys
        Exit Sub
    End Sub
    Public Sub RotatePointSNGRev1(ByRef X As Single, ByRef Y As Single, ByVal Xc As Single, ByVal Yc As Single, ByVal AngleDEG As Single)
        '************************************************
        '   ROTATES A POINT CLOCKWISE
        '************************************************
        Dim Xs, Ys As Single
        Xs = (Math.Cos(AngleDEG * DegToRad) * (X - Xc)) + (Math.Sin(AngleDEG * DegToRad) * (Y - Yc))
        Ys = (Math.Cos(AngleDEG * DegToRad) * (Y - Yc)) - (Math.Sin(AngleDEG * DegToRad) * (X - Xc))
        X = Xs
        Y = Ys
        Exit Sub
    End Sub
    ''' <summary>
    ''' Does the same turn with Double coordinates and a Single angle. For example, (5, 6) turned
    ''' about (5, 5) by 90 gives (1, 0).
    ''' </summary>
    Public Sub RotatePointDBL(ByRef X As Double, ByRef Y As Double, ByVal Xc As Double, ByVal Yc As Double, ByVal AngleDEG As Single)
        '************************************************
        '   ROTATES A POINT CLOCKWISE
        '************************************************

        Dim Xs, Ys As Double

        Xs = (Math.Cos(AngleDEG * DegToRad) * (X - Xc)) + (Math.Sin(AngleDEG * DegToRad) * (Y - Yc))
        Ys = (Math.Cos(AngleDEG * DegToRad) * (Y - Yc)) - (Math.Sin(AngleDEG * DegToRad) * (X - Xc))
        X = Xs
        Y = Ys
        Exit Sub
    End Sub
    ''' <summary>
    ''' Turns the point about the origin, not about a center. Only X and Y are written back, so Z
    ''' keeps its input value.
    ''' </summary>
    Public Sub RotatePoint3d(ByRef X As Single, ByRef Y As Single, ByRef Z As Single, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Scale As Double)
        Dim Xs, Ys, Zs As Single
        Dim SintEW, CosEW As Single
        Dim SintNS, CosNS As Single

        SintNS = -Math.Sin(sngNS * DegToRad)
        CosNS = Math.Cos(sngNS * DegToRad)

        SintEW = Math.Sin(sngEW * DegToRad)
        CosEW = Math.Cos(sngEW * DegToRad)

        ' The east-west step negates Z as it mixes: with sngEW = 0, Xs = X and Zs = -Z. The
        ' north-south step then uses that Zs, so the order of the two turns matters.
        Xs = (X * CosEW) - (Z * -SintEW)
        Zs = (X * SintEW) + (Z * -CosEW)

        Ys = (Y * CosNS) - (Zs * SintNS)
        Zs = (Y * SintNS) + (Zs * CosNS)

        X = Xs
        Y = Ys
        Exit Sub
    End Sub
    Public Sub RotatePoint3dWithOrigin(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByRef xout As Double, ByRef yout As Double, ByRef zout As Double, ByVal xc As Double, ByVal yc As Double, ByVal zc As Double, ByVal sngMateAngle As Single, ByVal sngEW As Single, ByVal sngNS As Single, _
        ByVal myRotationRadians As Single, ByVal Scale As Single, ByVal Direction As Short)
        Dim x, y, z, y2 As Single
        Dim SintNS, CosNS As Single
        Dim SintEW, CosEW As Single
        Dim Sintm, Cosm As Single
        ' Direction sets the sign of the turn: 1 turns by -myRotationRadians, -1 turns by
        ' +myRotationRadians, and 0 cancels the turn. The parameter is ByVal, so the caller's
        ' value is kept.
        myRotationRadians = myRotationRadians * -Direction
        x = Math.Cos(myRotationRadians) * (x1) - Math.Sin(myRotationRadians) * (y1)
        y = Math.Sin(myRotationRadians) * (x1) + Math.Cos(myRotationRadians) * (y1)
        z = z1

        Sintm = Math.Sin(sngMateAngle * DegToRad)
        Cosm = Math.Cos(sngMateAngle * DegToRad)

        y2 = (y * Cosm) - (z * Sintm)
        z = (y * Sintm) + (z * Cosm)

        y = y2
        x1 = x
        y1 = y
        z1 = z

        SintNS = -Math.Sin(sngNS * DegToRad)
        CosNS = Math.Cos(sngNS * DegToRad)

        SintEW = Math.Sin(sngEW * DegToRad)
        CosEW = Math.Cos(sngEW * DegToRad)

        ' zc is added to Z before the east-west turn and is not subtracted afterwards. Unlike in
        ' RotatePoint3d, Z is not negated here, and all three outputs are written.
        xout = (x1 * CosEW) - ((z1 + zc) * SintEW)
        z = (x1 * SintEW) + ((z1 + zc) * CosEW)

        yout = (y * CosNS) - (z * SintNS)
        zout = (y * SintNS) + (z * CosNS)

        Exit Sub
    End Sub

End Module
