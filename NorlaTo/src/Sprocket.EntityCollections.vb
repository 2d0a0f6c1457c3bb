' Builds the sketch entities for a sprocket as Collections of LineCI and ArcByCSECI objects, each
' carrying coordinates, restraints and dimension links. There are three revolve half-sections (a
' chamfered ANSI section per strand, an arc-tipped DIN section per strand and a plain ASME
' rectangle) and two tooth-space outlines. Each getter computes a new collection from the
' sprocket's current values (OD, h1, g, MHD, widths, strand count and spacing, tooth constants)
' and returns it. The revolve getters all empty the shared m_colRevolveEntities first, and their
' setters replace it; the tooth setters write m_colToothEntities instead. Entities are appended in
' drawing order, each starting where the last ended, and several DimensionPartner values equal
' fixed distances between positions in that order; Option Strict Off lets Collection items be
' assigned to typed variables without casts.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Drawing
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.ComponentModel

Partial Public Class Sprocket
    Inherits HubBore


#Region "Properties"

    'Properties of the Sprocket
    '(Chain settings)


#Region "Chain specific"

#Region "Geometry"

#Region "Calculated"

    ''' <summary>
    ''' Traces a closed half-section above the axis (Y = 0) for intNumberOfStrands strands laid side
    ''' by side along X. Each strand is a side rising to OD/2 - h1, a chamfer up to OD/2, a flat
    ''' top, a mirrored chamfer and a drop. Strands other than the last drop only to MHD/2 and
    ''' bridge to the next strand along Y = MHD/2. For n ≥ 1 strands the collection holds 6n
    ''' entities: six per non-final strand, five for the last and one closing line.
    ''' </summary>
    <Browsable(False)> Public Property colANSIRevolveEntities As Collection
        Get
            Dim dblPeriod As Single
            Dim i As Int16
            Dim dblOffset As Single
            Dim dblHalfSeg As Single
            Dim dblTemp As Double
            ' Centres the whole strand stack on X = 0, so the first strand's left side sits at
            ' -dblSprocketWidthTotal/2.
            dblOffset = dblSprocketWidthTotal / 2
            dblHalfSeg = Inch
            Dim dblToothBase As Double = OD / 2 - h1

            'Clear the old collection
            If m_colRevolveEntities Is Nothing = False Then
                ' Removing item 1 Count times empties the 1-based Collection because each removal
                ' shifts the rest down; Count is read once when the loop starts.
                For i = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next i
            End If

            Dim Line1 As New LineCI
            Dim colRevolveEntities As New Collection

            ' dblPeriod is declared outside the loop, so after Next it still holds the last
            ' strand's shift, which the closing line needs.
            For i = 0 To intNumberOfStrands - 1

                dblTemp = -(dblPeriod + Me(intSeries))

                ' Each strand is shifted along X by its index times Me(intSeries); e.g. three
                ' strands with a spacing of 1.0 start at -dblOffset, -dblOffset + 1.0 and
                ' -dblOffset + 2.0.
                dblPeriod = Me(intSeries) * i

                'Point 0
                If i = 0 Then
                    'Revolve Line 0
                    colRevolveEntities.Add(New LineCI)
                    ' Collection(Count) is the entity just added; it is read back into Line1 so
                    ' its fields can be filled.
                    Line1 = colRevolveEntities(colRevolveEntities.Count)
                    Line1.Xs = -dblOffset + dblPeriod
                    ' The first strand's side starts on the axis, which is also where the closing
                    ' line ends, so the loop of entities is closed.
                    Line1.Ys = 0
                    Line1.Xe = -dblOffset + dblPeriod
                    Line1.Ye = OD / 2 - h1
                    Line1.Restraint(0) = EntitiesCI.Restraints.Vertical
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.Horizontal
                    Line1.DimensionPartner(0) = 0
                    ' Only the first strand names its dimensions; later strands refer back to them
                    ' through Equal, Parallel and Colinear partners instead.
                    Line1.DimensionName(0) = "SprocketSide1"
                    Line1.DimX(0) = Line1.Ye / 2
                    Line1.DimY(0) = Line1.Xe * 2
                Else
                    'Revolve Line 0
                    colRevolveEntities.Add(New LineCI)
                    Line1 = colRevolveEntities(colRevolveEntities.Count)
                    Line1.Xs = -dblOffset + dblPeriod
                    Line1.Ys = MHD / 2
                    Line1.Xe = -dblOffset + dblPeriod
                    Line1.Ye = OD / 2 - h1
                    Line1.Restraint(0) = EntitiesCI.Restraints.Vertical
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Line1.DimensionPartner(0) = 2
                End If

                'Revolve Line 1
                colRevolveEntities.Add(New LineCI)
                Line1 = colRevolveEntities(colRevolveEntities.Count)
                Line1.Xs = -dblOffset + dblPeriod
                Line1.Ys = OD / 2 - h1
                ' The chamfer rises h1 over a run of g, from the tooth base OD/2 - h1 to the
                ' outside radius OD/2.
                Line1.Xe = -dblOffset + g + dblPeriod
                Line1.Ye = OD / 2
                If i = 0 Then
                    ' On the first strand, two free-length dimensions, one horizontal and one
                    ' vertical, size the chamfer's run and rise.
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line1.DimensionName(0) = "SprocketChamferX"
                    Line1.DimX(0) = Line1.Ye * 2
                    Line1.DimY(0) = (Line1.Xe + Line1.Xs) / 2
                    Line1.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    Line1.DimensionName(1) = "SprocketChamferY"
                    Line1.DimX(1) = (Line1.Ys + Line1.Ye) / 2
                    Line1.DimY(1) = Line1.Xs * 4
                Else
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    ' Each non-final strand adds exactly six entities, so six positions back is
                    ' the same line in the previous strand.
                    Line1.DimensionPartner(0) = 6
                    Line1.Orient(1) = EntitiesCI.DimensionOrient.Parallel
                    Line1.DimensionPartner(1) = 6
                End If


                'Revolve Line 2
                colRevolveEntities.Add(New LineCI)
                Line1 = colRevolveEntities(colRevolveEntities.Count)
                Line1.Xs = -dblOffset + g + dblPeriod
                Line1.Ys = OD / 2
                ' The top spans the strand width less one chamfer run at each end, giving a length
                ' of dblSprocketWidth - 2g.
                Line1.Xe = -dblOffset + dblSprocketWidth - g + dblPeriod
                Line1.Ye = OD / 2
                Line1.Restraint(0) = EntitiesCI.Restraints.Horizontal
                If i = 0 Then
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.Vertical
                    Line1.DimensionPartner(0) = 0
                    Line1.DimensionName(0) = "SprocketOutsideRadius"
                    Line1.DimX(0) = Line1.Ye * 6
                    Line1.DimY(0) = Line1.Xs / 2
                    Line1.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line1.DimensionName(1) = "SprocketTipLength"
                    Line1.DimX(1) = 0.0#
                    Line1.DimY(1) = Line1.Ys * 2
                Else
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Line1.DimensionPartner(0) = 6
                    Line1.Restraint(0) = EntitiesCI.Restraints.Horizontal
                End If

                'Revolve Line 3
                colRevolveEntities.Add(New LineCI)
                Line1 = colRevolveEntities(colRevolveEntities.Count)
                Line1.Xs = -dblOffset + dblSprocketWidth - g + dblPeriod
                Line1.Ys = OD / 2
                ' The mirrored chamfer ends at the strand's right edge, -dblOffset +
                ' dblSprocketWidth + dblPeriod, back at tooth base height.
                Line1.Xe = -dblOffset + dblSprocketWidth + dblPeriod
                Line1.Ye = OD / 2 - h1
                If i = 0 Then
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Line1.DimensionPartner(0) = 2
                Else
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Line1.DimensionPartner(0) = 6
                    Line1.Orient(1) = EntitiesCI.DimensionOrient.Parallel
                    Line1.DimensionPartner(1) = 6
                End If

                ' Only the last strand drops all the way to the axis; the others stop at MHD/2 and
                ' bridge across to the next strand.
                If i = intNumberOfStrands - 1 Then

                    'Revolve Line 4
                    colRevolveEntities.Add(New LineCI)
                    Line1 = colRevolveEntities(colRevolveEntities.Count)
                    Line1.Xs = -dblOffset + dblSprocketWidth + dblPeriod
                    Line1.Ys = OD / 2 - h1
                    Line1.Xe = -dblOffset + dblSprocketWidth + dblPeriod
                    Line1.Ye = 0
                    Line1.Restraint(0) = EntitiesCI.Restraints.Vertical
                    ' SprocketSide2 is named only when there is a single strand; with more
                    ' strands, this last drop carries no dimension of its own.
                    If intNumberOfStrands = 1 Then
                        Line1.Orient(0) = EntitiesCI.DimensionOrient.Horizontal
                        Line1.DimensionPartner(0) = 0
                        Line1.DimensionName(0) = "SprocketSide2"
                        Line1.DimX(0) = Line1.Ye / 2
                        Line1.DimY(0) = Line1.Xe * 2
                    End If
                Else 'Revolve 4
                    colRevolveEntities.Add(New LineCI)
                    Line1 = colRevolveEntities(colRevolveEntities.Count)
                    Line1.Xs = -dblOffset + dblSprocketWidth + dblPeriod
                    Line1.Ys = OD / 2 - h1
                    Line1.Xe = -dblOffset + dblSprocketWidth + dblPeriod
                    Line1.Ye = MHD / 2
                    Line1.Restraint(0) = EntitiesCI.Restraints.Vertical
                    If i = 0 Then
                        Line1.Orient(0) = EntitiesCI.DimensionOrient.Horizontal
                        Line1.DimensionPartner(0) = 4
                        Line1.DimensionName(0) = "SprocketPlateWidth"
                    End If

                    'Revolve Line 5
                    colRevolveEntities.Add(New LineCI)
                    Line1 = colRevolveEntities(colRevolveEntities.Count)
                    Line1.Xs = -dblOffset + dblSprocketWidth + dblPeriod
                    Line1.Ys = MHD / 2
                    Line1.Xe = -dblOffset + Me(intSeries) + dblPeriod
                    Line1.Ye = MHD / 2
                    Line1.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    If i = 0 Then
                        Line1.Orient(0) = EntitiesCI.DimensionOrient.Vertical
                        Line1.DimensionPartner(0) = 0
                        Line1.DimensionName(0) = "SprocketReliefRadius"
                        Line1.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        Line1.DimensionName(1) = "SprocketReliefWidth"
                    Else
                        Line1.Orient(0) = EntitiesCI.DimensionOrient.Colinear
                        Line1.DimensionPartner(0) = 6
                        Line1.Orient(1) = EntitiesCI.DimensionOrient.Equal
                        Line1.DimensionPartner(1) = 6
                    End If
                End If
            Next i
            'Last line
            colRevolveEntities.Add(New LineCI)
            ' Runs along the axis from the last strand's right edge back to -dblOffset, the
            ' profile's first point, and carries the Fixed restraint. With zero strands the loop
            ' never runs, dblPeriod stays 0 and this is the only entity returned.
            Line1 = colRevolveEntities(colRevolveEntities.Count)
            Line1.Xs = -dblOffset + dblSprocketWidth + dblPeriod
            Line1.Ys = 0
            Line1.Xe = -dblOffset
            Line1.Ye = 0
            Line1.Restraint(0) = EntitiesCI.Restraints.Horizontal
            Line1.Restraint(1) = EntitiesCI.Restraints.Fixed

            ' The new collection is returned directly rather than being stored in
            ' m_colRevolveEntities.
            Return colRevolveEntities
        End Get
        Set(ByVal Value As Collection)
            ' Stores the assigned collection; the next read of any of the three revolve getters
            ' empties it item by item.
            m_colRevolveEntities = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns four lines forming a rectangle from the axis up to MHD/2 across the full width
    ''' -dblOffset to +dblOffset. They are traced as right side up, top leftwards, left side down
    ''' and bottom rightwards, closing the loop. Strand count, OD and chamfers play no part here,
    ''' and only the top line carries a restraint.
    ''' </summary>
    <Browsable(False)> Public Property colASMERevolveEntities As Collection
        Get
            Dim dblOffset As Single = dblSprocketWidthTotal / 2
            Dim dblHalfSeg As Single = Inch
            Dim Index As Int16

            'Clear the old collection
            If m_colRevolveEntities Is Nothing = False Then
                ' Empties the shared stored collection in the same way as the ANSI and DIN
                ' getters.
                For Index = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next Index
            End If

            Dim Line1 As New LineCI
            Dim colRevolveEntities As New Collection

            colRevolveEntities.Add(New LineCI)
            Line1 = colRevolveEntities(colRevolveEntities.Count)
            Line1.Xs = dblOffset
            Line1.Ys = 0
            Line1.Xe = dblOffset
            Line1.Ye = MHD / 2

            colRevolveEntities.Add(New LineCI)
            Line1 = colRevolveEntities(colRevolveEntities.Count)
            Line1.Xs = dblOffset
            Line1.Ys = MHD / 2
            Line1.Xe = -dblOffset
            Line1.Ye = MHD / 2
            Line1.Restraint(0) = EntitiesCI.Restraints.Horizontal

            colRevolveEntities.Add(New LineCI)
            Line1 = colRevolveEntities(colRevolveEntities.Count)
            Line1.Xs = -dblOffset
            Line1.Ys = MHD / 2
            Line1.Xe = -dblOffset
            Line1.Ye = 0

            colRevolveEntities.Add(New LineCI)
            Line1 = colRevolveEntities(colRevolveEntities.Count)
            Line1.Xs = -dblOffset
            Line1.Ys = 0
            Line1.Xe = dblOffset
            Line1.Ye = 0

            Return colRevolveEntities
        End Get
        Set(ByVal Value As Collection)
            ' Replaces the same m_colRevolveEntities that the ANSI and DIN setters write.
            m_colRevolveEntities = Value
        End Set
    End Property
    ''' <summary>
    ''' Uses the same strand layout, bridging, closing line and 6n entity count as the ANSI profile,
    ''' but each chamfer becomes a clockwise ArcByCSECI. Tangent links tie each arc to its
    ''' neighbouring lines. The first strand's side also names SprocketFaceRadius besides
    ''' SprocketSide1.
    ''' </summary>
    <Browsable(False)> Public Property colDINRevolveEntities As Collection
        Get
            Dim dblPeriod As Single
            Dim i As Int16
            Dim dblOffset As Single
            Dim dblHalfSeg As Single
            Dim dblTemp As Double
            dblOffset = dblSprocketWidthTotal / 2
            dblHalfSeg = Inch
            Dim dblToothBase As Double = OD / 2 - h1

            'Clear the old collection
            If m_colRevolveEntities Is Nothing = False Then
                For i = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next i
            End If

            Dim Line1 As New LineCI
            Dim Arc1 As New ArcByCSECI
            Dim colRevolveEntities As New Collection

            For i = 0 To intNumberOfStrands - 1

                dblTemp = -(dblPeriod + Me(intSeries))

                dblPeriod = Me(intSeries) * i

                'Point 0
                If i = 0 Then
                    'Revolve Line 0
                    colRevolveEntities.Add(New LineCI)
                    Line1 = colRevolveEntities(colRevolveEntities.Count)
                    Line1.Xs = -dblOffset + dblPeriod
                    Line1.Ys = 0
                    Line1.Xe = -dblOffset + dblPeriod
                    Line1.Ye = OD / 2 - h1
                    Line1.Restraint(0) = EntitiesCI.Restraints.Vertical
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.Horizontal
                    Line1.DimensionPartner(0) = 0
                    Line1.DimensionName(0) = "SprocketSide1"
                    Line1.DimX(0) = Line1.Ye / 2
                    Line1.DimY(0) = Line1.Xe * 2
                    Line1.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    Line1.DimensionName(1) = "SprocketFaceRadius"
                    Line1.DimX(1) = Line1.Ye / 2
                    Line1.DimY(1) = Line1.Xe * 2
                Else
                    colRevolveEntities.Add(New LineCI)
                    Line1 = colRevolveEntities(colRevolveEntities.Count)
                    Line1.Xs = -dblOffset + dblPeriod
                    Line1.Ys = MHD / 2
                    Line1.Xe = -dblOffset + dblPeriod
                    Line1.Ye = OD / 2 - h1
                    Line1.Restraint(0) = EntitiesCI.Restraints.Vertical
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Line1.DimensionPartner(0) = 2
                End If

                'Revolve Line 1 (Arc1)
                colRevolveEntities.Add(New ArcByCSECI)
                Arc1 = colRevolveEntities(colRevolveEntities.Count)
                ' The centre sits at tooth base height, dblChainPitch to the right of the strand's
                ' left edge, so the arc's start point lies exactly dblChainPitch from it.
                Arc1.Xc = -dblOffset + dblChainPitch + dblPeriod
                Arc1.Yc = OD / 2 - h1
                Arc1.Xs = -dblOffset + dblPeriod
                Arc1.Ys = OD / 2 - h1
                Arc1.Xe = -dblOffset + g + dblPeriod
                Arc1.Ye = OD / 2
                Arc1.Direction = EntitiesCI.Direction.Clockwise
                Arc1.Orient(0) = EntitiesCI.DimensionOrient.Tangent
                Arc1.DimensionPartner(0) = 1
                If i = 0 Then
                    ' On the first strand the arc carries the SprocketTipRadius diameter
                    ' dimension; later arcs are linked as equal to the arc six positions back.
                    Arc1.Orient(1) = EntitiesCI.DimensionOrient.Diameter
                    Arc1.DimensionName(1) = "SprocketTipRadius"
                    Arc1.DimX(1) = Arc1.Ye / 2
                    Arc1.DimY(1) = Arc1.Xe * 2
                Else
                    Arc1.Orient(1) = EntitiesCI.DimensionOrient.Equal
                    Arc1.DimensionPartner(1) = 6
                End If

                'Revolve Line 2
                colRevolveEntities.Add(New LineCI)
                Line1 = colRevolveEntities(colRevolveEntities.Count)
                Line1.Xs = -dblOffset + g + dblPeriod
                Line1.Ys = OD / 2
                Line1.Xe = -dblOffset + dblSprocketWidth - g + dblPeriod
                Line1.Ye = OD / 2
                Line1.Restraint(0) = EntitiesCI.Restraints.Horizontal
                If i = 0 Then
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.Vertical
                    Line1.DimensionPartner(0) = 0
                    Line1.DimensionName(0) = "SprocketOutsideRadius"
                    Line1.DimX(0) = Line1.Ye / 2
                    Line1.DimY(0) = Line1.Xe * 2
                    Line1.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line1.DimensionName(1) = "SprocketTipLength"
                    Line1.DimX(1) = Line1.Ye / 2
                    Line1.DimY(1) = Line1.Xe * 2
                Else
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Line1.DimensionPartner(0) = 6
                    ' Later tops are colinear with the previous strand's top and equal to it in
                    ' length.
                    Line1.Orient(1) = EntitiesCI.DimensionOrient.Colinear
                    Line1.DimensionPartner(1) = 6
                End If

                'Revolve Line 3 (Arc2)
                colRevolveEntities.Add(New ArcByCSECI)
                Arc1 = colRevolveEntities(colRevolveEntities.Count)
                ' Mirrors the first arc about the strand's middle: its centre is dblChainPitch in
                ' from the right edge, at the same height.
                Arc1.Xc = -dblOffset + dblSprocketWidth + dblPeriod - dblChainPitch
                Arc1.Yc = OD / 2 - h1
                Arc1.Xs = -dblOffset + dblSprocketWidth - g + dblPeriod
                Arc1.Ys = OD / 2
                Arc1.Xe = -dblOffset + dblSprocketWidth + dblPeriod
                Arc1.Ye = OD / 2 - h1
                Arc1.Direction = EntitiesCI.Direction.Clockwise
                If i = 0 Then
                    Arc1.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    ' Two positions back is the first arc, so the first strand's two tip arcs are
                    ' linked as equal.
                    Arc1.DimensionPartner(0) = 2
                Else
                    Arc1.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Arc1.DimensionPartner(0) = 6
                End If

                If i = intNumberOfStrands - 1 Then

                    colRevolveEntities.Add(New LineCI)
                    Line1 = colRevolveEntities(colRevolveEntities.Count)
                    Line1.Xs = -dblOffset + dblSprocketWidth + dblPeriod
                    Line1.Ys = OD / 2 - h1
                    Line1.Xe = -dblOffset + dblSprocketWidth + dblPeriod
                    Line1.Ye = 0
                    Line1.Restraint(0) = EntitiesCI.Restraints.Vertical
                    ' Tangent to the second arc, one position back.
                    Line1.Orient(1) = EntitiesCI.DimensionOrient.Tangent
                    Line1.DimensionPartner(1) = 1
                    Line1.Orient(2) = EntitiesCI.DimensionOrient.Equal
                    Line1.DimensionPartner(2) = (intNumberOfStrands - 1) * 6 + 4
                Else 'Revolve 4
                    colRevolveEntities.Add(New LineCI)
                    Line1 = colRevolveEntities(colRevolveEntities.Count)
                    Line1.Xs = -dblOffset + dblSprocketWidth + dblPeriod
                    Line1.Ys = OD / 2 - h1
                    Line1.Xe = -dblOffset + dblSprocketWidth + dblPeriod
                    Line1.Ye = MHD / 2
                    Line1.Restraint(0) = EntitiesCI.Restraints.Vertical
                    ' Tangent to the second arc one position back, as in the last-strand case.
                    Line1.Orient(0) = EntitiesCI.DimensionOrient.Tangent
                    Line1.DimensionPartner(0) = 1
                    If i = 0 Then
                        Line1.Orient(1) = EntitiesCI.DimensionOrient.Horizontal
                        Line1.DimensionPartner(1) = 4
                        Line1.DimensionName(1) = "SprocketPlateWidth"
                    Else
                        Line1.Orient(1) = EntitiesCI.DimensionOrient.Equal
                        Line1.DimensionPartner(1) = 6
                    End If

                    'Revolve Line 5
                    colRevolveEntities.Add(New LineCI)
                    Line1 = colRevolveEntities(colRevolveEntities.Count)
                    Line1.Xs = -dblOffset + dblSprocketWidth + dblPeriod
                    Line1.Ys = MHD / 2
                    Line1.Xe = -dblOffset + Me(intSeries) + dblPeriod
                    Line1.Ye = MHD / 2
                    Line1.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    If i = 0 Then
                        Line1.Orient(0) = EntitiesCI.DimensionOrient.Vertical
                        Line1.DimensionPartner(0) = 0
                        Line1.DimensionName(0) = "SprocketReliefRadius"
                        Line1.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        Line1.DimensionName(1) = "SprocketReliefWidth"
                    Else
                        Line1.Orient(0) = EntitiesCI.DimensionOrient.Colinear
                        Line1.DimensionPartner(0) = 6
                        Line1.Orient(1) = EntitiesCI.DimensionOrient.Equal
                        Line1.DimensionPartner(1) = 6
                    End If
                End If
            Next i
            'Bottom line
            colRevolveEntities.Add(New LineCI)
            Line1 = colRevolveEntities(colRevolveEntities.Count)
            ' As in the ANSI profile, this line closes the loop along the axis using the last
            ' strand's dblPeriod and carries the Fixed restraint.
            Line1.Xs = -dblOffset + dblSprocketWidth + dblPeriod
            Line1.Ys = 0
            Line1.Xe = -dblOffset
            Line1.Ye = 0
            Line1.Restraint(0) = EntitiesCI.Restraints.Horizontal
            Line1.Restraint(1) = EntitiesCI.Restraints.Fixed

            Return colRevolveEntities
        End Get
        Set(ByVal Value As Collection)
            ' Shares m_colRevolveEntities with the other two revolve setters.
            m_colRevolveEntities = Value
        End Set
    End Property

#End Region 'Calculated

#End Region 'Geometry
#End Region 'Chain specific

#Region "Manufacturing"

#Region "Calculated"

    ''' <summary>
    ''' Builds a closed tooth outline, symmetric about X = 0, from the points set by
    ''' GetASME_B29_10_15_Points. The left half reuses the points with X negated, and an arc about
    ''' the origin joins the two halves at Pnt1. Two lines meeting on the Y axis close the outline
    ''' from Pnt5 back to the mirrored Pnt5.
    ''' </summary>
    <Browsable(False)>
    Public Property colASME_B92_10M_15M_ToothEntities(ByVal blnForDXF As Boolean) As Collection
        Get
            Dim colToothEntities As New Collection
            Dim Pnt1, Pnt2, Pnt3, Pnt4, Pnt5, Pnt6, Pnt7 As PointF
            Dim dblAngle As Single  'Angle of half the top of the tooth
            ' Above 36 teeth an empty collection is returned before any points are computed, so
            ' callers get zero entities rather than an error.
            If intNumberofTeeth > 36 Then Return colToothEntities

            Dim Line1 As New LineCI
            Dim Arc1 As New ArcByCSECI

            ' Pnt1 to Pnt6 as set by this call supply every coordinate below.
            GetASME_B29_10_15_Points(Pnt1, Pnt2, Pnt3, Pnt4, Pnt5, Pnt6, Pnt7, dblAngle)

            ' The left half is walked inward with X negated: arc Pnt5 to Pnt4 about Pnt6, then
            ' line Pnt4 to Pnt2, then arc Pnt2 to Pnt1 about Pnt3.
            colToothEntities.Add(New ArcByCSECI)
            Arc1 = colToothEntities(colToothEntities.Count)
            Arc1.Xs = -Pnt5.X
            Arc1.Ys = Pnt5.Y
            Arc1.Xe = -Pnt4.X
            Arc1.Ye = Pnt4.Y
            Arc1.Xc = -Pnt6.X
            Arc1.Yc = Pnt6.Y
            Arc1.Direction = EntitiesCI.Direction.Clockwise
            Arc1.Restraint(0) = EntitiesCI.Restraints.Fixed

            colToothEntities.Add(New LineCI)
            Line1 = colToothEntities(colToothEntities.Count)
            Line1.Xs = -Pnt4.X
            Line1.Ys = Pnt4.Y
            Line1.Xe = -Pnt2.X
            Line1.Ye = Pnt2.Y

            colToothEntities.Add(New ArcByCSECI)
            Arc1 = colToothEntities(colToothEntities.Count)
            Arc1.Xs = -Pnt2.X
            Arc1.Ys = Pnt2.Y
            Arc1.Xe = -Pnt1.X
            Arc1.Ye = Pnt1.Y
            Arc1.Xc = -Pnt3.X
            Arc1.Yc = Pnt3.Y
            Arc1.Direction = EntitiesCI.Direction.Counterclockwise
            Arc1.Restraint(0) = EntitiesCI.Restraints.Fixed

            colToothEntities.Add(New ArcByCSECI)
            Arc1 = colToothEntities(colToothEntities.Count)
            ' Both ends are Pnt1 and its mirror, which lie at the same distance from the origin,
            ' so an arc centred at (0, 0) passes through both.
            Arc1.Xs = -Pnt1.X
            Arc1.Ys = Pnt1.Y
            Arc1.Xe = Pnt1.X
            Arc1.Ye = Pnt1.Y
            Arc1.Xc = 0.0#
            Arc1.Yc = 0.0#
            Arc1.Direction = EntitiesCI.Direction.Clockwise

            colToothEntities.Add(New ArcByCSECI) 'Tooth profile is drawn right to left to get the orientation of the new origin correct
            Arc1 = colToothEntities(colToothEntities.Count)
            Arc1.Xs = Pnt1.X
            Arc1.Ys = Pnt1.Y
            Arc1.Xe = Pnt2.X
            Arc1.Ye = Pnt2.Y
            Arc1.Xc = Pnt3.X
            Arc1.Yc = Pnt3.Y
            Arc1.Direction = EntitiesCI.Direction.Counterclockwise
            Arc1.Restraint(0) = EntitiesCI.Restraints.Fixed

            colToothEntities.Add(New LineCI)
            Line1 = colToothEntities(colToothEntities.Count)
            Line1.Xs = Pnt2.X
            Line1.Ys = Pnt2.Y
            Line1.Xe = Pnt4.X
            Line1.Ye = Pnt4.Y

            colToothEntities.Add(New ArcByCSECI)
            Arc1 = colToothEntities(colToothEntities.Count)
            Arc1.Xs = Pnt4.X
            Arc1.Ys = Pnt4.Y
            Arc1.Xe = Pnt5.X
            Arc1.Ye = Pnt5.Y
            Arc1.Xc = Pnt6.X
            Arc1.Yc = Pnt6.Y
            Arc1.Direction = EntitiesCI.Direction.Clockwise
            Arc1.Restraint(0) = EntitiesCI.Restraints.Fixed

            colToothEntities.Add(New LineCI)
            Line1 = colToothEntities(colToothEntities.Count)
            Line1.Xs = Pnt5.X
            Line1.Ys = Pnt5.Y
            Line1.Xe = 0
            ' The apex (0, Pnt5.Y + Pnt5.X) lies on the Y axis, Pnt5.X above Pnt5, so both closing
            ' lines run at 45 degrees; e.g. Pnt5 = (2, 5) gives an apex at (0, 7).
            Line1.Ye = Pnt5.Y + Pnt5.X
            Line1.Restraint(0) = EntitiesCI.Restraints.Fixed

            colToothEntities.Add(New LineCI)
            Line1 = colToothEntities(colToothEntities.Count)
            Line1.Xs = 0
            Line1.Ys = Pnt5.Y + Pnt5.X
            Line1.Xe = -Pnt5.X
            Line1.Ye = Pnt5.Y
            Line1.Restraint(0) = EntitiesCI.Restraints.Fixed

            Return colToothEntities

        End Get
        Set(ByVal Value As Collection)
            ' The getter never reads m_colToothEntities, so an assigned collection does not change
            ' what the getter returns.
            m_colToothEntities = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds a tooth-space outline symmetric about the X axis from seven entities: an arc of
    ''' radius F, a line, an arc of radius E, a seat arc of radius dblSeatRadius, then the first
    ''' three mirrored with Y negated. A closing arc about the origin is added unless blnForDXF is
    ''' True. Every X coordinate is shifted by dbl41Adder.
    ''' </summary>
    <Browsable(False)>
    Public Property colANSIToothEntities(ByVal blnForDXF As Boolean) As Collection
        Get
            Dim Line1 As New LineCI
            Dim Arc1 As New ArcByCSECI
            Dim dblArcMid As Double
            Dim dblTempX, dblTempY As Single
            Dim dblDistance, dblBeta, dblTheta_trans, dblTheta As Single
            Dim colToothEntities As New Collection
            ' The closing circle's radius is 0.02 * Inch larger than OD/2, so the outline's outer
            ' ends lie beyond the outside radius.
            dblArcMid = OD / 2 + 0.02 * Inch
            ' Measures from the origin to the first arc's centre (dblPitchDiameter/2 - V, W). E.g.
            ' W = 3 and dblPitchDiameter/2 - V = 4 give 5, and Asin(3/5) ≈ 36.87 degrees is that
            ' centre's polar angle.
            dblDistance = CSng(Sqrt(W ^ 2 + (dblPitchDiameter / 2 - V) ^ 2))
            ' Sides F, dblArcMid and dblDistance form the triangle of origin, arc centre and start
            ' point; subtracting the solved angle from the centre's polar angle gives dblTheta,
            ' the start point's polar angle on the dblArcMid circle.
            dblBeta = CSng(Formulas.ObliqueTriangleSolveA(F, dblArcMid, dblDistance))
            dblTheta_trans = CSng(Asin(W / dblDistance))
            dblTheta = dblTheta_trans - dblBeta
            Dim dblPitchPtsApr As Single = 1

            dblTempY = CSng(Sin(dblTheta) * dblArcMid)
            dblTempX = CSng(Cos(dblTheta) * dblArcMid)

            colToothEntities.Add(New ArcByCSECI) '1
            Arc1 = colToothEntities(colToothEntities.Count)
            Arc1.Xs = dblTempX + dbl41Adder
            Arc1.Ys = dblTempY
            ' The arc ends F from its centre along the direction (sin(a-b), -cos(a-b)), with a and
            ' b converted from degrees by PI/180; the next line starts at this same point.
            Arc1.Xe = dblPitchDiameter / 2 - V + F * Sin((a - b) * PI / 180) + dbl41Adder
            Arc1.Ye = W - F * Cos((a - b) * PI / 180)
            Arc1.Xc = dblPitchDiameter / 2 - V + dbl41Adder
            Arc1.Yc = W
            Arc1.Direction = EntitiesCI.Direction.Clockwise
            Arc1.Restraint(0) = EntitiesCI.Restraints.Fixed

            colToothEntities.Add(New LineCI) '2
            Line1 = colToothEntities(colToothEntities.Count)
            Line1.Xs = dblPitchDiameter / 2 - V + F * Sin((a - b) * PI / 180) + dbl41Adder
            Line1.Ys = W - F * Cos((a - b) * PI / 180)
            ' The line ends at distance E from (dblPitchDiameter/2 + T, -M), which is the centre
            ' of the following arc.
            Line1.Xe = dblPitchDiameter / 2 + T - E * Sin((a - b) * PI / 180) + dbl41Adder
            Line1.Ye = E * Cos((a - b) * PI / 180) - M
            Line1.Restraint(0) = EntitiesCI.Restraints.Fixed

            colToothEntities.Add(New ArcByCSECI) '3
            Arc1 = colToothEntities(colToothEntities.Count)
            Arc1.Xs = dblPitchDiameter / 2 + T - E * Sin((a - b) * PI / 180) + dbl41Adder
            Arc1.Ys = E * Cos((a - b) * PI / 180) - M
            ' The end point is dblSeatRadius from (dblPitchDiameter/2, 0), at angle a from +Y
            ' towards -X; the seat arc starts there.
            Arc1.Xe = dblPitchDiameter / 2 - dblSeatRadius * Sin(a * PI / 180) + dbl41Adder
            Arc1.Ye = dblSeatRadius * Cos(a * PI / 180)
            Arc1.Xc = dblPitchDiameter / 2 + T + dbl41Adder
            Arc1.Yc = -M
            Arc1.Direction = EntitiesCI.Direction.Counterclockwise
            Arc1.Restraint(0) = EntitiesCI.Restraints.Fixed

            colToothEntities.Add(New ArcByCSECI) '4
            Arc1 = colToothEntities(colToothEntities.Count)
            Arc1.Xs = dblPitchDiameter / 2 - dblSeatRadius * Sin(a * PI / 180) + dbl41Adder
            Arc1.Ys = dblSeatRadius * Cos(a * PI / 180)
            ' The seat arc runs from that point to its mirror below the X axis, centred on the
            ' pitch radius on the X axis.
            Arc1.Xe = dblPitchDiameter / 2 - dblSeatRadius * Sin(a * PI / 180) + dbl41Adder
            Arc1.Ye = -(dblSeatRadius * Cos(a * PI / 180))
            Arc1.Xc = dblPitchDiameter / 2 + dbl41Adder
            Arc1.Yc = 0
            Arc1.Direction = EntitiesCI.Direction.Counterclockwise
            Arc1.Restraint(0) = EntitiesCI.Restraints.Fixed

            ' Entities 5 to 7 repeat entities 3, 2 and 1 in reverse order with Y negated, so the E
            ' arc's centre moves to +M.
            colToothEntities.Add(New ArcByCSECI) '5
            Arc1 = colToothEntities(colToothEntities.Count)
            Arc1.Xs = dblPitchDiameter / 2 - dblSeatRadius * Sin(a * PI / 180) + dbl41Adder
            Arc1.Ys = -(dblSeatRadius * Cos(a * PI / 180))
            Arc1.Xe = dblPitchDiameter / 2 + T - E * Sin((a - b) * PI / 180) + dbl41Adder
            Arc1.Ye = -(E * Cos((a - b) * PI / 180) - M)
            Arc1.Xc = dblPitchDiameter / 2 + T + dbl41Adder
            Arc1.Yc = M
            Arc1.Direction = EntitiesCI.Direction.Counterclockwise
            Arc1.Restraint(0) = EntitiesCI.Restraints.Fixed

            colToothEntities.Add(New LineCI) '6
            Line1 = colToothEntities(colToothEntities.Count)
            Line1.Xs = dblPitchDiameter / 2 + T - E * Sin((a - b) * PI / 180) + dbl41Adder
            Line1.Ys = -E * Cos((a - b) * PI / 180) + M
            Line1.Xe = dblPitchDiameter / 2 - V + F * Sin((a - b) * PI / 180) + dbl41Adder
            Line1.Ye = -W + F * Cos((a - b) * PI / 180)
            Line1.Restraint(0) = EntitiesCI.Restraints.Fixed

            colToothEntities.Add(New ArcByCSECI) '7
            Arc1 = colToothEntities(colToothEntities.Count)
            Arc1.Xe = dblTempX + dbl41Adder
            Arc1.Ye = -dblTempY
            Arc1.Xs = dblPitchDiameter / 2 - V + F * Sin((a - b) * PI / 180) + dbl41Adder
            Arc1.Ys = -W + F * Cos((a - b) * PI / 180)
            Arc1.Xc = dblPitchDiameter / 2 - V + dbl41Adder
            Arc1.Yc = -W
            Arc1.Direction = EntitiesCI.Direction.Clockwise
            Arc1.Restraint(0) = EntitiesCI.Restraints.Fixed

            ' For DXF output the closing arc is left out, and the seven entities form an open
            ' chain between the points at ±dblTempY. Otherwise this counterclockwise arc about the
            ' origin joins those two points.
            If blnForDXF = False Then
                colToothEntities.Add(New ArcByCSECI)
                Arc1 = colToothEntities(colToothEntities.Count)
                Arc1.Xs = dblTempX + dbl41Adder
                Arc1.Ys = -dblTempY
                Arc1.Xe = dblTempX + dbl41Adder
                Arc1.Ye = dblTempY
                Arc1.Xc = 0
                Arc1.Yc = 0
                Arc1.Direction = EntitiesCI.Direction.Counterclockwise
                Arc1.Restraint(0) = EntitiesCI.Restraints.Fixed
            End If

            Return colToothEntities
        End Get
        Set(ByVal Value As Collection)
            ' The getter never reads m_colToothEntities, and the blnForDXF argument plays no part
            ' in what is stored.
            m_colToothEntities = Value
        End Set
    End Property

#End Region 'Calculated

#End Region 'Manufacturing

#End Region 'Properties

End Class
