Imports System.Math
Partial Public Class GearBelt
    Inherits HubBore
#Region " Variables "
    ''' <summary>
    ''' Marked NonSerialized, so this field is left as Nothing after deserialization.
    ''' </summary>
    <NonSerialized()> Private m_colRevolveEntities As Collection
#End Region

#Region " Methods "
    ''' <summary>
    ''' Hidden from the property grid. Each Get builds a new collection from the current dimensions.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    Public Property colRevolveGearBelt As Collection
        Set(ByVal value As Collection)
            ' Only writes the NonSerialized backing field; the Get below builds its collection
            ' from the dimension properties and does not read this field.
            m_colRevolveEntities = value
        End Set
        Get
            Dim sng_Inch As Single
            sng_Inch = Inch
            ' These are reusable handles. After each Add, ln_cic or arc_cic is pointed at the
            ' entity just added and filled in through With, so the instances created here are
            ' replaced before they are used.
            Dim ln_cic As New LineCI
            Dim arc_cic As New ArcByCSECI
            ' Entities are added in outline order, and relational constraints (Equal, Parallel,
            ' Perpendicular, Tangent, Colinear) name their partner by how many entities back it
            ' was added. For example, a DimensionPartner of 4 on the 10th entity points at the
            ' 6th. Inserting, removing or reordering an entity shifts every later partner count,
            ' so those numbers have to be updated together.
            Dim col_returncollection As New Collection


            ' Standard flange: points 1 to 9 describe the +X half of the section, with X along the
            ' pulley width and Y radial. The second half of this branch walks the same points back
            ' with X negated, giving a closed, mirror-symmetric loop of 16 lines.
            If Flange_Creation = FlangeCreation.Standard_Flange Then
                ' Rows 1 to 9 hold the points, and row 0 is not used in this branch. Column 0 is X
                ' and column 1 is Y. The mirrored half reuses these rows with column 0 negated.
                Dim dblBelt(9, 1) As Double
                ' Points 1 and 2 share X = W/2, so the first line runs straight up the pulley
                ' face, which its Vertical restraint relies on.
                dblBelt(1, 0) = dblPulleyWidth / 2
                ' For MXL and XXL pitches the first point sits 0.0005 above Y = 0 instead of on
                ' it. The closing line therefore sits there as well.
                If Belt_Pitch = BeltPitch.MXL_Pitch_0_080in Or Belt_Pitch = BeltPitch.XXL_Pitch_0_0816in Then ' MXL and XXL types
                    dblBelt(1, 1) = 0.0005
                Else
                    dblBelt(1, 1) = 0
                End If
                dblBelt(2, 0) = dblPulleyWidth / 2
                ' Y is a radius, so every diameter is halved. A flange ID of 2.2 puts point 2 at Y
                ' = 1.1.
                dblBelt(2, 1) = dblFlangeID / 2
                ' Step inward by the flange inset at the flange inner radius. With width 1.0 and
                ' inset 0.1, points 3 and 4 sit at X = 0.4.
                dblBelt(3, 0) = dblPulleyWidth / 2 - dblFlangeInset
                dblBelt(3, 1) = dblFlangeID / 2
                ' Point 4 keeps the inset X and rises to the outside bend radius, so entity 3 from
                ' point 3 to point 4 is vertical.
                dblBelt(4, 0) = dblPulleyWidth / 2 - dblFlangeInset
                dblBelt(4, 1) = dblFlangeDiaAtOutsideBend / 2
                ' Points 5 and 6 take their X directly from the flange tip positions, not from the
                ' pulley width.
                dblBelt(5, 0) = dblFlangeTipAtOutside
                dblBelt(5, 1) = dblFlangeTipDiaAtOutside / 2
                ' Point 6 is the flange tip at the flange outer radius. With a flange OD of 3.0 it
                ' sits at Y = 1.5.
                dblBelt(6, 0) = dblFlangeTipAtOD
                dblBelt(6, 1) = dblFlangeOD / 2
                ' Point 7 is at half the tooth width on the pitch radius. With tooth width 0.8 and
                ' pitch diameter 2.0 it is (0.4, 1.0). Point 8 sits directly above it at the blank
                ' radius; with blank OD 2.4 that is (0.4, 1.2).
                dblBelt(7, 0) = dblToothWidth / 2
                dblBelt(7, 1) = dblPitchDiameter / 2
                dblBelt(8, 0) = dblToothWidth / 2
                dblBelt(8, 1) = dblBlankOD / 2
                ' Point 9 sits on the centre line. Only its Y is read later, as the height of the
                ' top edge and the start of the mirrored tooth edge.
                dblBelt(9, 0) = 0
                dblBelt(9, 1) = dblBlankOD / 2

                ' Every entity is built the same way: add a fresh instance, fetch it back, then
                ' set its coordinates and constraints. Its position in the collection is what
                ' later partner counts measure from.
                col_returncollection.Add(New LineCI)
                ' A Collection is 1-based, so indexing by Count fetches the entity just added.
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = dblBelt(1, 0)
                    .Ys = dblBelt(1, 1)
                    .Xe = dblBelt(2, 0)
                    .Ye = dblBelt(2, 1)
                    .Restraint(0) = EntitiesCI.Restraints.Vertical
                    .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                    ' Partner 0 counts no entities back, so this Horizontal dimension is tied to
                    ' no other entity. It only names this line's position as GearBeltSide1.
                    .DimensionPartner(0) = 0
                    .DimensionName(0) = "GearBeltSide1"
                    ' Label placement only. For a side at X = 0.5 the label sits at X = 1.0,
                    ' halfway up the line.
                    .DimX(0) = .Xs * 2
                    .DimY(0) = .Ye / 2
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    ' Entity 2 runs from point 2 to point 3 along the flange inner radius. Its
                    ' length is dblFlangeInset, and it carries only a Horizontal restraint with no
                    ' dimension of its own.
                    .Xs = dblBelt(2, 0)
                    .Ys = dblBelt(2, 1)
                    .Xe = dblBelt(3, 0)
                    .Ye = dblBelt(3, 1)
                    .Restraint(0) = EntitiesCI.Restraints.Horizontal
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = dblBelt(3, 0)
                    .Ys = dblBelt(3, 1)
                    .Xe = dblBelt(4, 0)
                    .Ye = dblBelt(4, 1)
                    .Restraint(0) = EntitiesCI.Restraints.Vertical
                    .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                    .DimensionPartner(0) = 0
                    .DimensionName(0) = "GearBeltFlange1OutsideWidth"
                    ' Slot 0 names the inner wall's X as GearBeltFlange1OutsideWidth. With width
                    ' 1.0 and inset 0.1, that X is 0.4 and the label sits at X = 0.8.
                    .DimX(0) = .Xs * 2
                    .DimY(0) = .Ye / 2
                    ' Slot 1 holds a second dimension on the same line: its free vertical length,
                    ' from the flange inner radius up to the bend radius. That label goes out to
                    ' four times X, clear of the slot 0 label at twice X.
                    .Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    .DimensionName(1) = "GearBeltFlange1OutsideLength"
                    .DimX(1) = .Xs * 4
                    .DimY(1) = (.Ys + .Ye) / 2
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = dblBelt(4, 0)
                    .Ys = dblBelt(4, 1)
                    .Xe = dblBelt(5, 0)
                    .Ye = dblBelt(5, 1)
                    ' Entity 4 is the slanted flange face from point 4 to point 5. Its horizontal
                    ' and vertical free lengths together fix the slant. With point 4 at (0.4, 1.3)
                    ' and point 5 at (0.45, 1.5), they would be 0.05 and 0.2.
                    .Dimension(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    .DimensionName(0) = "GearBeltFlange1X"
                    .DimX(0) = .Ye * 2
                    .DimY(0) = (.Xe + .Xs) / 2
                    .Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    .DimensionName(1) = "GearBeltFlange1Y"
                    .DimX(1) = (.Ys + .Ye) / 2
                    .DimY(1) = .Xs * 4
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    ' Entity 5 is the flange tip edge from point 5 to point 6, ending at the
                    ' flange outer radius.
                    .Xs = dblBelt(5, 0)
                    .Ys = dblBelt(5, 1)
                    .Xe = dblBelt(6, 0)
                    .Ye = dblBelt(6, 1)
                    ' Perpendicular to the entity just before it, the slanted line from point 4 to
                    ' point 5.
                    .Dimension(0) = EntitiesCI.DimensionOrient.Perpendicular
                    .DimensionPartner(0) = 1
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    ' Entity 6 runs from the flange tip at point 6 back down to point 7 on the
                    ' pitch radius, forming the inner face of the flange.
                    .Xs = dblBelt(6, 0)
                    .Ys = dblBelt(6, 1)
                    .Xe = dblBelt(7, 0)
                    .Ye = dblBelt(7, 1)
                    ' For MXL and XXL the tip edge gets no Parallel tie to the slanted line two
                    ' back. The same pitches also drop the matching Perpendicular and Parallel on
                    ' the mirrored side, so both halves are constrained alike.
                    If Not Belt_Pitch = BeltPitch.MXL_Pitch_0_080in And Not Belt_Pitch = BeltPitch.XXL_Pitch_0_0816in Then ' MXL and XXL types
                        .Dimension(0) = EntitiesCI.DimensionOrient.Parallel
                        .DimensionPartner(0) = 2
                    End If
                    ' Unlike the Parallel above, this thickness dimension is set for every pitch.
                    ' It is measured against the same entity two back, the slanted face from point
                    ' 4 to point 5.
                    .Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthAngle
                    .DimensionPartner(1) = 2
                    .DimensionName(1) = "GearBeltFlangeThickness"
                    .DimX(1) = (.Ys + .Ye) / 2
                    .DimY(1) = .Xs * 4
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    ' This edge rises from the pitch radius to the blank outer radius at half the
                    ' tooth width.
                    .Xs = dblBelt(7, 0)
                    .Ys = dblBelt(7, 1)
                    .Xe = dblBelt(8, 0)
                    .Ye = dblBelt(8, 1)
                    .Restraint(0) = EntitiesCI.Restraints.Vertical
                    ' GearBeltToothWidth1 names this edge's X. With tooth width 0.8 that X is 0.4;
                    ' GearBeltToothWidth2 on the mirrored edge covers the -0.4 side.
                    .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                    .DimensionPartner(0) = 0
                    .DimensionName(0) = "GearBeltToothWidth1"
                    .DimX(0) = .Xs * 2
                    .DimY(0) = .Ye / 2
                    .Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    ' Partner 2 here counts back to entity 5, the flange tip edge from point 5 to
                    ' point 6.
                    .DimensionPartner(1) = 2
                    .DimensionName(1) = "GearBeltFlangeInside"
                    .DimX(1) = (.Ys + .Ye) / 2
                    .DimY(1) = .Xs * 4
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    ' The top edge runs straight across to the mirrored point 8; point 9 only
                    ' supplies its height.
                    .Xs = dblBelt(8, 0)
                    .Ys = dblBelt(8, 1)
                    ' Negating point 8's X makes this edge span the whole tooth width at the blank
                    ' radius. With point 8 at X = 0.4, it runs from 0.4 to -0.4.
                    .Xe = -dblBelt(8, 0)
                    .Ye = dblBelt(9, 1)
                    .Restraint(0) = EntitiesCI.Restraints.Horizontal
                    .Dimension(0) = EntitiesCI.DimensionOrient.Vertical
                    ' Partner -1 is the value every GearBeltOutsideDiameter dimension in this
                    ' property uses, in each flange style that sets one.
                    .DimensionPartner(0) = -1
                    .DimensionName(0) = "GearBeltOutsideDiameter"
                    .DimX(0) = .Xs * 2
                    .DimY(0) = .Ye / 2
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    ' From here on, each entity retraces a +X entity backwards with X negated.
                    ' Each one starts where the previous one ended, so the loop stays connected;
                    ' this one begins at the top edge's end point.
                    .Xs = -dblBelt(8, 0)
                    .Ys = dblBelt(9, 1)
                    .Xe = -dblBelt(7, 0)
                    .Ye = dblBelt(7, 1)
                    .Restraint(0) = EntitiesCI.Restraints.Vertical
                    .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                    .DimensionPartner(0) = 0
                    .DimensionName(0) = "GearBeltToothWidth2"
                    .DimX(0) = .Xs * 2
                    .DimY(0) = .Ye / 2
                    ' Each mirrored edge is made Equal to its +X counterpart. The partner count is
                    ' the distance back to that counterpart: 2 here, then 4, 6, 10 and 12 on the
                    ' later mirrored edges.
                    .Dimension(1) = EntitiesCI.DimensionOrient.Equal
                    .DimensionPartner(1) = 2
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = -dblBelt(7, 0)
                    .Ys = dblBelt(7, 1)
                    .Xe = -dblBelt(6, 0)
                    .Ye = dblBelt(6, 1)
                    ' Entity 10 retraces entity 6, the inner flange face, on the -X side.
                    .Dimension(0) = EntitiesCI.DimensionOrient.Equal
                    .DimensionPartner(0) = 4
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    ' Entity 11 is the mirrored flange tip edge, from the flange outer radius down
                    ' to the mirrored point 5.
                    .Xs = -dblBelt(6, 0)
                    .Ys = dblBelt(6, 1)
                    .Xe = -dblBelt(5, 0)
                    .Ye = dblBelt(5, 1)
                    .Dimension(0) = EntitiesCI.DimensionOrient.Equal
                    .DimensionPartner(0) = 6
                    If Not Belt_Pitch = BeltPitch.MXL_Pitch_0_080in And Not Belt_Pitch = BeltPitch.XXL_Pitch_0_0816in Then ' MXL and XXL types
                        .Dimension(1) = EntitiesCI.DimensionOrient.Perpendicular
                        .DimensionPartner(1) = 1
                    End If
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = -dblBelt(5, 0)
                    .Ys = dblBelt(5, 1)
                    .Xe = -dblBelt(4, 0)
                    .Ye = dblBelt(4, 1)
                    If Not Belt_Pitch = BeltPitch.MXL_Pitch_0_080in And Not Belt_Pitch = BeltPitch.XXL_Pitch_0_0816in Then ' MXL and XXL types
                        .Dimension(0) = EntitiesCI.DimensionOrient.Parallel
                        .DimensionPartner(0) = 2
                    End If
                    ' Slot 1 names the horizontal run of the mirrored slanted face as
                    ' GearBeltFlange2X. For MXL and XXL it is the only dimension on this line,
                    ' because slot 0 stays unset.
                    .Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    .DimensionName(1) = "GearBeltFlange2X"
                    .DimX(1) = .Ye * 2
                    .DimY(1) = (.Xe + .Xs) / 2
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = -dblBelt(4, 0)
                    .Ys = dblBelt(4, 1)
                    .Xe = -dblBelt(3, 0)
                    .Ye = dblBelt(3, 1)
                    .Restraint(0) = EntitiesCI.Restraints.Vertical
                    ' Entity 13 is the mirrored inner flange wall, from -point 4 down to -point 3.
                    ' It gets its own horizontal position dimension, and its slot 1 Equal ties its
                    ' length to entity 3.
                    .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                    .DimensionPartner(0) = 0
                    .DimensionPartner(0) = 0
                    .DimensionName(0) = "GearBeltFlange2OutsideWidth"
                    .DimX(0) = .Xs * 2
                    .DimY(0) = .Ye / 2
                    .Dimension(1) = EntitiesCI.DimensionOrient.Equal
                    .DimensionPartner(1) = 10
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = -dblBelt(3, 0)
                    .Ys = dblBelt(3, 1)
                    .Xe = -dblBelt(2, 0)
                    .Ye = dblBelt(2, 1)
                    ' Entity 14 is Horizontal and Equal to entity 2, so the mirrored ledge keeps
                    ' the same inset length as the +X ledge.
                    .Restraint(0) = EntitiesCI.Restraints.Horizontal
                    .Dimension(0) = EntitiesCI.DimensionOrient.Equal
                    .DimensionPartner(0) = 12
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = -dblBelt(2, 0)
                    .Ys = dblBelt(2, 1)
                    .Xe = -dblBelt(1, 0)
                    .Ye = dblBelt(1, 1)
                    ' Entity 15 is the mirrored pulley face at -W/2. It runs down to point 1's
                    ' height, where the closing line starts.
                    .Restraint(0) = EntitiesCI.Restraints.Vertical
                End With
                ' Closing line along the axis. It is the only entity given a Fixed restraint in
                ' this branch, so it anchors the whole loop; every flange style ends with such a
                ' line.
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = -dblBelt(1, 0)
                    .Ys = dblBelt(1, 1)
                    ' The closing line runs from -W/2 to +W/2 at point 1's Y, ending at the start
                    ' of entity 1. For MXL and XXL that Y is 0.0005, so a width of 1.0 gives a
                    ' line from (-0.5, 0.0005) to (0.5, 0.0005).
                    .Xe = dblBelt(1, 0)
                    .Ye = dblBelt(1, 1)
                    .Restraint(0) = EntitiesCI.Restraints.Horizontal
                    .Restraint(1) = EntitiesCI.Restraints.Fixed
                End With
            ElseIf Flange_Creation = FlangeCreation.No_Flange Then
                Dim dblBelt(3, 1) As Double
                dblBelt(0, 0) = 0
                dblBelt(0, 1) = 0
                ' Only rows 1 and 2 are read in this branch. The profile is a plain rectangle of
                ' four lines: with width 1.0 and blank OD 2.0, its corners are (±0.5, 0) and
                ' (±0.5, 1.0).
                dblBelt(1, 0) = dblPulleyWidth / 2
                dblBelt(1, 1) = 0
                dblBelt(2, 0) = dblPulleyWidth / 2
                dblBelt(2, 1) = dblBlankOD / 2
                dblBelt(3, 0) = 0
                dblBelt(3, 1) = 0

                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = dblBelt(1, 0)
                    .Ys = dblBelt(1, 1)
                    .Xe = dblBelt(2, 0)
                    .Ye = dblBelt(2, 1)
                    .Restraint(0) = EntitiesCI.Restraints.Vertical
                    .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                    .DimensionPartner(0) = 0
                    .DimensionName(0) = "GearBeltSide1"
                    .DimX(0) = .Xs * 2
                    .DimY(0) = .Ye / 2
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = dblBelt(2, 0)
                    .Ys = dblBelt(2, 1)
                    ' The top edge spans the whole width at the blank radius, because this style
                    ' has no tooth step and no flange.
                    .Xe = -dblBelt(2, 0)
                    .Ye = dblBelt(2, 1)
                    .Restraint(0) = EntitiesCI.Restraints.Horizontal
                    .Dimension(0) = EntitiesCI.DimensionOrient.Vertical
                    .DimensionPartner(0) = -1
                    .DimensionName(0) = "GearBeltOutsideDiameter"
                    .DimX(0) = .Xs * 2
                    .DimY(0) = .Ye / 2
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = -dblBelt(2, 0)
                    .Ys = dblBelt(2, 1)
                    .Xe = -dblBelt(1, 0)
                    .Ye = dblBelt(1, 1)
                    .Restraint(0) = EntitiesCI.Restraints.Vertical
                    .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                    .DimensionPartner(0) = 0
                    ' The far face is named GearBeltSide2, the counterpart of GearBeltSide1. It is
                    ' not tied to it by an Equal, as the mirrored edges in the flanged styles are.
                    .DimensionName(0) = "GearBeltSide2"
                    .DimX(0) = .Xs * 2
                    .DimY(0) = .Ye / 2
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = -dblBelt(1, 0)
                    .Ys = dblBelt(1, 1)
                    ' The closing line returns along Y = 0 to the start of the first line and is
                    ' Fixed, as in the other styles.
                    .Xe = dblBelt(1, 0)
                    .Ye = dblBelt(1, 1)
                    .Restraint(0) = EntitiesCI.Restraints.Horizontal
                    .Restraint(1) = EntitiesCI.Restraints.Fixed
                End With
            ElseIf Flange_Creation = FlangeCreation.Cast_Flange Or Flange_Creation = FlangeCreation.Single_Cast_Flange Then
                ' The fillet margin is a fifth of the flange thickness. With thickness 0.25 and
                ' width 1.0, the margin is 0.05, point 3 is at X = 0.30 and points 4 and 5 are at
                ' X = 0.25.
                Dim dblFlangeMargin As Double = dblFlangeThickness / 5
                ' Rows 1 to 5 are read here: the pulley face foot, the flange top corner, the
                ' fillet start, the fillet end and the foot of the flange wall at the blank
                ' radius.
                Dim dblBelt(6, 1) As Double
                dblBelt(1, 0) = dblPulleyWidth / 2
                dblBelt(1, 1) = 0
                dblBelt(2, 0) = dblPulleyWidth / 2
                dblBelt(2, 1) = dblFlangeOD / 2
                ' Point 3 stops one margin short of the flange wall on the flange top, so the
                ' fillet can start there.
                dblBelt(3, 0) = dblPulleyWidth / 2 - dblFlangeThickness + dblFlangeMargin
                dblBelt(3, 1) = dblFlangeOD / 2
                dblBelt(4, 0) = dblPulleyWidth / 2 - dblFlangeThickness
                ' Point 4 sits one margin below the flange top on the wall. With flange OD 3.0 and
                ' margin 0.05, that is Y = 1.45.
                dblBelt(4, 1) = dblFlangeOD / 2 - dblFlangeMargin
                dblBelt(5, 0) = dblPulleyWidth / 2 - dblFlangeThickness
                dblBelt(5, 1) = dblBlankOD / 2

                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = dblBelt(1, 0)
                    .Ys = dblBelt(1, 1)
                    .Xe = dblBelt(2, 0)
                    .Ye = dblBelt(2, 1)

                    .Restraint(0) = EntitiesCI.Restraints.Vertical
                    .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                    .DimensionPartner(0) = 0
                    .DimensionName(0) = "GearBeltSide1"
                    .DimX(0) = .Xs * 2
                    .DimY(0) = .Ye / 2
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = dblBelt(2, 0)
                    .Ys = dblBelt(2, 1)
                    .Xe = dblBelt(3, 0)
                    .Ye = dblBelt(3, 1)

                    .Restraint(0) = EntitiesCI.Restraints.Horizontal
                End With
                ' The fillet is the only arc in this profile. It is fetched into arc_cic, which
                ' holds the centre and Direction, instead of ln_cic.
                col_returncollection.Add(New ArcByCSECI)
                arc_cic = col_returncollection(col_returncollection.Count)
                With arc_cic
                    .Xs = dblBelt(3, 0)
                    .Ys = dblBelt(3, 1)
                    .Xe = dblBelt(4, 0)
                    .Ye = dblBelt(4, 1)
                    ' The centre takes its X from point 3 and its Y from point 4, so it is one
                    ' margin from both ends. The arc is therefore a quarter circle of radius
                    ' dblFlangeMargin.
                    .Xc = dblBelt(3, 0)
                    .Yc = dblBelt(4, 1)

                    .Direction = 1
                    ' Tangent to the flange top line just before it (partner 1).
                    .Dimension(0) = EntitiesCI.DimensionOrient.Tangent
                    .DimensionPartner(0) = 1
                    ' On the drawn arc, the diameter is twice the margin. With a margin of 0.05,
                    ' GearBeltFilletDiameter starts at 0.1.
                    .Dimension(1) = EntitiesCI.DimensionOrient.Diameter
                    .DimensionName(1) = "GearBeltFilletDiameter"
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = dblBelt(4, 0)
                    .Ys = dblBelt(4, 1)
                    .Xe = dblBelt(5, 0)
                    .Ye = dblBelt(5, 1)

                    .Restraint(0) = EntitiesCI.Restraints.Vertical
                    .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                    .DimensionPartner(0) = 0
                    .DimensionName(0) = "GearBeltToothWidth1"
                    .DimX(0) = .Xs * 2
                    .DimY(0) = .Ye / 2
                    ' This wall is Tangent to the fillet arc just before it. The arc is also
                    ' tangent to the flange top, so it blends into both lines.
                    .Dimension(1) = EntitiesCI.DimensionOrient.Tangent
                    .DimensionPartner(1) = 1
                    ' A third dimension slot names the wall's free vertical length, from the
                    ' fillet end down to the blank radius.
                    .Dimension(2) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    .DimensionName(2) = "GearBeltFlangeInside"
                    .DimX(2) = .Xs * 2
                    .DimY(2) = .Ye / 2
                End With
                ' Cast_Flange mirrors the flange to -X. Single_Cast_Flange (the Else part) runs
                ' the top edge straight to -W/2 and drops a plain side, so its flange is on +X
                ' only.
                If Flange_Creation = FlangeCreation.Cast_Flange Then
                    col_returncollection.Add(New LineCI)
                    ln_cic = col_returncollection(col_returncollection.Count)
                    With ln_cic
                        ' The top edge lies at the blank radius between the two flange walls. With
                        ' width 1.0 and thickness 0.25, it runs from X = 0.25 to -0.25.
                        .Xs = dblBelt(5, 0)
                        .Ys = dblBelt(5, 1)
                        .Xe = -dblBelt(5, 0)
                        .Ye = dblBelt(5, 1)

                        .Restraint(0) = EntitiesCI.Restraints.Horizontal
                        .Dimension(0) = EntitiesCI.DimensionOrient.Vertical
                        .DimensionPartner(0) = -1
                        .DimensionName(0) = "GearBeltOutsideDiameter"
                        .DimX(0) = .Xs * 2
                        .DimY(0) = .Ye / 2
                    End With
                    col_returncollection.Add(New LineCI)
                    ln_cic = col_returncollection(col_returncollection.Count)
                    With ln_cic
                        .Xs = -dblBelt(5, 0)
                        .Ys = dblBelt(5, 1)
                        .Xe = -dblBelt(4, 0)
                        .Ye = dblBelt(4, 1)

                        ' Entity 6 is the mirrored flange wall, rising from the blank radius to
                        ' the mirrored fillet start. Its X is named GearBeltToothWidth2.
                        .Restraint(0) = EntitiesCI.Restraints.Vertical
                        .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                        .DimensionPartner(0) = 0
                        .DimensionName(0) = "GearBeltToothWidth2"
                        .DimX(0) = .Xs * 2
                        .DimY(0) = .Ye / 2
                    End With

                    col_returncollection.Add(New ArcByCSECI)
                    arc_cic = col_returncollection(col_returncollection.Count)
                    With arc_cic
                        .Xs = -dblBelt(4, 0)
                        .Ys = dblBelt(4, 1)
                        .Xe = -dblBelt(3, 0)
                        .Ye = dblBelt(3, 1)
                        ' The centre is mirrored along with the end points. With the example
                        ' numbers it is at (-0.30, 1.45), one margin from both ends, as on the +X
                        ' side.
                        .Xc = -dblBelt(3, 0)
                        .Yc = dblBelt(4, 1)

                        .Direction = 1
                        .Dimension(0) = EntitiesCI.DimensionOrient.Equal
                        ' Equal to the +X fillet arc four entities back, so both fillets follow
                        ' the single GearBeltFilletDiameter dimension.
                        .DimensionPartner(0) = 4
                        .Dimension(1) = EntitiesCI.DimensionOrient.Tangent
                        ' Slot 1 makes the mirrored fillet Tangent to the mirrored wall just
                        ' before it.
                        .DimensionPartner(1) = 1
                    End With
                    col_returncollection.Add(New LineCI)
                    ln_cic = col_returncollection(col_returncollection.Count)
                    With ln_cic
                        .Xs = -dblBelt(3, 0)
                        .Ys = dblBelt(3, 1)
                        .Xe = -dblBelt(2, 0)
                        .Ye = dblBelt(2, 1)

                        .Restraint(0) = EntitiesCI.Restraints.Horizontal
                        ' Colinear with the +X flange top line six entities back, which keeps both
                        ' flange tops at one outside diameter.
                        .Dimension(0) = EntitiesCI.DimensionOrient.Colinear
                        .DimensionPartner(0) = 6
                        ' Slot 1 makes this flange top Tangent to the mirrored fillet just before
                        ' it.
                        .Dimension(1) = EntitiesCI.DimensionOrient.Tangent
                        .DimensionPartner(1) = 1
                    End With
                    col_returncollection.Add(New LineCI)
                    ln_cic = col_returncollection(col_returncollection.Count)
                    With ln_cic
                        .Xs = -dblBelt(2, 0)
                        .Ys = dblBelt(2, 1)
                        .Xe = -dblBelt(1, 0)
                        .Ye = dblBelt(1, 1)

                        ' The mirrored pulley face runs down from the flange top to point 1's Y,
                        ' where the shared closing line begins.
                        .Restraint(0) = EntitiesCI.Restraints.Vertical
                        .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                        .DimensionPartner(0) = 0
                        .DimensionName(0) = "GearBeltSide2"
                        .DimX(0) = .Xs * 2
                        .DimY(0) = .Ye / 2
                    End With
                Else
                    ' In Single_Cast_Flange this top edge is entity 5, so the profile has 7
                    ' entities instead of 10. The partner counts on the shared entities before
                    ' this If are not affected.
                    col_returncollection.Add(New LineCI)
                    ln_cic = col_returncollection(col_returncollection.Count)
                    With ln_cic
                        .Xs = dblBelt(5, 0)
                        .Ys = dblBelt(5, 1)
                        ' Single-sided: the top edge ends at -W/2 rather than at a mirrored flange
                        ' point.
                        .Xe = -dblBelt(1, 0)
                        .Ye = dblBelt(5, 1)

                        .Restraint(0) = EntitiesCI.Restraints.Horizontal
                        .Dimension(0) = EntitiesCI.DimensionOrient.Vertical
                        .DimensionPartner(0) = -1
                        .DimensionName(0) = "GearBeltOutsideDiameter"
                        .DimX(0) = .Xs * 2
                        .DimY(0) = .Ye / 2
                    End With
                    col_returncollection.Add(New LineCI)
                    ln_cic = col_returncollection(col_returncollection.Count)
                    With ln_cic
                        ' A plain face at -W/2 runs from the blank radius down to point 1's Y.
                        ' This side has no flange.
                        .Xs = -dblBelt(1, 0)
                        .Ys = dblBelt(5, 1)
                        .Xe = -dblBelt(1, 0)
                        .Ye = dblBelt(1, 1)

                        .Restraint(0) = EntitiesCI.Restraints.Vertical
                        .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                        .DimensionPartner(0) = 0
                        .DimensionName(0) = "GearBeltSide2"
                        .DimX(0) = .Xs * 2
                        .DimY(0) = .Ye / 2
                    End With
                End If

                ' Shared closing line on the axis for both cast styles, Fixed to anchor the
                ' sketch.
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    ' The closing line runs from -W/2 back to +W/2 at Y = 0, ending at the start
                    ' of entity 1 for both cast styles.
                    .Xs = -dblBelt(1, 0)
                    .Ys = dblBelt(1, 1)
                    .Xe = dblBelt(1, 0)
                    .Ye = dblBelt(1, 1)

                    .Restraint(0) = EntitiesCI.Restraints.Horizontal
                    .Restraint(1) = EntitiesCI.Restraints.Fixed
                End With
            ElseIf Flange_Creation = FlangeCreation.Single_Cast_Flange Then
                Dim dblFlangeMargin As Double = dblFlangeThickness / 5
                Dim dblBelt(6, 1) As Double
                dblBelt(0, 0) = 0
                dblBelt(0, 1) = dblBore(Me)
                dblBelt(1, 0) = dblPulleyWidth / 2
                dblBelt(1, 1) = 0
                dblBelt(2, 0) = dblPulleyWidth / 2
                dblBelt(2, 1) = dblFlangeOD / 2
                dblBelt(3, 0) = dblPulleyWidth / 2 - dblFlangeThickness + dblFlangeMargin
                dblBelt(3, 1) = dblFlangeOD / 2
                dblBelt(4, 0) = dblPulleyWidth / 2 - dblFlangeThickness
                dblBelt(4, 1) = (dblFlangeOD - dblFlangeMargin) / 2
                dblBelt(5, 0) = dblPulleyWidth / 2 - dblFlangeThickness
                dblBelt(5, 1) = dblBlankOD / 2
                dblBelt(6, 0) = 0
                dblBelt(6, 1) = dblBlankOD / 2

                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = dblBelt(1, 0)
                    .Ys = dblBelt(1, 1)
                    .Xe = dblBelt(2, 0)
                    .Ye = dblBelt(2, 1)

                    .Restraint(0) = EntitiesCI.Restraints.Vertical
                    .Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                    .DimensionPartner(0) = 0
                End With
                col_returncollection.Add(New LineCI)
                ln_cic = col_returncollection(col_returncollection.Count)
                With ln_cic
                    .Xs = dblBelt(2, 0)
                    .Ys = dblBelt(2, 1)
                    .Xe = dblBelt(3, 0)
                    .Ye = dblBelt(3, 1)

                    .Restraint(0) = EntitiesCI.Restraints.Horizontal
                    .Dimension(0) = EntitiesCI.DimensionOrient.Vertical
                    .DimensionPartner(0) = 0
                End With
            End If
            ' A flange style that no branch builds returns an empty collection.
            Return col_returncollection
        End Get
    End Property
#End Region
End Class
