Option Strict Off

Imports Inventor

Partial Module CadRoutines

    ''' <summary>
    ''' The interim assembly the worm wheel is cut in (set by CreateAdvanceWormGearRev1).
    ''' </summary>
    Public objCadAssy As Object
    ''' <summary>
    ''' File extension of a CAD part.
    ''' </summary>
    Public Const strPartExtension As String = ".ipt"

    ''' <summary>
    ''' Which part of a component CreatePartInCad builds: 0 is the component's own part (PartCAD), the
    ''' worm gear set has its wheel (1), worm (2) and hobbing cutter (3), the ACME set its nut and screw.
    ''' </summary>
    Public Enum enumPartType
        let_PartType_External_Splined_Shaft = 0
        let_PartType_Spur_Gear = 1
        let_PartType_Worm_Gear = 1
        let_PartType_Worm = 2
        let_Parttype_Hobbing_Cutter = 3
        Nut = 4
        Screw = 5
    End Enum

    ''' <summary>
    ''' The part's origin (its centre work point), the partner of dimensions measured from the origin.
    ''' </summary>
    Public Function GetOrigin(ByVal objPart As Object) As Object
        Return objPart.ComponentDefinition.WorkPoints.Item(1)
    End Function

    ''' <summary>
    ''' Counts the nested saves in m_SaveState and tells the caller whether a sketch is open for
    ''' editing (blnKeepOpen), so the caller keeps it open.
    ''' </summary>
    Public Sub SaveStates(ByVal objCad As Object, ByVal objCadPart As Object, ByRef blnKeepOpen As Boolean)
        If objCad Is Nothing Then Exit Sub
        m_SaveState = m_SaveState + 1
        blnKeepOpen = TypeOf objCad.ActiveEditObject Is PlanarSketch
    End Sub

    ''' <summary>
    ''' Ends one SaveStates; when no save is left open the part is updated so its changed sketches,
    ''' dimensions and features take effect.
    ''' </summary>
    Public Sub RestoreStates(ByVal objCad As Object, ByVal objCadPart As Object)
        If m_SaveState > 0 Then m_SaveState = m_SaveState - 1
        If m_SaveState = 0 And objCadPart IsNot Nothing Then objCadPart.Update()
    End Sub

#Region "Dimensions"
    ''' <summary>
    ''' The sketch point a dimension or constraint is measured at: the point itself, a circle's or
    ''' arc's centre, a line's or spline's start; the origin work point is projected into the sketch.
    ''' </summary>
    Private Function ciDimensionPoint(ByVal objSketch As Object, ByVal objEntity As Object) As Object
        If TypeOf objEntity Is SketchPoint Then Return objEntity
        If TypeOf objEntity Is WorkPoint Then Return objSketch.AddByProjectingEntity(objEntity)
        If TypeOf objEntity Is SketchCircle Or TypeOf objEntity Is SketchArc Then Return objEntity.CenterSketchPoint
        Return objEntity.StartSketchPoint
    End Function

    ''' <summary>
    ''' Names the dimension's parameter; a name Inventor refuses keeps the default name.
    ''' </summary>
    Private Sub ciNameDimension(ByVal objDim As Object, ByVal strName As String)
        Try
            If objDim IsNot Nothing And strName <> "" Then objDim.Parameter.Name = strName
        Catch ex As Exception
        End Try
    End Sub

    Private Function ciTextPoint(ByVal X As Double, ByVal Y As Double) As Object
        Dim objCAD As Inventor.Application = GetCAD()
        Return objCAD.TransientGeometry.CreatePoint2d(X, Y)
    End Function

    Private Sub ciAddDiameterDimension(ByVal objPart As Object, ByVal objSketch As Object, ByVal objEntity As Object, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal strName As String)
        If objEntity Is Nothing Then Exit Sub
        ciNameDimension(objSketch.DimensionConstraints.AddDiameter(objEntity, ciTextPoint(X, Y)), strName)
    End Sub

    Private Sub ciAddFreeLengthHorizontalDimension(ByVal objPart As Object, ByVal objSketch As Object, ByVal objEntity As Object, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal strName As String)
        If objEntity Is Nothing Then Exit Sub
        ciNameDimension(objSketch.DimensionConstraints.AddTwoPointDistance(objEntity.StartSketchPoint, objEntity.EndSketchPoint, DimensionOrientationEnum.kHorizontalDim, ciTextPoint(X, Y)), strName)
    End Sub

    Private Sub ciAddFreeLengthVerticalDimension(ByVal objPart As Object, ByVal objSketch As Object, ByVal objEntity As Object, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal strName As String)
        If objEntity Is Nothing Then Exit Sub
        ciNameDimension(objSketch.DimensionConstraints.AddTwoPointDistance(objEntity.StartSketchPoint, objEntity.EndSketchPoint, DimensionOrientationEnum.kVerticalDim, ciTextPoint(X, Y)), strName)
    End Sub

    ''' <summary>
    ''' Horizontal distance from the partner (the origin when blnPartnerIsEntity is False) to the entity.
    ''' </summary>
    Private Sub ciAddHorizontalDimension(ByVal objPart As Object, ByVal objSketch As Object, ByVal objEntity As Object, ByVal objPartner As Object, ByVal blnPartnerIsEntity As Boolean, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal strName As String)
        If objEntity Is Nothing Or objPartner Is Nothing Then Exit Sub
        ciNameDimension(objSketch.DimensionConstraints.AddTwoPointDistance(ciDimensionPoint(objSketch, objPartner), ciDimensionPoint(objSketch, objEntity), DimensionOrientationEnum.kHorizontalDim, ciTextPoint(X, Y)), strName)
    End Sub

    Private Sub ciAddVerticalDimension(ByVal objPart As Object, ByVal objSketch As Object, ByVal objEntity As Object, ByVal objPartner As Object, ByVal blnPartnerIsEntity As Boolean, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal strName As String)
        If objEntity Is Nothing Or objPartner Is Nothing Then Exit Sub
        ciNameDimension(objSketch.DimensionConstraints.AddTwoPointDistance(ciDimensionPoint(objSketch, objPartner), ciDimensionPoint(objSketch, objEntity), DimensionOrientationEnum.kVerticalDim, ciTextPoint(X, Y)), strName)
    End Sub

    ''' <summary>
    ''' A dimension at the entity line's own angle: the angle to a partner line that is not parallel to it, otherwise the
    ''' offset, measured square to the line, from the parallel partner line or the partner point (or the origin). Any
    ''' other entity takes the aligned distance from the partner.
    ''' </summary>
    Private Sub ciAddDimensionAtAngle(ByVal objPart As Object, ByVal objSketch As Object, ByVal objEntity As Object, ByVal objPartner As Object, ByVal blnPartnerIsEntity As Boolean, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal strName As String)
        If objEntity Is Nothing Or objPartner Is Nothing Then Exit Sub
        If TypeOf objEntity Is SketchLine And TypeOf objPartner Is SketchLine AndAlso Not ciParallel(objEntity, objPartner) Then
            ciNameDimension(objSketch.DimensionConstraints.AddTwoLineAngle(objEntity, objPartner, ciTextPoint(X, Y)), strName)
        ElseIf TypeOf objEntity Is SketchLine Then
            ciNameDimension(objSketch.DimensionConstraints.AddOffset(objEntity, If(TypeOf objPartner Is SketchLine, objPartner, ciDimensionPoint(objSketch, objPartner)), ciTextPoint(X, Y), False), strName)
        Else
            ciNameDimension(objSketch.DimensionConstraints.AddTwoPointDistance(ciDimensionPoint(objSketch, objPartner), ciDimensionPoint(objSketch, objEntity), DimensionOrientationEnum.kAlignedDim, ciTextPoint(X, Y)), strName)
        End If
    End Sub

    Private Function ciParallel(ByVal objLine1 As Object, ByVal objLine2 As Object) As Boolean
        Dim s1 As Point2d = objLine1.StartSketchPoint.Geometry, e1 As Point2d = objLine1.EndSketchPoint.Geometry
        Dim s2 As Point2d = objLine2.StartSketchPoint.Geometry, e2 As Point2d = objLine2.EndSketchPoint.Geometry
        Return Math.Abs((e1.X - s1.X) * (e2.Y - s2.Y) - (e1.Y - s1.Y) * (e2.X - s2.X)) < 0.000001 * objLine1.Length * objLine2.Length
    End Function

    Private Sub ciAddDimensionTwoLineAngle(ByVal objPart As Object, ByVal objSketch As Object, ByVal objEntity As Object, ByVal objPartner As Object, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal strName As String)
        If objEntity Is Nothing Or objPartner Is Nothing Then Exit Sub
        ciNameDimension(objSketch.DimensionConstraints.AddTwoLineAngle(objEntity, objPartner, ciTextPoint(X, Y)), strName)
    End Sub
