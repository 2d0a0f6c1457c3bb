' Builds the CAD feature description of a gear or rack. PartCAD fills a PartFeaturesALL with a
' base body, a tooth-space cut with its pattern and, for some gear types, hubs, bore, keyway and
' bushing. Each sketch comes from the entity-collection properties below, as LineCI, SplineCI,
' ArcByCSECI and CircleCI outlines in this part's units; parent lengths are rescaled by the ratio
' of the two Inch values. The tooth cut is one of four features: an extrude, a helix-driven cut, a
' rack helix cut, or a loft whose sections come from LoftSketchesCrowned or
' colFaceGearSketchEntities. Because LoftSketchesCrowned reads m_dblDB, PartCAD hands that array
' to Formulas.CreateToothArray before it loops over the sections.
Imports System.ComponentModel
Imports System.Math

Partial Public Class Spur
    Inherits Materials

#Region "Properties"
    ''' <summary>
    ''' Each read builds a new PartFeaturesALL from the current gear values. myAP may be Nothing,
    ''' and then no joined-part offset applies. External_Internal_Rack picks the base body. Whether
    ''' dblHelicalAngle exceeds 0.0001 and whether crowning is set pick the tooth cut. Only External
    ''' and Face gears get hubs, bore, keyway and bushing.
    ''' </summary>
    Public ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            ' One full turn, shared by every revolve feature in this part.
            Dim sngDegrees As Single = 360
            Dim myPart As New PartFeaturesALL
            myPart.Units = Inch
            myPart.PartName = strName
            Dim myAxis As New LineCI
            myPart.SketchRevolveBase.Name = strName.ToString
            ' A rack is a straight bar, so its base is extruded rather than revolved. Equal depths
            ' of half the face width make the bar symmetric about the Front plane.
            If External_Internal_Rack = ExternalInternalRack.Rack Then
                myPart.SketchExtrudeBase.SketchCI.Entities = colRackBaseEntities
                myPart.SketchExtrudeBase.IsCut = False
                myPart.SketchExtrudeBase.Depth1 = dblFaceWidth / 2
                myPart.SketchExtrudeBase.Depth2 = dblFaceWidth / 2
                myPart.SketchExtrudeBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                myPart.SketchExtrudeBase.intSideSE = 1
            ElseIf External_Internal_Rack = ExternalInternalRack.Face Then
                myPart.SketchRevolveBase.SketchCI.Entities = colFaceRevolveEntities(myAP)
                ' The revolve axis is a construction line along the sketch x axis through the
                ' origin. The face rectangle's y coordinates are radii measured from it, starting
                ' at 0.
                myAxis.Xs = 0
                myAxis.Ys = 0
                myAxis.Xe = 1
                myAxis.Ye = 0
                myAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
                myAxis.Construction = True
                myAxis.Restraint(0) = EntitiesCI.Restraints.Horizontal
                myAxis.Restraint(1) = EntitiesCI.Restraints.Fixed
                myPart.SketchRevolveBase.Axis = myAxis
                myPart.SketchRevolveBase.Degrees = sngDegrees
                myPart.SketchRevolveBase.IsCut = False
                myPart.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            Else
                ' External and internal gears share this branch. colRevolveEntities picks the
                ' radial span and the joined-part shift, and the axis is built as in the face
                ' branch.
                myPart.SketchRevolveBase.SketchCI.Entities = colRevolveEntities(myAP)
                myAxis.Xs = 0
                myAxis.Ys = 0
                myAxis.Xe = 1
                myAxis.Ye = 0
                myAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
                myAxis.Construction = True
                myAxis.Restraint(0) = EntitiesCI.Restraints.Horizontal
                myAxis.Restraint(1) = EntitiesCI.Restraints.Fixed
                myPart.SketchRevolveBase.Axis = myAxis
                myPart.SketchRevolveBase.Degrees = sngDegrees
                myPart.SketchRevolveBase.IsCut = False
                myPart.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            End If
            ' A zero-depth feature that carries only the construction pitch circle or pitch line
            ' from colAuxiliarySketch.
            myPart.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
            myPart.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            myPart.AuxiliarySketch.Depth1 = 0
            myPart.AuxiliarySketch.Depth2 = 0
            myPart.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
            myPart.Pattern.Name = "Pattern" & strName
            myPart.SketchExtrudeTooth.Name = "ToothExtrudeCut" & strName

            ' Helix angles are in degrees; values at or below 0.0001 count as straight teeth.
            If dblHelicalAngle > 0.0001 Then
                myPart.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
                If External_Internal_Rack = ExternalInternalRack.Rack Then
                    ' A helical rack cuts one tooth space along a plane tilted about Y from the
                    ' Front plane by the helix angle, to the full face width. Right- and left-hand
                    ' racks differ only in Clockwise.
                    With myPart.HelicalRackTooth
                        .PlaneAtAngle = PartFeaturesALL.PlanesCI.HelicalRackPlane
                        .Axis = "Y"
                        .PlaneAtAngleFrom = PartFeaturesALL.PlanesCI.Front
                        .HelixPlaneName = "PlaneAtAngle" & strName
                        .dblHelixAngle = dblHelicalAngle
                        .CutName = "HelicalToothCut"
                        .dblHelixDepth = dblFaceWidth
                        .HelixPlaneName = "RackToothPlane"
                        .intTeeth = CShort(intNumberOfTeeth)
                        .IsCut = True
                        If Helix_Direction = HelixDirection.Right_Hand Then
                            .Reversed = True
                            .FlipPlaneDirection = False
                            .Clockwise = True
                        Else
                            .Reversed = True
                            .FlipPlaneDirection = False
                            .Clockwise = False
                        End If
                        .SketchCI.Entities = colToothEntities(0)
                        .SketchCI.SketchName = "SketchTooth" & strName
                    End With
                Else
                    ' Crowning needs both a drop above 0.0001 and a crowning type.
                    ' Formulas.CreateToothArray receives m_dblDB right before the loop because
                    ' LoftSketchesCrowned widens a copy of m_dblDB for each section.
                    If dblCrowningDrop > 0.0001 And Crowning_Type <> Crowning.None Then
                        Formulas.CreateToothArray(Me, m_dblDB, m_blnPrecise, 0, 0, False)
                        myPart.SketchLoftTooth.Name = "ToothCutCrowned" & strName
                        myPart.SketchLoftTooth.IsCut = True
                        myPart.SketchLoftTooth.intSketches = intNumOfSketches
                        Dim intSketch As Short
                        Dim dblLoftOffset As Double
                        Dim mySketch As SketchCI
                        For intSketch = 0 To intNumOfSketches - 1
                            mySketch = New SketchCI
                            LoftSketchesCrowned(intSketch, dblLoftOffset, mySketch)
                            myPart.SketchLoftTooth.Sketch(intSketch) = mySketch
                            myPart.SketchLoftTooth(intSketch) = dblLoftOffset
                            ' LoftSketchesCrowned returns an unsigned distance, so the section
                            ' index picks the side of the Front plane. With 5 sections, indices 0
                            ' to 2 are below 2.5 and get False; indices 3 and 4 get True.
                            If intSketch < intNumOfSketches / 2 Then
                                myPart.SketchLoftTooth.blnPlaneDirection(intSketch) = False
                            Else
                                myPart.SketchLoftTooth.blnPlaneDirection(intSketch) = True
                            End If
                        Next
                    Else
                        Dim dblCircumference As Double
                        Dim dblLead As Double
                        Dim dblToothOffset As Double
                        Dim objComponent As Object
                        With myPart.HelicalGearTooth
                            .StartPlane = PartFeaturesALL.PlanesCI.Front
                            .HelixPlane = PartFeaturesALL.PlanesCI.HelicalPlane
                            .HelixPlaneName = "HelixPlane" & strName
                            .dblHelixDiameter = dblPitchDiameter
                            ' The helix runs over twice dblMidPlane, the same span the revolved
                            ' body covers from -dblMidPlane to +dblMidPlane about its offset.
                            .dblHelixDepth = dblMidPlane * 2
                            .HelixName = "GearHelix" & strName
                            .dblYc = 0
                            dblCircumference = PI * dblPitchDiameter
                            .dblPlaneOffset = dblMidPlane / Inch
                            ' Lead is the axial advance per turn: the pitch circumference over the
                            ' tangent of the helix angle, after degrees are turned into radians.
                            ' For pitch diameter 2 at 30°, 6.2832 / 0.5774 = 10.88 before the
                            ' division by Inch. The plane offset is also divided by Inch; the
                            ' helix diameter is not.
                            dblLead = dblCircumference / Tan(dblHelicalAngle * (PI / 180)) / Inch
                            .dblWormLead = dblLead
                            .SketchName = "SketchHelix" & strName
                            .intWormThreads = 1
                            .CutName = "ToothCut" & strName
                            If Helix_Direction = HelixDirection.Right_Hand Then
                                .Reversed = True
                                .FlipPlaneDirection = False
                                .Clockwise = True
                            Else
                                .Reversed = True
                                .FlipPlaneDirection = False
                                .Clockwise = False
                            End If
                            .SketchCI.Entities = colToothEntities(0)
                            .SketchCI.SketchName = "SketchTooth" & strName
                            ' The offset stays 0 unless myAP names a parent and this part is
                            ' joined on side 1 or side 2.
                            objComponent = Nothing
                            If myAP IsNot Nothing Then objComponent = myAP.objComponentParent
                            If objComponent IsNot Nothing Then
                                If myAP.intMateType = MateType.Joined_Part_Side_1 Or myAP.intMateType = MateType.Joined_Part_Side_2 Then
                                    ' A joined part gets strName appended once more to the helix,
                                    ' sketch and cut names, which already end in it.
                                    .HelixName &= strName
                                    .SketchCI.SketchName &= strName
                                    .CutName &= strName
                                    With objComponent
                                        If myAP.intMateType = MateType.Joined_Part_Side_2 Then
                                            Dim dblHubProjection As Double = 0
                                            If .dblHubDiameterSide(1) > 0 Then dblHubProjection = .dblHubProjectionSide(1)
                                            ' Parent values go through .Inch and then Inch to
                                            ' reach this part's units. Side 2 lands on the
                                            ' positive side, past the parent's side-1 hub when
                                            ' that hub has a diameter. Example in equal units:
                                            ' mid-planes 0.5 and 0.75 plus a 0.25 hub projection
                                            ' give 1.5.
                                            dblToothOffset = dblMidPlane + .dblMidPlane / .Inch * Inch + dblHubProjection / .Inch * Inch
                                        Else
                                            Dim dblHubProjection As Double = 0
                                            If .dblHubDiameterSide(2) > 0 Then dblHubProjection = .dblHubProjectionSide(2)
                                            ' Side 1 mirrors this to the negative side and uses
                                            ' the parent's side-2 hub. The same example without
                                            ' that hub gives -1.25.
                                            dblToothOffset = -(dblMidPlane + .dblMidPlane / .Inch * Inch + dblHubProjection / .Inch * Inch)
                                        End If
                                    End With
                                End If
                            End If
                            myPart.SketchExtrudeTooth.Offset = dblToothOffset
                            .SketchCI.Plane = PartFeaturesALL.PlanesCI.HelicalPlane
                            .ToothStartPlane = PartFeaturesALL.PlanesCI.Top
                        End With
                    End If
                End If
                ' These pattern settings match the ones the block after this If writes for every
                ' gear type.
                If External_Internal_Rack = ExternalInternalRack.Rack Then
                    myPart.Pattern.RepeatIncrement = dblCirclePitch / Inch
                    myPart.Pattern.dblPatternRadius = 0.05
                    myPart.Pattern.PatternType = EntitiesCI.PatternType.Linear
                    myPart.Pattern.Plane = PartFeaturesALL.PlanesCI.Top
                Else
                    myPart.Pattern.RepeatIncrement = 2 * PI / intNumberOfTeeth
                    myPart.Pattern.dblPatternRadius = dblPitchDiameter / 2
                    myPart.Pattern.PatternType = EntitiesCI.PatternType.Circular
                    myPart.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
                End If
                myPart.Pattern.TeethToPattern = CShort(intTeethToPattern)
            Else
                myPart.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
                ' A face gear's teeth stand on a plane, so the cut is a loft of nine tooth-space
                ' sections stepped across the face width. Each section is offset from the Top
                ' plane by the pitch radius plus its position.
                If External_Internal_Rack = ExternalInternalRack.Face Then
                    myPart.SketchLoftTooth.Name = "ToothCut" & strName
                    myPart.SketchLoftTooth.IsCut = True
                    myPart.SketchLoftTooth.intSketches = 9
                    Dim intFaceSketch As Short
                    Dim faceSketch As SketchCI
                    Dim dblPosition As Double
                    Dim colEntities As Collection
                    For intFaceSketch = 0 To 8
                        faceSketch = New SketchCI
                        ' Interior sections sit at eighths of the face width. The first is moved
                        ' below the pitch radius and the last just past the face, so the loft
                        ' extends beyond both ends of the teeth.
                        dblPosition = intFaceSketch / 8 * dblFaceWidth
                        If intFaceSketch = 0 Then
                            ' With pitch diameter 2 and circular pitch 0.5, depth is 2 - 1.9365 =
                            ' 0.0635, putting the first section at -0.0212. Sqrt returns NaN when
                            ' the circular pitch exceeds the pitch diameter.
                            Dim dblDepth As Double = dblPitchDiameter - Sqrt(dblPitchDiameter ^ 2 - dblCirclePitch ^ 2)
                            dblPosition = -dblDepth / 3
                        ElseIf intFaceSketch = 8 Then
                            dblPosition = dblFaceWidth * 1.001
                        End If
                        ' Sections are drawn 1.1 times the addendum tall, with their constant-x
                        ' lines restrained vertical.
                        colEntities = colFaceGearSketchEntities(dblPosition, dblAddendum * 1.1, True)
                        faceSketch.Entities = colEntities
                        ' Face section names carry only the index, not strName.
                        faceSketch.SketchName = "FaceToothSketch" & intFaceSketch.ToString
                        myPart.SketchLoftTooth.Sketch(intFaceSketch) = faceSketch
                        myPart.SketchLoftTooth(intFaceSketch) = dblPitchDiameter / 2 + dblPosition
                        myPart.SketchLoftTooth.blnPlaneDirection(intFaceSketch) = False
                        myPart.SketchLoftTooth.Offsetplane = PartFeaturesALL.PlanesCI.Top
                    Next
                Else
                    Dim dblExtrudeOffset As Double
                    ' Crowned straight teeth use the same loft as the crowned helical case above.
                    If dblCrowningDrop > 0.0001 And Crowning_Type <> Crowning.None Then
                        Formulas.CreateToothArray(Me, m_dblDB, m_blnPrecise, 0, 0, False)
                        myPart.SketchLoftTooth.Name = "ToothCutCrowned" & strName
                        myPart.SketchLoftTooth.IsCut = True
                        myPart.SketchLoftTooth.intSketches = intNumOfSketches
                        Dim intSketch As Short
                        Dim dblLoftOffset As Double
                        For intSketch = 0 To intNumOfSketches - 1
                            Dim mySketch As New SketchCI
                            LoftSketchesCrowned(intSketch, dblLoftOffset, mySketch)
                            myPart.SketchLoftTooth.Sketch(intSketch) = mySketch
                            myPart.SketchLoftTooth(intSketch) = dblLoftOffset
                            If intSketch < intNumOfSketches / 2 Then
                                myPart.SketchLoftTooth.blnPlaneDirection(intSketch) = False
                            Else
                                myPart.SketchLoftTooth.blnPlaneDirection(intSketch) = True
                            End If
                        Next
                    Else
                        ' Uncrowned straight teeth are one tooth space extruded half the face
                        ' width each way from the Front plane. intSideSE is 2 only for internal
                        ' gears and 1 otherwise.
                        myPart.SketchExtrudeTooth.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                        myPart.SketchExtrudeTooth.Depth1 = dblFaceWidth / 2
                        myPart.SketchExtrudeTooth.Depth2 = dblFaceWidth / 2
                        myPart.SketchExtrudeTooth.IsCut = True
                        myPart.SketchExtrudeTooth.SketchCI.Entities = colToothEntities(0)
                        myPart.SketchExtrudeTooth.SketchCI.SketchName = "SketchTooth" & strName
                        If External_Internal_Rack = ExternalInternalRack.Rack Then
                            myPart.SketchExtrudeTooth.intSideSE = 1
                        ElseIf External_Internal_Rack = ExternalInternalRack.Internal Then
                            myPart.SketchExtrudeTooth.intSideSE = 2
                        ElseIf External_Internal_Rack = ExternalInternalRack.Face Then
                            myPart.SketchExtrudeTooth.intSideSE = 1
                        Else
                            myPart.SketchExtrudeTooth.intSideSE = 1
                        End If
                    End If
                    Dim objParent As Object = Nothing
                    If myAP IsNot Nothing Then objParent = myAP.objComponentParent
                    If objParent IsNot Nothing Then
                        ' Same joined-part rule as the helical branch: side 2 is positive and past
                        ' the parent's side-1 hub, side 1 is negative with the parent's side-2
                        ' hub.
                        If myAP.intMateType = MateType.Joined_Part_Side_1 Or myAP.intMateType = MateType.Joined_Part_Side_2 Then
                            With objParent
                                dblExtrudeOffset = dblMidPlane + .dblMidPlane / .Inch * Inch
                                If myAP.intMateType = MateType.Joined_Part_Side_2 Then
                                    Dim dblHubProjection As Double = 0
                                    If .dblHubDiameterSide(1) > 0 Then dblHubProjection = .dblHubProjectionSide(1)
                                    dblExtrudeOffset = dblMidPlane + .dblMidPlane / .Inch * Inch + dblHubProjection / .Inch * Inch
                                Else
                                    Dim dblHubProjection As Double = 0
                                    If .dblHubDiameterSide(2) > 0 Then dblHubProjection = .dblHubProjectionSide(2)
                                    dblExtrudeOffset = -(dblMidPlane + .dblMidPlane / .Inch * Inch + dblHubProjection / .Inch * Inch)
                                End If
                            End With
                        End If
                    End If
                    myPart.SketchExtrudeTooth.Offset = dblExtrudeOffset
                End If
            End If
            ' Rack teeth repeat in a line on the Top plane, one circular pitch apart after
            ' division by Inch. Gear teeth repeat around the axis by 2π/N radians at the pitch
            ' radius; 20 teeth give 0.3142 rad, which is 18°.
            If External_Internal_Rack = ExternalInternalRack.Rack Then
                myPart.Pattern.RepeatIncrement = dblCirclePitch / Inch
                myPart.Pattern.dblPatternRadius = 0.05
                myPart.Pattern.PatternType = EntitiesCI.PatternType.Linear
                myPart.Pattern.Plane = PartFeaturesALL.PlanesCI.Top
            Else
                myPart.Pattern.RepeatIncrement = 2 * PI / intNumberOfTeeth
                myPart.Pattern.dblPatternRadius = dblPitchDiameter / 2
                myPart.Pattern.PatternType = EntitiesCI.PatternType.Circular
                myPart.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            End If
            ' CShort throws OverflowException if intTeethToPattern is above 32767.
            myPart.Pattern.TeethToPattern = CShort(intTeethToPattern)
            ' Internal gears and racks skip everything below up to the joined-object list.
            If External_Internal_Rack = ExternalInternalRack.External Then
                myPart.HubRevolve1.SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
                myPart.HubRevolve1.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                myPart.HubRevolve1.SketchCI.SketchName = "HubSketchSide1"
                myPart.HubRevolve1.Name = "HubRevolve1"
                myPart.HubRevolve1.Degrees = sngDegrees
                ' A positive projection makes the hub revolve add material. Zero or negative turns
                ' the same revolve into a cut.
                If dblHubProjectionSide(1) > 0 Then
                    myPart.HubRevolve1.IsCut = False
                Else
                    myPart.HubRevolve1.IsCut = True
                End If
                myPart.HubRevolve2.SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
                myPart.HubRevolve2.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                myPart.HubRevolve2.SketchCI.SketchName = "HubSketchSide2"
                myPart.HubRevolve2.Name = "HubRevolve2"
                myPart.HubRevolve2.Degrees = sngDegrees
                If dblHubProjectionSide(2) > 0 Then
                    myPart.HubRevolve2.IsCut = False
                Else
                    myPart.HubRevolve2.IsCut = True
                End If
                myPart.TaperBoreRevolve.SketchCI.Entities = colBoreCutRevolveEntities(Me, 0)
                myPart.TaperBoreRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                myPart.TaperBoreRevolve.SketchCI.SketchName = "BoreRevolveSketch"
                myPart.TaperBoreRevolve.Degrees = sngDegrees
                myPart.TaperBoreRevolve.IsCut = True
                myPart.TaperBoreRevolve.Name = "BoreRevolveCut"
                ' The bore object comes from Formulas.GetChildBoreObject, while the bore, keyway
                ' and bushing sketches come from helpers that receive this gear.
                myPart.objBore = Formulas.GetChildBoreObject(Me)
                myPart.Keyway.SketchCI.Entities = colKeyway(Me, 0)
                myPart.Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                myPart.Keyway.SketchCI.SketchName = "KeywaySketch"
                myPart.Keyway.Name = "Keyway"
                myPart.Keyway.IsCut = True
                myPart.BushingRevolve.SketchCI.Entities = colBushingRevolveEntities(Me)
                myPart.BushingRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                myPart.BushingRevolve.SketchCI.SketchName = "BushingSketch"
                myPart.BushingRevolve.Name = "BushingRevolve"
                myPart.BushingRevolve.IsCut = False
                myPart.BushingRevolve.Degrees = sngDegrees
            ElseIf External_Internal_Rack = ExternalInternalRack.Face Then
                myPart.HubRevolve1.SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
                myPart.HubRevolve1.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                myPart.HubRevolve1.SketchCI.SketchName = "HubSketchSide1"
                myPart.HubRevolve1.Name = "HubRevolve1"
                myPart.HubRevolve1.Degrees = sngDegrees
                If dblHubProjectionSide(1) > 0 Then
                    myPart.HubRevolve1.IsCut = False
                Else
                    myPart.HubRevolve1.IsCut = True
                End If
                myPart.HubRevolve2.SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
                myPart.HubRevolve2.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                myPart.HubRevolve2.SketchCI.SketchName = "HubSketchSide2"
                myPart.HubRevolve2.Name = "HubRevolve2"
                myPart.HubRevolve2.Degrees = sngDegrees
                If dblHubProjectionSide(2) > 0 Then
                    myPart.HubRevolve2.IsCut = False
                Else
                    myPart.HubRevolve2.IsCut = True
                End If
                myPart.TaperBoreRevolve.SketchCI.Entities = colBoreCutRevolveEntities(Me, 0)
                myPart.TaperBoreRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                myPart.TaperBoreRevolve.SketchCI.SketchName = "BoreRevolveSketch"
                myPart.TaperBoreRevolve.Degrees = sngDegrees
                myPart.TaperBoreRevolve.IsCut = True
                myPart.TaperBoreRevolve.Name = "BoreRevolveCut"
                myPart.objBore = Formulas.GetChildBoreObject(Me)
                myPart.Keyway.SketchCI.Entities = colKeyway(Me, 0)
                myPart.Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                myPart.Keyway.SketchCI.SketchName = "KeywaySketch"
                myPart.Keyway.Name = "Keyway"
                myPart.Keyway.IsCut = True
                myPart.BushingRevolve.SketchCI.Entities = colBushingRevolveEntities(Me)
                myPart.BushingRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                myPart.BushingRevolve.SketchCI.SketchName = "BushingSketch"
                myPart.BushingRevolve.Name = "BushingRevolve"
                myPart.BushingRevolve.IsCut = False
                myPart.BushingRevolve.Degrees = sngDegrees
            End If
            ' Joined children are attached for every gear type, once all features are set.
            myPart.colJoinedObjects = Formulas.GetChildJoinedObjects(Me)
            Return myPart
        End Get
    End Property

    <Browsable(False)>
    Public Property colRackBaseEntities As Collection
        Get
            ' Only a rack has a base rectangle; other types get Nothing, and PartCAD reads this
            ' property only in its rack branch.
            If Not External_Internal_Rack = ExternalInternalRack.Rack Then
                Return Nothing
            Else
                Dim sngUnits As Single = Inch
                Dim dblX1, dblX2, dblY1, dblY2 As Double
                Dim myLine As New LineCI
                Dim colEntities As New Collection
                ' x runs from -dblAddendum to dblPitchDepthRack, across the pitch line at x = 0. y
                ' covers N circular pitches, starting half a pitch above 0. With 10 teeth and
                ' pitch 0.314, y runs from 0.157 to -2.983, a length of 3.14.
                dblX1 = -dblAddendum
                dblY1 = dblCirclePitch / 2
                dblX2 = dblPitchDepthRack
                dblY2 = -dblCirclePitch * (intNumberOfTeeth - 0.5)

                ' The four lines go around the rectangle, each starting where the previous one
                ' ended. Each gets one dimension through the default indexed property, oriented
                ' across its own direction: horizontal on vertical lines, vertical on horizontal
                ' ones.
                colEntities.Add(New LineCI)
                myLine = colEntities(colEntities.Count)
                myLine.Xs = dblX1
                myLine.Ys = dblY1
                myLine.Xe = dblX1
                myLine.Ye = dblY2
                myLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                myLine(0) = EntitiesCI.DimensionOrient.Horizontal
                myLine.DimensionPartner(0) = 0

                colEntities.Add(New LineCI)
                myLine = colEntities(colEntities.Count)
                myLine.Xs = dblX1
                myLine.Ys = dblY2
                myLine.Xe = dblX2
                myLine.Ye = dblY2
                myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                myLine(0) = EntitiesCI.DimensionOrient.Vertical
                myLine.DimensionPartner(0) = 0

                colEntities.Add(New LineCI)
                myLine = colEntities(colEntities.Count)
                myLine.Xs = dblX2
                myLine.Ys = dblY2
                myLine.Xe = dblX2
                myLine.Ye = dblY1
                myLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                myLine(0) = EntitiesCI.DimensionOrient.Horizontal
                myLine.DimensionPartner(0) = 0

                colEntities.Add(New LineCI)
                myLine = colEntities(colEntities.Count)
                myLine.Xs = dblX2
                myLine.Ys = dblY1
                myLine.Xe = dblX1
                myLine.Ye = dblY1
                myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                myLine(0) = EntitiesCI.DimensionOrient.Vertical
                myLine.DimensionPartner(0) = 0

                Return colEntities
            End If
        End Get
        Set(ByVal value As Collection)
            m_colRackBaseEntities = value
        End Set
    End Property

    ''' <summary>
    ''' Tooth-space cut sketch from the tooth array: a rack closes its outline with lines, a gear
    ''' with the involute spline closed by an arc about the origin (as the splines and bevels).
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property colToothEntities(ByVal Index As Short) As Collection
        Get
            ' Each read rebuilds the sketch from the array returned by myDB(False, False).
            Return colToothFromDB(myDB(False, False))
        End Get
    End Property

    ''' <summary>
    ''' dblDB holds flattened x, y pairs, with x at even indices and y at odd ones.
    ''' LoftSketchesCrowned relies on the same layout when it shifts the odd entries.
    ''' </summary>
    Private Function colToothFromDB(ByVal dblDB() As Double) As Collection
        Dim colEntities As New Collection
        If External_Internal_Rack = ExternalInternalRack.Rack Then
            Dim myLine As LineCI
            Dim n As Integer = dblDB.Length
            ' Each point is joined to the next, and Mod n wraps the last point back to the first.
            ' With four points (n = 8), i = 6 ends at indices 0 and 1, closing the outline. An
            ' empty array yields an empty collection.
            For i As Integer = 0 To n - 2 Step 2
                colEntities.Add(New LineCI)
                myLine = colEntities(colEntities.Count)
                myLine.Xs = dblDB(i)
                myLine.Ys = dblDB(i + 1)
                myLine.Xe = dblDB((i + 2) Mod n)
                myLine.Ye = dblDB((i + 3) Mod n)
            Next
            Return colEntities
        End If
        ' A gear's tooth space is one spline through all the points; the arc added below closes
        ' it.
        colEntities.Add(New SplineCI)
        Dim objSpline As SplineCI = colEntities(colEntities.Count)
        objSpline.DB = dblDB
        objSpline.Construction = False
        objSpline.Is2d = True
        ' With Constrain_Involute_Sketch set, the spline is fixed in the sketch; otherwise it is
        ' left free.
        If objOptions.Constrain_Involute_Sketch Then
            objSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
        Else
            objSpline.Restraint(0) = EntitiesCI.Restraints.None
        End If
        colEntities.Add(New ArcByCSECI)
        Dim objArc As ArcByCSECI = colEntities(colEntities.Count)
        ' The arc runs about the origin from the mirror of the first point, (x0, -y0), to the
        ' first point, so the outline closes only if the spline ends at that mirror point. An
        ' empty dblDB throws IndexOutOfRangeException here.
        objArc.Xs = dblDB(0)
        objArc.Ys = -dblDB(1)
        objArc.Xe = dblDB(0)
        objArc.Ye = dblDB(1)
        objArc.Xc = 0
        objArc.Yc = 0
        ' Counterclockwise (1) when the arc starts at -y, clockwise (-1) when at +y: the short way.
        objArc.Direction = Math.Sign(dblDB(1))
        ' The arc is dimensioned concentric with the origin.
        objArc(0) = EntitiesCI.DimensionOrient.Concentric
        objArc.DimensionPartner(0) = 0
        Return colEntities
    End Function

    ''' <summary>
    ''' Revolve outline about the X axis, x across the face, y radial: an external gear from the
    ''' axis to the major diameter, an internal gear from its minor diameter to the blank OD. A
    ''' joined part sits beside its parent, as its tooth cut does in PartCAD.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property colRevolveEntities(ByVal myAP As AssyPosition) As Collection
        Get
            Dim dblIn As Double = 0
            Dim dblOut As Double = dblMajorDiameter / 2
            If External_Internal_Rack = ExternalInternalRack.Internal Then
                dblIn = dblMinorDiameter / 2
                dblOut = dblBlankOD / 2
            End If
            Dim dblOffset As Double = 0
            If myAP IsNot Nothing AndAlso myAP.objComponentParent IsNot Nothing Then
                If myAP.intMateType = MateType.Joined_Part_Side_1 Or myAP.intMateType = MateType.Joined_Part_Side_2 Then
                    With myAP.objComponentParent
                        ' The offset is this part's mid-plane plus the parent's, rescaled to this
                        ' part's units; side 1 takes the negative. Mid-planes 0.5 and 0.75 give
                        ' 1.25, so a side-2 body spans x from 0.75 to 1.75 and a side-1 body from
                        ' -1.75 to -0.75.
                        dblOffset = dblMidPlane + .dblMidPlane / .Inch * Inch
                        If myAP.intMateType = MateType.Joined_Part_Side_1 Then dblOffset = -dblOffset
                    End With
                End If
            End If
            Return colRectangle(dblOffset - dblMidPlane, dblIn, dblOffset + dblMidPlane, dblOut)
        End Get
    End Property

    ''' <summary>
    ''' Face gear body: x from the pitch-depth side to the addendum above the pitch plane, y from
    ''' the axis to the outer end of the teeth (pitch radius plus face width).
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property colFaceRevolveEntities(ByVal myAP As AssyPosition) As Collection
        Get
            ' With pitch diameter 2 and face width 0.5, the outer y is 1.5.
            Return colRectangle(-dblPitchDepthRack, 0, dblAddendum, dblPitchDiameter / 2 + dblFaceWidth)
        End Get
    End Property

    ''' <summary>
    ''' Corners run (x1,y1), (x1,y2), (x2,y2), (x2,y1), so even-numbered lines have constant x and
    ''' odd ones constant y. The second line lies at y2, which callers pass as the outer radius.
    ''' </summary>
    Private Function colRectangle(ByVal dblX1 As Double, ByVal dblY1 As Double, ByVal dblX2 As Double, ByVal dblY2 As Double) As Collection
        Dim colEntities As New Collection
        Dim dblX() As Double = {dblX1, dblX1, dblX2, dblX2}
        Dim dblY() As Double = {dblY1, dblY2, dblY2, dblY1}
        Dim myLine As LineCI
        For i As Integer = 0 To 3
            colEntities.Add(New LineCI)
            myLine = colEntities(colEntities.Count)
            myLine.Xs = dblX(i)
            myLine.Ys = dblY(i)
            myLine.Xe = dblX((i + 1) Mod 4)
            myLine.Ye = dblY((i + 1) Mod 4)
            If i Mod 2 = 0 Then
                myLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            Else
                myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            End If
            If i = 1 Then
                ' The outer line is dimensioned Side1 / OutsideRadius / Side2, as the external
                ' spline's, so a part update (UpdateSpurBase) finds them.
                Dim strDim() As String = {"Side1", "OutsideRadius", "Side2"}
                For j As Integer = 0 To 2
                    myLine(j) = If(j = 1, EntitiesCI.DimensionOrient.Vertical, EntitiesCI.DimensionOrient.Horizontal)
                    myLine.DimensionPartner(j) = 0
                    myLine.DimensionName(j) = strDim(j)
                    ' Side1 takes twice the start x, OutsideRadius twice the start x, and Side2
                    ' twice the end x, all at half the line's y. For x from -0.5 to 0.5 at y2 = 1
                    ' this gives DimX -1, -1 and 1, with DimY 0.5.
                    myLine.DimX(j) = If(j = 2, myLine.Xe, myLine.Xs) * 2
                    myLine.DimY(j) = myLine.Ye / 2
                Next
            End If
        Next
        Return colEntities
    End Function

    ''' <summary>
    ''' Reference sketch: the pitch circle as construction (a rack: its pitch line).
    ''' </summary>
    <Browsable(False)>
    Public Property colAuxiliarySketch As Collection
        Get
            ' A rack's pitch line sits at x = 0 over the same y span as colRackBaseEntities. A
            ' gear's pitch circle carries a diameter dimension named PitchDiameter.
            Dim colEntities As New Collection
            If External_Internal_Rack = ExternalInternalRack.Rack Then
                colEntities.Add(New LineCI)
                Dim myLine As LineCI = colEntities(colEntities.Count)
                myLine.Xs = 0
                myLine.Ys = dblCirclePitch / 2
                myLine.Xe = 0
                myLine.Ye = -dblCirclePitch * (intNumberOfTeeth - 0.5)
                myLine.Construction = True
            Else
                colEntities.Add(New CircleCI)
                Dim objCircle As CircleCI = colEntities(colEntities.Count)
                objCircle.Xc = 0
                objCircle.Yc = 0
                objCircle.Diameter = dblPitchDiameter
                objCircle.DimensionName(0) = "PitchDiameter"
                objCircle(0) = EntitiesCI.DimensionOrient.Diameter
                objCircle.Construction = True
                objCircle.DimX(0) = dblPitchDiameter
                objCircle.DimY(0) = dblPitchDiameter
            End If
            Return colEntities
        End Get
        Set(ByVal value As Collection)
            m_colAuxiliarySketch = value
        End Set
    End Property

    ''' <summary>
    ''' Face gear tooth space at dblPosition along the face (radius = pitch radius + dblPosition):
    ''' x axial from the root (dedendum below the pitch plane) to dblHeight above it, y across the
    ''' space, whose width follows the pressure angle working at that radius.
    ''' </summary>
    Public ReadOnly Property colFaceGearSketchEntities(ByVal dblPosition As Double, ByVal dblHeight As Double, ByVal blnRestrain As Boolean) As Collection
        Get
            Dim dblRadius As Double = dblPitchDiameter / 2 + dblPosition
            ' At radius r, the cosine of the working angle is the pitch radius times cos(PA)
            ' divided by r. It is capped at 1, so radii inside the base circle give 0° instead of
            ' NaN. Pitch diameter 2, PA 20° and dblPosition 0.5 give r = 1.5, cos = 0.6265, about
            ' 51.2°; dblPosition 0 gives 20° back.
            Dim dblCos As Double = Math.Min(1, dblPitchDiameter / 2 * Math.Cos(dblPressureAngle * PI180) / dblRadius)
            Dim dblWorkingPA As Double = Math.Acos(dblCos) / PI180
            ' Half the space width at this radius comes from dblFaceSpaceWidth with the mate's
            ' tooth count. The flanks slope by the tangent of the working angle: narrower by
            ' dedendum·tan at the root and wider by height·tan at the top.
            Dim dblHalf As Double = dblFaceSpaceWidth(dblPosition, dblWorkingPA, intFaceGearMateTeeth) / 2
            Dim dblTan As Double = Math.Tan(dblWorkingPA * PI180)
            Dim dblX() As Double = {-dblDedendum, dblHeight, dblHeight, -dblDedendum}
            Dim dblY() As Double = {-(dblHalf - dblDedendum * dblTan), -(dblHalf + dblHeight * dblTan), dblHalf + dblHeight * dblTan, dblHalf - dblDedendum * dblTan}
            Dim colEntities As New Collection
            Dim myLine As LineCI
            For i As Integer = 0 To 3
                colEntities.Add(New LineCI)
                myLine = colEntities(colEntities.Count)
                myLine.Xs = dblX(i)
                myLine.Ys = dblY(i)
                myLine.Xe = dblX((i + 1) Mod 4)
                myLine.Ye = dblY((i + 1) Mod 4)
                ' Only the root and top lines, which have constant x, are restrained, and only
                ' when blnRestrain is set.
                If blnRestrain And i Mod 2 = 1 Then myLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            Next
            Return colEntities
        End Get
    End Property

    ''' <summary>
    ''' Section intSketch of the crowned tooth loft. The sections are spread evenly across the
    ''' face; dblLoftOffset is the distance from the mid (Front) plane, and the tooth space of
    ''' m_dblDB is widened on both flanks by the crowning drop at that section.
    ''' </summary>
    Public Sub LoftSketchesCrowned(ByVal intSketch As Short, ByRef dblLoftOffset As Double, ByRef mySketch As SketchCI)
        ' dblZ is the unsigned distance from the mid plane. Sections step by face width/(n-1) from
        ' -dblMidPlane, and Max(1, …) keeps a single section from dividing by zero. Face width 1,
        ' mid plane 0.5 and 5 sections give 0.5, 0.25, 0, 0.25, 0.5.
        Dim dblZ As Double = Math.Abs(-dblMidPlane + intSketch * dblFaceWidth / Math.Max(1, intNumOfSketches - 1))
        ' dblL is the crowned length at each end. dblU is how far this section lies inside it, and
        ' is 0 in the uncrowned middle. A factor of 0.5 with mid plane 0.5 gives L = 0.25, so z =
        ' 0.5 has U = 0.25 and z = 0.25 has U = 0.
        Dim dblL As Double = dblCrowningFactor * dblMidPlane
        Dim dblU As Double = Math.Max(0, dblZ - (dblMidPlane - dblL))
        Dim dblDrop As Double
        ' Half-tapered crowning grows linearly to the full drop at the face ends. Other types
        ' follow a circle of dblCrowningRadius: radius 10 and U = 0.25 give 10 - sqrt(99.9375) ≈
        ' 0.0031.
        If Crowning_Type = Crowning.Half_Tapered Then
            dblDrop = dblCrowningDrop * dblU / dblL
        Else
            dblDrop = dblCrowningRadius - Math.Sqrt(dblCrowningRadius ^ 2 - dblU ^ 2)
        End If
        ' The copy leaves m_dblDB unchanged for the next section. Each y value moves away from 0
        ' by the drop, widening both flanks equally; a y of exactly 0 stays put.
        Dim dblDB() As Double = CType(m_dblDB.Clone, Double())
        For i As Integer = 1 To dblDB.Length - 1 Step 2
            dblDB(i) += Math.Sign(dblDB(i)) * dblDrop
        Next
        ' PartCAD stores this distance as the section's plane offset and picks the side from the
        ' section index.
        dblLoftOffset = dblZ
        mySketch.Entities = colToothFromDB(dblDB)
        mySketch.Plane = PartFeaturesALL.PlanesCI.Front
        mySketch.SketchName = "CrownedToothSketch" & intSketch.ToString & strName
    End Sub
#End Region

End Class
