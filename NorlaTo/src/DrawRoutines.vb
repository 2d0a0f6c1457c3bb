' Draws a coloured X/Y/Z axis triad at a given origin. Every stroke goes through DrawLine3dRev2
' with local endpoint coordinates, the shared origin (X, Y, Z), the view angles sngEW and sngNS,
' and Scale. Each axis gets a shaft, an arrowhead and a letter glyph built from short line
' segments, all sized in units of sngArrowScale.
Imports System.Drawing.Drawing2D
Partial Module DrawRoutines

    Public Sub DrawXYZTriad(ByVal g As Graphics, ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngArrowScale As Single, ByVal Scale As Single)
        ' Pen width is the reciprocal of the horizontal DPI, so at 96 dpi each pen is about 0.0104
        ' units wide.
        Dim RedPen As New Pen(Color.Red, 1 / g.DpiX)
        Dim GreenPen As New Pen(Color.Green, 1 / g.DpiX)
        Dim BluePen As New Pen(Color.Blue, 1 / g.DpiX)
        ' Arrow dimensions are divided by Scale while Scale is still passed to every call; for
        ' example, sngArrowScale 2 and Scale 4 give 0.5 local units per arrow length.
        sngArrowScale /= Scale
        ' Half-width of each arrowhead base as a fraction of arrow length; the head runs from 0.8
        ' to 1.0 along its axis.
        Dim Taper As Single = 0.08

        ' Y is negated before it is used as the origin for every segment; being ByVal, the
        ' caller's value is unchanged.
        Y = -Y
        'X axis
        DrawLine3dRev2(g, RedPen, 0, 0, 0, 0.8 * sngArrowScale, 0, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        ' The two head sides run from the tip at 1.0 to the base corners at 0.8 plus or minus
        ' Taper, and the next line closes the base.
        DrawLine3dRev2(g, RedPen, sngArrowScale, 0, 0, 0.8 * sngArrowScale, Taper * sngArrowScale, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, RedPen, sngArrowScale, 0, 0, 0.8 * sngArrowScale, -Taper * sngArrowScale, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, RedPen, 0.8 * sngArrowScale, Taper * sngArrowScale, 0, 0.8 * sngArrowScale, -Taper * sngArrowScale, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        ' Two crossing strokes between 1.1 and 1.25 beyond the tip form the X glyph.
        DrawLine3dRev2(g, RedPen, 1.25 * sngArrowScale, -0.15 * sngArrowScale, 0, 1.1 * sngArrowScale, +0.15 * sngArrowScale, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, RedPen, 1.25 * sngArrowScale, 0.15 * sngArrowScale, 0, 1.1 * sngArrowScale, -0.15 * sngArrowScale, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)

        'Y axis
        DrawLine3dRev2(g, GreenPen, 0, 0, 0, 0, -0.8 * sngArrowScale, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        ' The Y arrow points along negative local y, so its tip is at -1 and its letter sits
        ' beyond it, from -1.1 to -1.4.
        DrawLine3dRev2(g, GreenPen, 0, -1 * sngArrowScale, 0, Taper * sngArrowScale, -0.8 * sngArrowScale, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, GreenPen, 0, -1 * sngArrowScale, 0, -Taper * sngArrowScale, -0.8 * sngArrowScale, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, GreenPen, Taper * sngArrowScale, -0.8 * sngArrowScale, 0, -Taper * sngArrowScale, -0.8 * sngArrowScale, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, GreenPen, -0.1 * sngArrowScale, -1.4 * sngArrowScale, 0, 0, -1.25 * sngArrowScale, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, GreenPen, +0.1 * sngArrowScale, -1.4 * sngArrowScale, 0, 0, -1.25 * sngArrowScale, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, GreenPen, 0, -1.25 * sngArrowScale, 0, 0, -1.1 * sngArrowScale, 0, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)

        'Z axis
        DrawLine3dRev2(g, BluePen, 0, 0, 0, 0, 0, 0.8 * sngArrowScale, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, BluePen, 0, 0, 1 * sngArrowScale, 0, -Taper * sngArrowScale, 0.8 * sngArrowScale, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, BluePen, 0, 0, 1 * sngArrowScale, 0, Taper * sngArrowScale, 0.8 * sngArrowScale, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, BluePen, 0, -Taper * sngArrowScale, 0.8 * sngArrowScale, 0, +Taper * sngArrowScale, 0.8 * sngArrowScale, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, BluePen, 0, -0.15 * sngArrowScale, 1.1 * sngArrowScale, 0, -0.15 * sngArrowScale, 1.25 * sngArrowScale, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        DrawLine3dRev2(g, BluePen, 0, 0.15 * sngArrowScale, 1.1 * sngArrowScale, 0, 0.15 * sngArrowScale, 1.25 * sngArrowScale, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        ' The Z glyph's diagonal slant is reversed when sngEW exceeds 180; for example, sngEW 200
        ' draws it from y -0.15 to +0.15.
        If sngEW > 180 Then
            DrawLine3dRev2(g, BluePen, 0, -0.15 * sngArrowScale, 1.1 * sngArrowScale, 0, +0.15 * sngArrowScale, 1.25 * sngArrowScale, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        Else
            DrawLine3dRev2(g, BluePen, 0, +0.15 * sngArrowScale, 1.1 * sngArrowScale, 0, -0.15 * sngArrowScale, 1.25 * sngArrowScale, 0, 0, X, Y, Z, sngEW, sngNS, 0, Scale, 1)
        End If
        ' Pens are disposed only after every stroke has been drawn.
        RedPen.Dispose()
        GreenPen.Dispose()
        BluePen.Dispose()
    End Sub


End Module