#End Region

#Region "Constraints"
    Private Sub ConstraintEqualCI(ByVal objPart As Object, ByVal objSketchAI As Object, ByVal objEntity1 As Object, ByVal objEntity2 As Object)
        If objEntity1 Is Nothing Or objEntity2 Is Nothing Then Exit Sub
        If TypeOf objEntity1 Is SketchLine Then
            objSketchAI.GeometricConstraints.AddEqualLength(objEntity1, objEntity2)
        Else
            objSketchAI.GeometricConstraints.AddEqualRadius(objEntity1, objEntity2)
        End If
    End Sub

    Private Sub ConstraintParallelCI(ByVal objPart As Object, ByVal objSketchAI As Object, ByVal objEntity1 As Object, ByVal objEntity2 As Object)
        If objEntity1 Is Nothing Or objEntity2 Is Nothing Then Exit Sub
        objSketchAI.GeometricConstraints.AddParallel(objEntity1, objEntity2)
    End Sub

    Private Sub ConstraintTangentCI(ByVal objPart As Object, ByVal objSketchAI As Object, ByVal objEntity1 As Object, ByVal objEntity2 As Object)
        If objEntity1 Is Nothing Or objEntity2 Is Nothing Then Exit Sub
        objSketchAI.GeometricConstraints.AddTangent(objEntity1, objEntity2)
    End Sub

    Private Sub ConstraintColinearCI(ByVal objPart As Object, ByVal objSketchAI As Object, ByVal objEntity1 As Object, ByVal objEntity2 As Object)
        If objEntity1 Is Nothing Or objEntity2 Is Nothing Then Exit Sub
        objSketchAI.GeometricConstraints.AddCollinear(objEntity1, objEntity2)
    End Sub

    Private Sub ConstraintPerpendicularCI(ByVal objPart As Object, ByVal objSketchAI As Object, ByVal objEntity1 As Object, ByVal objEntity2 As Object)
        If objEntity1 Is Nothing Or objEntity2 Is Nothing Then Exit Sub
        objSketchAI.GeometricConstraints.AddPerpendicular(objEntity1, objEntity2)
    End Sub

    ''' <summary>
    ''' The first entity's point sits at the middle of the second.
    ''' </summary>
    Private Sub ConstraintMiddleCI(ByVal objPart As Object, ByVal objSketchAI As Object, ByVal objEntity1 As Object, ByVal objEntity2 As Object)
        If objEntity1 Is Nothing Or objEntity2 Is Nothing Then Exit Sub
        objSketchAI.GeometricConstraints.AddMidpoint(ciDimensionPoint(objSketchAI, objEntity1), objEntity2)
    End Sub

    ''' <summary>
    ''' The first entity's point lies on the second entity.
    ''' </summary>
    Private Sub ConstraintPierceCI(ByVal objPart As Object, ByVal objSketchAI As Object, ByVal objEntity1 As Object, ByVal objEntity2 As Object)
        If objEntity1 Is Nothing Or objEntity2 Is Nothing Then Exit Sub
        objSketchAI.GeometricConstraints.AddCoincident(ciDimensionPoint(objSketchAI, objEntity1), objEntity2)
    End Sub

    ''' <summary>
    ''' Concentric with a partner circle or arc; with the origin as partner (blnPartnerIsEntity False)
    ''' the centre is put on the projected origin.
    ''' </summary>
    Private Sub ConstraintConcentricCI(ByVal objPart As Object, ByVal objSketchAI As Object, ByVal objEntity As Object, ByVal objPartner As Object, ByVal blnPartnerIsEntity As Boolean)
        If objEntity Is Nothing Or objPartner Is Nothing Then Exit Sub
        If blnPartnerIsEntity Then
            objSketchAI.GeometricConstraints.AddConcentric(objEntity, objPartner)
        Else
            objSketchAI.GeometricConstraints.AddCoincident(ciDimensionPoint(objSketchAI, objPartner), objEntity.CenterSketchPoint)
        End If
    End Sub
