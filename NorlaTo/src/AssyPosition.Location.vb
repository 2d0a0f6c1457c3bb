' Works out where an assembly position sits in X, Y and Z. Each coordinate comes from the parent
' position's coordinates, the mate type and the kinds of component on both sides of the mate. Gear
' and belt mates are placed in polar form: a center distance is turned through the mate angle and
' added to the parent's point, so the coordinate getters recurse up the parent chain. The X and Y
' setters run the other way: for gear and belt mates they take an offset from the parent and turn
' it back into a center distance (and, for belts, a mate angle), while other mates store the value
' in the backing field. The delta properties convert between absolute and parent-relative values,
' and the grid-facing mate angle and mate type properties feed the same state.
Imports System.Math
Imports System.Xml.Serialization
Imports System.Drawing.Design
Imports System.ComponentModel
Imports NorlaTo.OrderedPropertyGrid
Imports NorlaTo.Spur
Partial Public Class AssyPosition

#Region "Properties"
#End Region
#Region "Physical Side Locations"
    ''' <summary>
    ''' Absolute X of this position. With a parent component the getter derives X from the parent
    ''' and the mate. The backing field is returned only when the position is locked, has no parent
    ''' component, or falls into a mate and component combination that has no rule of its own.
    ''' </summary>
    <Browsable(False)>
    Public Property dblX() As Double
        Get
            ' A locked position ignores its parent and mate and reports the stored X, before any
            ' gear-type check is made.
            If blnXYLocked = True Then
                Return m_dblX
            End If
            ' Any ring, sun or planet-carrier role pins the part to X = 0, whatever its parent or
            ' stored value, so these planetary members share the origin axis.
            If GearType = GearType.Ring_Gear_Driver Or _
           GearType = GearType.Ring_Gear_Fixed Or _
            GearType = GearType.Ring_Gear_Follower Or _
            GearType = GearType.Planet_Carrier_Driver Or _
            GearType = GearType.Sun_Driver Or _
            GearType = GearType.Sun_Fixed Or _
            GearType = GearType.Sun_Follower Or _
            GearType = GearType.Planet_Carrier_Follower Then
                Return 0
            End If
            ' Without a component of its own there is no geometry to place, so X falls back to 0
            ' rather than to the stored field.
            Dim objChildComponent = objComponent
            If objChildComponent Is Nothing Then Return 0
            ' The null-conditional gives Nothing when there is no parent position, which sends
            ' control to the stored-field branch at the end.
            Dim objParantCompoent = Me.objParentAssyPosition?.objComponent
            If objParantCompoent IsNot Nothing Then
                If TypeOf objParantCompoent Is Spur Then
                    If Me.intMateType = MateType.Gear Then
                        If TypeOf objChildComponent Is Spur Then
                            ' A rack meshing with a rack has no center distance to project, so X
                            ' is 0.
                            If objParantCompoent.External_Internal_Rack = ExternalInternalRack.Rack And objChildComponent.External_Internal_Rack = ExternalInternalRack.Rack Then
                                Return 0
                            ElseIf objChildComponent.External_Internal_Rack = ExternalInternalRack.Rack Then
                                ' Rack child: the polar offset is shifted along the tangent by the
                                ' tooth offset times the circular pitch. At mate angle 0 the sine
                                ' term vanishes and X is center distance plus parent X. At 90
                                ' degrees the cosine vanishes and X becomes parent X minus offset
                                ' times pitch.
                                Return Me.dblCenterDistanceActual * Cos(sngMateAngle * (PI / 180)) + Me.objParentAssyPosition.dblX - intRackTeethOffset * objChildComponent.dblCirclePitch * Sin(sngMateAngle * (PI / 180))
                            ElseIf objParantCompoent.External_Internal_Rack = ExternalInternalRack.Rack Then
                                ' Rack parent: the direction comes from the parent's own mate
                                ' angle turned by 180 degrees, not from this part's angle, so the
                                ' pinion is set back along the line on which the rack itself was
                                ' mated.
                                Return (Me.dblCenterDistanceActual) * Cos((Me.objParentAssyPosition.sngMateAngle + 180.0F) * (PI / 180)) + Me.objParentAssyPosition.dblX
                            ElseIf objParantCompoent.External_Internal_Rack = ExternalInternalRack.Face Then
                                ' This offset is rescaled by this part's inch over the parent's
                                ' inch and added to the parent's X; with parent inch 1 and child
                                ' inch 2, the offset doubles.
                                Return (objParantCompoent.dblpitchdiameter / 2 + objParantCompoent.dblfacewidth / 2) / objParantCompoent.inch * objChildComponent.inch + Me.objParentAssyPosition.dblX
                            Else
                                ' Ordinary gear pair: the polar offset is divided by this part's
                                ' inch and the parent's X by the parent's inch, then the sum is
                                ' multiplied by this part's inch, so only the parent's X is
                                ' rescaled. Example: distance 10, angle 0, child inch 1, parent X
                                ' 4, parent inch 2 gives (10 + 2) × 1 = 12.
                                Dim dblRatio As Double = (Me.dblCenterDistanceActual * Cos(sngMateAngle * (PI / 180)) / objChildComponent.inch + Me.objParentAssyPosition.dblX / objParantCompoent.inch)
                                Return dblRatio * objChildComponent.inch
                            End If
                        End If
                    ElseIf Me.intMateType = MateType.Shaft Then
                        ' A shaft mate keeps the part coaxial with its parent, so X is the
                        ' parent's X.
                        Return Me.objParentAssyPosition.dblX
                    Else
                        Return Me.objParentAssyPosition.dblX
                    End If
                    ' Reached when a gear mate's own component is not a Spur; such a part takes
                    ' the parent's X.
                    Return Me.objParentAssyPosition.dblX
                ElseIf TypeOf objParantCompoent Is Bevel Then
                    ' On a bevel parent, shaft and gear mates both share the parent's X; other
                    ' mate types use the stored value.
                    If Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblX
                    ElseIf Me.intMateType = MateType.Gear Then
                        Return Me.objParentAssyPosition.dblX
                    Else
                        Return m_dblX
                    End If
                ElseIf TypeOf objParantCompoent Is Sprocket Then
                    ' Chain mate: X is the chain center distance projected through the mate angle
                    ' from the parent. Changing the angle or the distance therefore moves the
                    ' sprocket on a circle around the parent.
                    If Me.intMateType = MateType.Belt_or_Chain Then
                        Return Me.dblCenterDistanceChain * Cos(sngMateAngle * (PI / 180)) + Me.objParentAssyPosition.dblX
                    ElseIf Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblX
                    Else
                        Return m_dblX
                    End If
                ElseIf TypeOf objParantCompoent Is BeltPulley Then
                    If Me.intMateType = MateType.Belt_or_Chain Then
                        ' Same polar placement as the chain case, using the V-belt center
                        ' distance.
                        Return Me.dblCenterDistanceVeeBelt * Cos(sngMateAngle * (PI / 180)) + Me.objParentAssyPosition.dblX
                    ElseIf Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblX
                    Else
                        Return m_dblX
                    End If
                ElseIf TypeOf objParantCompoent Is GearBelt Then
                    If Me.intMateType = MateType.Belt_or_Chain Then
                        ' Same polar placement, using the gear-belt center distance.
                        Return Me.dblCenterDistanceGearBelt * Cos(sngMateAngle * (PI / 180)) + Me.objParentAssyPosition.dblX
                    ElseIf Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblX
                    Else
                        Return m_dblX
                    End If
                ElseIf TypeOf Me.objComponent Is SplineInternal Then
                    If Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblX
                    Else
                        Return m_dblX
                    End If
                ElseIf TypeOf Me.objComponent Is SplineExternal Then
                    If Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblX
                    Else
                        Return m_dblX
                    End If
                ElseIf TypeOf objParantCompoent Is WormGearSet Then
                    ' Every mate on a worm-set parent keeps the parent's X; the worm-set offset is
                    ' applied in Y only.
                    Return Me.objParentAssyPosition.dblX
                Else
                    Return m_dblX
                End If
            Else
                ' With no parent component, the stored field is the absolute X.
                Return m_dblX
            End If
        End Get
        Set(value As Double)
            ' For a belt or chain mate the value is read as an offset from the parent, since the
            ' delta setter passes it through unchanged. Together with the current Y offset it
            ' becomes a center distance and mate angle; the X coordinate itself is not stored.
            If Me.intMateType = MateType.Belt_or_Chain Then
                Dim dblX As Double = value
                Dim dblY As Double = dblYdelta
                Dim sngAngleAdjustment As Single = 0
                ' The quadrant adjustment spreads the arctangent over 0 to 360 degrees. x=-3, y=4
                ' gives atan(-4/3) = -53.13 + 180 = 126.87. x=3, y=-4 gives -53.13 + 360 = 306.87.
                ' x>0 with y>=0 needs no adjustment.
                If dblX < 0 And dblY >= 0 Then
                    sngAngleAdjustment = 180
                ElseIf dblX < 0 And dblY < 0 Then
                    sngAngleAdjustment = 180
                ElseIf dblX > 0 And dblY < 0 Then
                    sngAngleAdjustment = 360
                End If
                ' Only the distance that matches this part's component type is updated; other
                ' component types keep every distance but still get a new angle.
                If TypeOf Me.objComponent Is Sprocket Then
                    Me.dblCenterDistanceChain = Sqrt(dblX ^ 2 + dblY ^ 2)
                ElseIf TypeOf Me.objComponent Is BeltPulley Then
                    Me.dblCenterDistanceVeeBelt = Sqrt(dblX ^ 2 + dblY ^ 2)
                ElseIf TypeOf Me.objComponent Is GearBelt Then
                    Me.dblCenterDistanceGearBelt = Sqrt(dblX ^ 2 + dblY ^ 2)
                End If
                ' A zero X offset would divide by zero, so the angle is set straight to 90 or 270
                ' by the sign of Y, or to 0 when both offsets are zero.
                If value <> 0 Then
                    Me.sngMateAngle = ATan(dblY / dblX) / (PI / 180) + sngAngleAdjustment
                ElseIf dblY > 0 Then
                    sngMateAngle = 90
                ElseIf dblY < 0 Then
                    sngMateAngle = 270
                Else
                    sngMateAngle = 0
                End If
            ElseIf Me.intMateType = MateType.Gear Then
                ' For a gear mate only a Spur's center distance is recomputed from the two
                ' offsets; the mate angle is kept, so the part may not land exactly on the
                ' requested X.
                Dim dblY = Me.dblYdelta
                If TypeOf Me.objComponent Is Spur Then
                    Me.dblCenterDistanceSpur = Sqrt(value ^ 2 + dblY ^ 2)
                End If
            Else
                ' Other mates store the value, which the getter returns only where it falls back
                ' to the field.
                m_dblX = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' X relative to the parent position, or the absolute X when there is no parent.
    ''' </summary>
    <Browsable(False)>
    Public Property dblXdelta() As Double
        Get
            If Me.objParentAssyPosition IsNot Nothing Then
                Return Me.dblX - Me.objParentAssyPosition.dblX
            Else
                Return dblX
            End If
        End Get
        Set(value As Double)
            ' For belt and gear mates the X setter itself expects a parent-relative offset, so the
            ' value passes straight through. Other mates with a parent are made absolute by adding
            ' the parent's X.
            If Me.intMateType <> MateType.Belt_or_Chain And Me.intMateType <> MateType.Gear And Me.objParentAssyPosition IsNot Nothing Then
                dblX = value + Me.objParentAssyPosition.dblX
            Else
                dblX = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Absolute Y, built on the same rules as X with sine in place of cosine. It adds a worm-set
    ''' placement and a rack tooth offset for a part without a parent.
    ''' </summary>
    <Browsable(False)>
    Public Property dblY() As Double
        Get
            ' A locked position reports the stored Y, skipping all derived placement.
            If blnXYLocked = True Then
                Return m_dblY
            End If
            ' Planetary roles sit at Y = 0, matching the X rule.
            If GearType = GearType.Ring_Gear_Driver Or _
            GearType = GearType.Ring_Gear_Fixed Or _
             GearType = GearType.Ring_Gear_Follower Or _
             GearType = GearType.Planet_Carrier_Driver Or _
             GearType = GearType.Sun_Driver Or _
             GearType = GearType.Sun_Fixed Or _
             GearType = GearType.Sun_Follower Or _
             GearType = GearType.Planet_Carrier_Follower Then
                Return 0
            End If
            Dim objChildComponent = Me.objComponent
            If objChildComponent Is Nothing Then Return 0
            Dim objParantCompoent = Me.objParentAssyPosition?.objComponent
            If objParantCompoent IsNot Nothing Then
                If TypeOf objParantCompoent Is Spur Then
                    If Me.intMateType = MateType.Gear Then
                        If objParantCompoent.External_Internal_Rack = ExternalInternalRack.Rack And objChildComponent.External_Internal_Rack = ExternalInternalRack.Rack Then
                            Return 0
                        ElseIf objChildComponent.External_Internal_Rack = ExternalInternalRack.Rack Then
                            ' Rack child: the tangential shift adds offset times pitch times
                            ' cosine. This pairs with the subtracted sine term in X, so the shift
                            ' runs perpendicular to the center line.
                            Return Me.dblCenterDistanceActual * Sin(sngMateAngle * (PI / 180)) + Me.objParentAssyPosition.dblY + intRackTeethOffset * objChildComponent.dblCirclePitch * Cos(sngMateAngle * (PI / 180))
                        ElseIf objParantCompoent.External_Internal_Rack = ExternalInternalRack.Rack And objChildComponent.External_Internal_Rack = ExternalInternalRack.External Then
                            ' This branch and the next return the same value; this one catches an
                            ' External child and the next any other non-rack child.
                            Return (Me.dblCenterDistanceActual) * Sin((Me.objParentAssyPosition.sngMateAngle + 180.0F) * (PI / 180)) + Me.objParentAssyPosition.dblY
                        ElseIf objParantCompoent.External_Internal_Rack = ExternalInternalRack.Rack Then
                            Return (Me.dblCenterDistanceActual) * Sin((Me.objParentAssyPosition.sngMateAngle + 180.0F) * (PI / 180)) + Me.objParentAssyPosition.dblY
                        ElseIf objParantCompoent.External_Internal_Rack = ExternalInternalRack.Face Then
                            ' This is the parent's Y.
                            Return Me.objParentAssyPosition.dblY 'For finsie face gear dblY is always zero relative to parent
                        Else
                            ' Same inch rescaling as X: only the parent's Y is converted from the
                            ' parent's inch to this part's inch.
                            Dim dblRatio As Double = (Me.dblCenterDistanceActual * Sin(sngMateAngle * (PI / 180)) / objChildComponent.inch + Me.objParentAssyPosition.dblY / objParantCompoent.inch)
                            Return dblRatio * objChildComponent.inch
                        End If
                    ElseIf Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblY
                    Else
                        Return Me.objParentAssyPosition.dblY
                    End If
                ElseIf TypeOf objParantCompoent Is Bevel Then
                    If Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblY
                    ElseIf Me.intMateType = MateType.Gear Then
                        Return Me.objParentAssyPosition.dblY
                    Else
                        Return m_dblY
                    End If
                ElseIf TypeOf objParantCompoent Is Sprocket Then
                    If Me.intMateType = MateType.Belt_or_Chain Then
                        Return Me.dblCenterDistanceChain * Sin(sngMateAngle * (PI / 180)) + Me.objParentAssyPosition.dblY
                    ElseIf Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblY
                    Else
                        Return m_dblY
                    End If
                ElseIf TypeOf objParantCompoent Is GearBelt Then
                    If Me.intMateType = MateType.Belt_or_Chain Then
                        Return Me.dblCenterDistanceGearBelt * Sin(sngMateAngle * (PI / 180)) + Me.objParentAssyPosition.dblY
                    ElseIf Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblY
                    Else
                        Return m_dblY
                    End If
                ElseIf TypeOf objParantCompoent Is BeltPulley Then
                    If Me.intMateType = MateType.Belt_or_Chain Then
                        Return Me.dblCenterDistanceVeeBelt * Sin(sngMateAngle * (PI / 180)) + Me.objParentAssyPosition.dblY
                    ElseIf Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblY
                    Else
                        Return m_dblY
                    End If
                ElseIf TypeOf Me.objComponent Is SplineInternal Then
                    If Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblY
                    Else
                        Return m_dblY
                    End If
                ElseIf TypeOf Me.objComponent Is SplineExternal Then
                    If Me.intMateType = MateType.Shaft Then
                        Return Me.objParentAssyPosition.dblY
                    Else
                        Return m_dblY
                    End If
                ElseIf TypeOf objParantCompoent Is WormGearSet Then
                    Dim objWorm As WormGearSet = CType(objParantCompoent, WormGearSet)
                    If TypeOf objChildComponent Is Spur Then
                        Dim objBevel As Spur = CType(objChildComponent, Spur)
                        ' The Spur sits below the worm by half the sum of the worm pitch diameter
                        ' (rescaled to the Spur's inch) and the Spur pitch diameter, less the
                        ' addendum modification. Worm diameter 2 at inch 1, Spur inch 1, Spur
                        ' diameter 6 and modification 0 place it 4 below the parent's Y.
                        Return Me.objParentAssyPosition.dblY - ((objWorm.dblWormPitchDiameter / objWorm.Inch) * objBevel.Inch + objBevel.dblPitchDiameter) / 2 - objChildComponent.dblAddendumModification
                    Else
                        Return Me.objParentAssyPosition.dblY
                    End If
                Else
                    Return m_dblY
                End If
            Else
                ' Without a parent, a rack Spur's Y is moved by its tooth offset times circular
                ' pitch; offset 2 and pitch 3.1416 add 6.2832 to the stored Y.
                If TypeOf objChildComponent Is Spur Then
                    If objChildComponent.External_Internal_Rack = ExternalInternalRack.Rack Then
                        Return m_dblY + intRackTeethOffset * objChildComponent.dblCirclePitch
                    Else
                        Return m_dblY
                    End If
                Else
                    Return m_dblY
                End If
            End If
        End Get
        Set(value As Double)
            ' Mirrors the X setter with the roles swapped: the value is the Y offset, and X comes
            ' from the current parent-relative X.
            If Me.intMateType = MateType.Belt_or_Chain Then
                ' This uses the X offset from the parent, as the gear branch below does.
                Dim dblX = Me.dblXdelta
                Dim dblY As Double = value
                Dim sngAngleAdjustment As Single = 0
                If dblX < 0 And dblY >= 0 Then
                    sngAngleAdjustment = 180
                ElseIf dblX < 0 And dblY < 0 Then
                    sngAngleAdjustment = 180
                ElseIf dblX > 0 And dblY < 0 Then
                    sngAngleAdjustment = 360
                End If
                If TypeOf Me.objComponent Is Sprocket Then
                    Me.dblCenterDistanceChain = Sqrt(value ^ 2 + dblX ^ 2)
                ElseIf TypeOf Me.objComponent Is BeltPulley Then
                    Me.dblCenterDistanceVeeBelt = Sqrt(value ^ 2 + dblX ^ 2)
                ElseIf TypeOf Me.objComponent Is GearBelt Then
                    Me.dblCenterDistanceGearBelt = Sqrt(value ^ 2 + dblX ^ 2)
                End If
                ' The zero test is on the X offset here, because that is the divisor in the
                ' arctangent.
                If dblX <> 0 Then
                    Me.sngMateAngle = ATan(dblY / dblX) / (PI / 180) + sngAngleAdjustment
                ElseIf dblY > 0 Then
                    sngMateAngle = 90
                ElseIf dblY < 0 Then
                    sngMateAngle = 270
                Else
                    sngMateAngle = 0
                End If
            ElseIf intMateType = MateType.Gear Then
                ' For a gear mate only a Spur's center distance is rebuilt from the new Y offset
                ' and the current X offset; the angle is left unchanged.
                Dim dblX = Me.dblXdelta
                If TypeOf Me.objComponent Is Spur Then
                    Me.dblCenterDistanceSpur = Math.Sqrt((value ^ 2) + (dblX ^ 2))
                End If
            Else
                ' Other mates store the value directly.
                m_dblY = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' object Y location wrt to Parent Object
    ''' the absolute Y location should be set prior to relative X and Y
    ''' </summary>
    <Browsable(False)>
    Public Property dblYdelta() As Double
        Get
            ' Relative Y is the absolute Y minus the parent's; without a parent it equals the
            ' absolute Y.
            If Me.objParentAssyPosition IsNot Nothing Then
                Return Me.dblY - Me.objParentAssyPosition.dblY
            Else
                Return dblY
            End If
        End Get
        Set(value As Double)
            ' Belt and gear mates already take an offset in the Y setter, so only other mates with
            ' a parent have the parent's Y added.
            If Me.intMateType <> MateType.Belt_or_Chain And Me.intMateType <> MateType.Gear And Me.objParentAssyPosition IsNot Nothing Then
                dblY = value + Me.objParentAssyPosition.dblY
            Else
                dblY = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Z is stacked along the axis. Joined parts are offset from the parent by the sum of both
    ''' mid-planes, and other mates treat the stored field as an offset from the parent's Z.
    ''' </summary>
    <Browsable(False)>
    Public Property dblZ() As Double
        Get
            If Me.objParentAssyPosition IsNot Nothing Then
                ' Side 1 lies on the positive side: parent mid-plane 5 and child mid-plane 3 put
                ' the child 8 above the parent's Z, and side 2 puts it 8 below.
                If Me.intMateType = MateType.Joined_Part_Side_1 Then
                    Dim objParentComponent = Me.objParentAssyPosition.objComponent
                    Dim objChildComponent = Me.objComponent
                    If objChildComponent Is Nothing Then Return 0
                    Return Me.objParentAssyPosition.dblZ + objParentComponent.dblMidPlane + objChildComponent.dblMidPlane
                ElseIf Me.intMateType = MateType.Joined_Part_Side_2 Then
                    Dim objParentComponent = Me.objParentAssyPosition.objComponent
                    Dim objChildComponent = Me.objComponent
                    If objChildComponent Is Nothing Then Return 0
                    Return Me.objParentAssyPosition.dblZ - objParentComponent.dblMidPlane - objChildComponent.dblMidPlane
                Else
                    Dim objParantCompoent = Me.objParentAssyPosition?.objComponent
                    Dim objChildCompoent = Me.objComponent
                    If objChildCompoent Is Nothing Then Return 0
                    If TypeOf objParantCompoent Is Spur Then
                        If Me.intMateType = MateType.Gear Then
                            If objParantCompoent.External_Internal_Rack = ExternalInternalRack.Face Then
                                Dim objRack As Spur = objParantCompoent
                                ' A gear on a face gear is placed by its own pitch radius,
                                ' addendum modification and extension, added to the
                                ' parent's Z.
                                Return Me.objParentAssyPosition.dblZ + (objChildCompoent.dblpitchdiameter / 2 + objChildCompoent.dblAddendumModification) + Me.dblCenterDistanceExtension
                            End If
                        End If
                    End If
                    ' Except on a face gear, the stored field is added to the parent's Z. The
                    ' field therefore means an absolute Z only when there is no parent.
                    Return Me.objParentAssyPosition.dblZ + m_dblZ
                End If
            Else
                Return m_dblZ
            End If
        End Get
        Set(value As Double)
            ' Stores the raw value; when a parent exists, the getter adds the parent's Z to it.
            m_dblZ = value
        End Set
    End Property
    <Browsable(False)>
    Public Property dblZdelta() As Double
        Get
            ' Returns the field directly, without the parent's Z and without the joined or
            ' face-gear adjustments.
            Return m_dblZ
        End Get
        Set(value As Double)
            m_dblZ = value
        End Set
    End Property


    <Category("a Mating Component")>
    <PropertyOrder(102)>
    <Description("Mating Angle defines the angular position of the part relative to it's parent part. Specifing 90 degrees would put the component at 12:00 relative to the parent component.")>
    Public Property Mate_Angle() As String
        Get
            ' Shown in the grid with three decimals and a deg suffix, so 45 shows as 45.000deg.
            Return Format(sngMateAngle, "0.000deg")
        End Get
        Set(value As String)
            Dim dblValue As Double
            Dim bln As Boolean
            ' The parse helper reports success through the Boolean; a failed parse leaves the
            ' angle untouched.
            Default1.ExtractDegreeValue(value, dblValue, 4, bln)
            If bln = True Then
                ' Values at or beyond ±360 are dropped silently. Negative angles inside the range
                ' are kept as given, not wrapped.
                If dblValue < 360 And dblValue > -360 Then
                    ' Only a change visible at three decimals marks the object dirty. Entering
                    ' 45.0004 over 45 does not flag it, though the new value is still stored.
                    If Math.Round(m_sngMateAngle, 3) = Math.Round(dblValue, 3) Then
                    Else
                        Me.IsDirty = True
                    End If
                    m_sngMateAngle = dblValue
                End If
            End If
        End Set
    End Property

    <Category("a Mating Component")>
    <PropertyOrder(101)>
    <Description("Mate Type is the type of mate a component has to its parent component.  Each component can have only one parent while a component may have many child components.")>
    Public Property Mate_Type() As MateType
        Get
            ' Mate type picks the branch in each coordinate getter and tells the X and Y setters
            ' whether to update a center distance or the stored field.
            Return m_intMateType
        End Get
        Set(value As MateType)
            m_intMateType = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Raw angle in degrees used by the placement math and the belt and chain setters; unlike
    ''' Mate_Angle it sets no dirty flag and has no range check.
    ''' </summary>
    <Browsable(False)>
    Public Property sngMateAngle() As Single
        Get
            Return m_sngMateAngle
        End Get
        Set(value As Single)
            m_sngMateAngle = value
        End Set
    End Property

End Class