#End Region

#Region "Worm wheel cavity cut"
    ''' <summary>
    ''' The occurrence named strName ("name", "name:1" or "name@assembly") in the assembly, or Nothing.
    ''' </summary>
    Private Function GetCadOccurrence(ByVal objAssy As Object, ByVal strName As String) As Object
        If objAssy Is Nothing Then Return Nothing
        Dim strBase As String = Split(strName, "@")(0)
        For Each objOcc As Object In objAssy.ComponentDefinition.Occurrences
            If objOcc.Name = strBase Or objOcc.Name Like strBase & ":*" Then Return objOcc
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Frees the occurrence so it can be positioned.
    ''' </summary>
    Public Function UnfixPartCad(ByVal objAssy As Object, ByVal strName As String) As Boolean
        Dim objOcc As Object = GetCadOccurrence(objAssy, strName)
        If objOcc Is Nothing Then Return False
        objOcc.Grounded = False
        Return True
    End Function

    ''' <summary>
    ''' Holds the occurrence strName on strTarget ("-1@..." is the assembly itself) with no offset or
    ''' alignment (intMateType 0): it is put back at the assembly origin and held there.
    ''' </summary>
    Public Function AddCadNoneMate(ByVal objAssy As Object, ByVal intMateType As Short, ByVal strName As String, ByVal strTarget As String) As Boolean
        Dim objOcc As Object = GetCadOccurrence(objAssy, strName)
        If objOcc Is Nothing Then Return False
        Dim objCAD As Inventor.Application = GetCAD()
        Dim objTarget As Object = Nothing
        If Not strTarget.StartsWith("-1@") Then
            objTarget = GetCadOccurrence(objAssy, strTarget)
            If objTarget Is Nothing Then Return False
        End If
        If objTarget Is Nothing Then
            objOcc.Transformation = objCAD.TransientGeometry.CreateMatrix
        Else
            objOcc.Transformation = objTarget.Transformation
        End If
        objOcc.Grounded = True
        Return True
    End Function

    ''' <summary>
    ''' Moves the cutter through its cutting positions about the wheel: at the centre distance it is
    ''' fed dblDepth along its axis in intPrecision steps while the wheel rolls with it (the cutter's
    ''' orbit about the wheel axis is the feed over the cutting radius). Each step places the cutter
    ''' occurrence where its solid is to be taken from the wheel; no Boolean cut is made here.
    ''' Returns the number of positions, 0 when a part is missing.
    ''' </summary>
    Public Function CavityCutTheWheelRev1(ByVal objAssy As Object, ByVal dblCenterDistance As Double, ByVal dblDiameter As Double, ByVal intPrecision As Short, ByVal dblDepth As Double,
                                          ByVal strWheel As String, ByVal strCutter As String, ByVal intTeeth As Integer, ByVal intThreads As Integer, ByVal dblTweak As Double,
                                          ByVal enmDirection As WormGearSet.Direction) As Integer
        Dim objWheel As Object = GetCadOccurrence(objAssy, strWheel)
        Dim objCutter As Object = GetCadOccurrence(objAssy, strCutter)
        If objWheel Is Nothing Or objCutter Is Nothing Or intPrecision < 1 Or dblDiameter <= 0 Then
            MessageBox.Show("The wheel or the cutter is not in the assembly; the wheel was not cut.", "NorlaTo", MessageBoxButtons.OK)
            Return 0
        End If
        Dim objCAD As Inventor.Application = GetCAD()
        Dim objTG As Inventor.TransientGeometry = objCAD.TransientGeometry
        Dim shtHand As Short = If(enmDirection = WormGearSet.Direction.Right_Hand, 1, -1)
        Dim intK As Integer
        For intK = 0 To intPrecision
            ' The feed runs from -dblDepth/2 to +dblDepth/2 along the cutter axis; the wheel turns by
            ' the feed over its radius, the cutter orbits it by the same angle the other way.
            Dim dblFeed As Double = -dblDepth / 2 + dblDepth * intK / intPrecision
            Dim dblAngle As Double = -shtHand * dblFeed / (dblDiameter / 2)
            Dim objMatrix As Inventor.Matrix = objTG.CreateMatrix
            objMatrix.SetToRotation(dblAngle, objTG.CreateVector(0, 1, 0), objTG.CreatePoint(0, 0, 0))
            objMatrix.SetTranslation(objTG.CreateVector(dblCenterDistance * Math.Cos(dblAngle) + dblFeed * Math.Sin(dblAngle), 0, -dblCenterDistance * Math.Sin(dblAngle) + dblFeed * Math.Cos(dblAngle)), False)
            objCutter.Transformation = objMatrix
        Next
        Return intPrecision + 1
    End Function
#End Region

End Module
