' Works out how each assembly position is turned and angled relative to the position it mates
' with, and sizes meshing bevel gear pairs. Positions form a chain through strMate, which
' objParentAssyPosition resolves by name against the shared colAssyPositions collection.
' sngMateCompensateAngle walks that chain recursively, deriving this position's angle from the
' parent's through tooth ratios, pitch diameters and half-tooth offsets that depend on the mate
' kind and on whether gears are external, internal or racks. For bevel pairs the stored sum of
' pitch angles is the input: reading dblSumofPitchAngles or dblBevelShaftAngle, or calling
' SetBevelPair, runs SetBevelPairProperties, which writes pitch and face angles, addenda, tooth
' thickness and modification coefficients onto both Bevel components. The rest are direction flags
' exposed as +1/-1 multipliers.
Partial Public Class AssyPosition

#Region "Variables"

#End Region ' Variables

#Region "Properties and Shared Functions"

    ''' <summary>
    ''' The getter computes this position's angular offset in radians from its parent's offset,
    ''' recursing up the mate chain until a case such as a position with no mate returns its stored
    ''' value. Inside Get, assigning to the bare property name only sets the return value, while
    ''' Me.sngMateCompensateAngle = ... goes through the setter and caches into
    ''' m_sngMateCompensateAngle. The branches below therefore differ in whether they update the
    ''' stored field.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public Property sngMateCompensateAngle() As Single
        Get
            ' In planet mode, any gear type other than 0 or Follower keeps its stored angle
            ' instead of deriving it from the parent.
            If Default1.objAssemblyDraleLor.PlanetMode <> 0 And GearType <> 0 And Not GearType = Spur.GearType.Follower Then
                sngMateCompensateAngle = m_sngMateCompensateAngle
                Exit Property
            End If

            ' Empty, None or n/a mates have no parent to follow, so the stored value is returned;
            ' this is one place where the recursion up the chain stops.
            If strMate = "" Or strMate = "None" Or strMate = "n/a" Then
                sngMateCompensateAngle = m_sngMateCompensateAngle
                Exit Property
            End If

            Dim objComp = GetComponetFromAP(Me)
            Dim objAP = objParentAssyPosition
            ' objCompParent is declared Object, so the member calls on it in the belt branch are
            ' resolved at run time.
            Dim objCompParent As Object = objComponentParent

            If intMateType = MateType.Gear Then
                If TypeOf objCompParent Is Spur And TypeOf objComp Is Spur Then
                    Dim objParent = DirectCast(objCompParent, Spur)
                    Dim objSpur1 = DirectCast(objComp, Spur)
                    Dim intInst = intInstance
                    If intMateType = MateType.Gear Then
                        Dim sngMateCompensate As Single
                        Dim sngAddAngle As Single
                        Dim sngPitchAngle As Single

                        ' Child is a rack: its offset is its own mate angle in radians, minus half
                        ' a parent tooth pitch, minus the parent's offset. For a 20-tooth parent
                        ' the pitch term is pi/20 = 0.157 rad. Because the bare name is assigned,
                        ' the result is returned but not stored.
                        If objSpur1.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                            sngPitchAngle = Math.PI / objParent.intNumberOfTeeth
                            ' This converts degrees to radians.
                            ' For example, 90 deg gives 1.5708 rad.
                            sngMateCompensate = sngMateAngle * DegToRad
                            Dim sngRackWidth As Single
                            If IsEven(objParent.intNumberOfTeeth) Then
                                sngRackWidth = 0
                            Else
                                sngRackWidth = 0
                            End If

                            sngMateCompensateAngle = -objAP.sngMateCompensateAngle + sngMateCompensate + sngRackWidth - sngPitchAngle
                            Exit Property

                        ElseIf objParent.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                            ' Parent is a rack: half a child tooth pitch is added to the parent's
                            ' mate angle, and a term proportional to the parent's offset and
                            ' inverse to the child's tooth count is subtracted. The result is
                            ' returned without being stored.
                            sngMateCompensate = objAP.sngMateAngle * DegToRad
                            sngPitchAngle = Math.PI / objSpur1.intNumberOfTeeth

                            ' With 40 child teeth and a parent offset of 0.2 rad, this term is
                            ' 20/40 * 0.2 = 0.1 rad.
                            Dim sngBacklash As Single = 20 / objSpur1.intNumberOfTeeth * objAP.sngMateCompensateAngle


                            sngMateCompensateAngle = sngMateCompensate + sngPitchAngle - sngBacklash


                            Exit Property
                        Else
                            ' These two lines turn the mate angle in degrees into the arc it spans
                            ' on the parent pitch circle, with the Inch factors putting both
                            ' diameters in one unit, then into degrees of turn of the child. With
                            ' a 30 deg mate angle, parent pitch diameter 4 and child 2 in the same
                            ' unit, sngAddAngle becomes 60.
                            sngAddAngle = sngMateAngle / 360 * Math.PI * objParent.dblPitchDiameter / objParent.Inch * objSpur1.Inch
                            sngAddAngle = sngAddAngle / (objSpur1.dblPitchDiameter * Math.PI) * 360
                            ' sngPitchAngle holds the mate angle in degrees here, not a tooth
                            ' pitch; below it is taken back out or added in depending on which
                            ' gear is internal.
                            sngPitchAngle = sngMateAngle
                            ' Internal parent: the parent's offset is added, scaled by the pitch
                            ' diameter ratio, and half a child tooth pitch is added in radians.
                            If objParent.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                sngAddAngle -= sngPitchAngle
                                sngAddAngle = sngAddAngle * DegToRad + Math.PI / objSpur1.intNumberOfTeeth



                                Me.sngMateCompensateAngle = sngAddAngle + objAP.sngMateCompensateAngle * (objParent.dblPitchDiameter / objParent.Inch * objSpur1.Inch / objSpur1.dblPitchDiameter)
                            ElseIf objSpur1.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                ' Internal child: the parent's offset is added with the diameter
                                ' ratio. A half-tooth correction, written in degrees by dividing
                                ' by DegToRad, is applied when both tooth counts are odd or both
                                ' are even.
                                sngAddAngle += sngPitchAngle

                                'Compensate missing tooth

                                If Not IsEven(objParent.intNumberOfTeeth) Then
                                    If Not IsEven(objSpur1.intNumberOfTeeth) Then
                                        sngAddAngle = sngAddAngle + Math.PI / objSpur1.intNumberOfTeeth / DegToRad
                                    End If

                                ElseIf IsEven(objSpur1.intNumberOfTeeth) Then

                                    sngAddAngle = sngAddAngle + Math.PI / objSpur1.intNumberOfTeeth / DegToRad



                                End If

                                Me.sngMateCompensateAngle = sngAddAngle * DegToRad + objAP.sngMateCompensateAngle * (objParent.dblPitchDiameter / objParent.Inch * objSpur1.Inch / objSpur1.dblPitchDiameter)


                            Else
                                ' Two external gears: the parent's offset scaled by the diameter
                                ' ratio is subtracted. An even child tooth count adds half a tooth
                                ' pitch, pi/N expressed in degrees before the conversion.
                                sngAddAngle += sngPitchAngle

                                If IsEven(objSpur1.intNumberOfTeeth) Then
                                    sngAddAngle = sngAddAngle + Math.PI / objSpur1.intNumberOfTeeth / DegToRad

                                End If
                                If objSpur1.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                    Me.sngMateCompensateAngle = sngAddAngle * DegToRad - objAP.sngMateCompensateAngle * (objParent.dblPitchDiameter / objParent.Inch * objSpur1.Inch / objSpur1.dblPitchDiameter)

                                Else
                                    Me.sngMateCompensateAngle = sngAddAngle * DegToRad - objAP.sngMateCompensateAngle * (objParent.dblPitchDiameter / objParent.Inch * objSpur1.Inch / objSpur1.dblPitchDiameter)

                                End If


                            End If

                        End If
                        ' The Me. assignments above went through the setter, so the cached field
                        ' now holds the new value.
                        Return m_sngMateCompensateAngle

                    Else
                        Me.sngMateCompensateAngle = objAP.sngMateCompensateAngle
                    End If

                ElseIf TypeOf objCompParent Is WormGearSet And TypeOf objComp Is Spur Then
                    If intMateType = MateType.Gear Then
                        ' A spur driven by a worm gear set gets a fixed offset of half a tooth
                        ' pitch, pi/N, independent of the parent's offset.
                        Return Math.PI / objComp.intNumberOfTeeth
                    End If

                ElseIf TypeOf objCompParent Is Bevel And TypeOf objComp Is Bevel Then
                    Dim objBevelParent = DirectCast(objCompParent, Bevel)
                    Dim objBevelSpur = DirectCast(objComp, Bevel)
                    If intMateType = MateType.Gear Then
                        Dim dblAddAngle As Double
                        ' Bevel pair: start at half a child tooth pitch, add another half if the
                        ' parent's tooth count is odd, and counter-rotate the parent's offset by
                        ' the tooth ratio. With a 30-tooth parent, a 15-tooth child and a parent
                        ' offset of 0.1 rad: pi/15 + (-2 * 0.1) = 0.209 - 0.2 = 0.009 rad.
                        dblAddAngle = Math.PI / objBevelSpur.intNumberOfTeeth
                        If Not IsEven(objBevelParent.intNumberOfTeeth) Then
                            dblAddAngle += Math.PI / objBevelSpur.intNumberOfTeeth
                        End If
                        Me.sngMateCompensateAngle = dblAddAngle + objAP.sngMateCompensateAngle * (-objBevelParent.intNumberOfTeeth / objBevelSpur.intNumberOfTeeth)
                    End If
                    ' Returns the value just stored through the setter, or the earlier cached
                    ' value if the mate type check fails.
                    Return m_sngMateCompensateAngle
                End If


            Else
                ' Belt or chain: the parent's offset is scaled by the positive tooth ratio and
                ' added to this position's own stored offset, and an even tooth count adds half a
                ' tooth pitch. With a 40-tooth parent, a 20-tooth child, a parent offset of 0.1
                ' and a stored value of 0: 0.2 + pi/20 = 0.357 rad.
                If intMateType = MateType.Belt_or_Chain Then
                    Dim sngRackWidth As Single
                    If IsEven(objComp.intNumberOfTeeth) Then
                        sngRackWidth = Math.PI / objComp.intNumberOfTeeth
                    Else
                        sngRackWidth = 0.0
                    End If

                    Return m_sngMateCompensateAngle + objAP.sngMateCompensateAngle * (objCompParent.intNumberOfTeeth / objComp.intNumberOfTeeth) + sngRackWidth
                ElseIf intMateType = MateType.Shaft Then
                    ' Splines pass the parent's offset through unchanged, ahead of the range
                    ' checks below.
                    If (TypeOf objComponent Is SplineInternal Or TypeOf objComponent Is SplineExternal) Then
                        Return objAP.sngMateCompensateAngle
                    End If
                    ' Parent offsets beyond plus or minus 99999 give a shaft offset of 0.
                    If objAP.sngMateCompensateAngle > 99999 Then
                        Return 0
                    End If
                    If objAP.sngMateCompensateAngle < -99999 Then
                        Return 0
                    End If


                    ' A face gear parent on the same shaft reverses the sign of the offset passed
                    ' on.
                    If TypeOf objAP.objComponent Is Spur Then
                        Dim objSpur As Spur = DirectCast(objAP.objComponent, Spur)
                        If objSpur.External_Internal_Rack = Spur.ExternalInternalRack.Face Then
                            Return -objAP.sngMateCompensateAngle
                        End If
                    End If


                    Return objAP.sngMateCompensateAngle

                ElseIf intMateType = MateType.Bore Then
                    ' A bore mate mirrors the parent's offset, and other mate types pass it
                    ' through unchanged; both fall back to 0 when no parent position is found.
                    If Not objAP Is Nothing Then
                        Return -objAP.sngMateCompensateAngle
                    Else
                        Return 0
                    End If

                Else
                    If Not objAP Is Nothing Then
                        Return objAP.sngMateCompensateAngle
                    Else
                        Return 0
                    End If
                End If

            End If

            ' Reached for a gear mate between component types that none of the branches above
            ' handle.
            Return 0
        End Get
        Set(ByVal value As Single)
            ' The setter only stores; the getter decides case by case whether to return this value
            ' or derive a new one.
            m_sngMateCompensateAngle = value
        End Set
    End Property


    <ComponentModel.Browsable(False)> _
    Public Property intMateType() As MateType
        Get
            ' Reading the mate type also refreshes a message on a Face parent spur. Index 55 of
            ' the parent's Item is cleared, then set to a mismatch text when the external child
            ' spur's tooth count differs from intFaceGearMateTeeth. The getter therefore has this
            ' side effect every time it is read, including from sngMateCompensateAngle.
            Const intPropertyIndex As Short = 55
            If Mate_Type = MateType.Gear Then
                If TypeOf objComponent Is Spur Then
                    Dim objSpur As Spur = DirectCast(objComponent, Spur)
                    If objSpur.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                        If TypeOf objComponentParent Is Spur Then
                            Dim objParentSpur As Spur = DirectCast(objComponentParent, Spur)

                            objParentSpur.Item(intPropertyIndex) = ""
                            If objParentSpur.External_Internal_Rack = Spur.ExternalInternalRack.Face Then
                                If objSpur.intNumberOfTeeth <> objParentSpur.intFaceGearMateTeeth Then
                                    objParentSpur.Item(intPropertyIndex) = "The number of teeth for the face gear mate does not match the number of teeth in the mating gear."
                                Else
                                    objParentSpur.Item(intPropertyIndex) = ""
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            intMateType = m_intMateType
        End Get
        Set(ByVal value As MateType)
            m_intMateType = value
        End Set
    End Property


    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property intInstance() As Short
        Get
            ' Counts, starting at 1, the positions before this one in colAssyPositions whose
            ' component has the same strname, so the third such position reads 3. Positions
            ' without a component are skipped, and a position missing from the collection counts
            ' every match.
            Dim i As Short = 1
            For Each objAP1 As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                If objAP1 Is Me Then
                    Exit For
                End If
                If Not objAP1.objComponent Is Nothing Then
                    If Not Me.objComponent Is Nothing Then
                        If Me.objComponent.strname = objAP1.objComponent.strname Then
                            i = i + 1
                        End If
                    End If
                End If
            Next

            intInstance = i
        End Get
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property objParentAssyPosition As AssyPosition
        Get
            ' Linear search by name: the first position whose strName equals strMate is the
            ' parent, and Nothing is returned when no name matches.
            For Each objAP1 As AssyPosition In Default1.objAssemblyDraleLor.colAssyPositions
                If strMate = objAP1.strName Then
                    objParentAssyPosition = objAP1
                    Exit Property
                End If
            Next

            objParentAssyPosition = Nothing
        End Get

    End Property


    <ComponentModel.Browsable(False)> _
    Public Property strMate() As String
        Get
            strMate = m_strMate
        End Get
        Set(ByVal value As String)
            ' Ignoring a self-reference keeps objParentAssyPosition from resolving to this same
            ' position, which would make sngMateCompensateAngle call itself without end.
            If value = strName Then Exit Property 'That's not going to work
            m_strMate = value
        End Set
    End Property

    <System.ComponentModel.Category("Bevel Gears")> _
    <System.ComponentModel.Description("")> _
    Public Property Sum_of_Pitch_Angles() As String
        Get
            ' Shown only while the active component is a bevel. Reading it goes through
            ' dblSumofPitchAngles, which recomputes the bevel pair as a side effect.
            If TypeOf Default1.objActiveComponent Is Bevel Then
                Return Format(dblSumofPitchAngles, "0.000deg")

            Else
                Return "n/a"
            End If

        End Get
        Set(ByVal Value As String)
            Dim dblMateDegree As Double
            Dim boolIsGood As Boolean
            ' The text is parsed as degrees. Unparseable text and values outside the open range 10
            ' to 180 are dropped without notice. IsDirty is set only when the value changes at
            ' three decimals, but a valid value is stored either way.
            Call Default1.ExtractDegreeValue(Value, dblMateDegree, 4, boolIsGood)
            If boolIsGood Then
                If dblMateDegree > 10 And dblMateDegree < 180 Then
                    If Math.Round(m_dblSumofPitchAngles, 3) <> Math.Round(dblMateDegree, 3) Then
                        IsDirty = True
                    End If
                    dblSumofPitchAngles = dblMateDegree
                End If
            End If

        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public Property dblSumofPitchAngles() As Double
        Get
            ' The getter first recalculates the pair from the stored sum, then returns the two
            ' pitch angles added together. SetBevelPairProperties sets the second pitch angle to
            ' the stored sum minus the first, so this normally equals m_dblSumofPitchAngles; for a
            ' free-form pair it is the sum of the existing pitch angles.
            Dim objParent = objParentAssyPosition

            If TypeOf objComponent Is Bevel Then
                Dim objBevelParent = objParent
                If Not objBevelParent Is Nothing Then
                    If TypeOf objBevelParent.objComponent Is Bevel Then
                        SetBevelPairProperties(DirectCast(objComponent, Bevel), DirectCast(objBevelParent.objComponent, Bevel))

                        Dim objSpur1 = DirectCast(objComponent, Bevel)
                        Dim objSpur2 = DirectCast(objBevelParent.objComponent, Bevel)

                        dblSumofPitchAngles = objSpur1.dblPitchAngle + objSpur2.dblPitchAngle
                        Exit Property
                    Else
                        ' If the parent component is not a bevel, only this gear's own pitch angle
                        ' is returned.
                        dblSumofPitchAngles = DirectCast(objComponent, Bevel).dblPitchAngle
                        Exit Property
                    End If
                End If
            End If

            ' Without a bevel component or a parent position, the result is 0.
            dblSumofPitchAngles = 0.0

        End Get

        Set(ByVal value As Double)
            m_dblSumofPitchAngles = value
        End Set

    End Property

    <ComponentModel.Browsable(False)> _
    Public Property dblSpurShaftAngle() As Double
        Get
            ' The shaft angle is cached in m_dblStream(0), which the getter rewrites in most
            ' cases. A value set from outside survives only for an external spur whose parent
            ' component is neither a Spur nor a WormGearSet. With a gear mate, objComponent must
            ' be a Spur, or DirectCast throws.
            If Mate_Type = MateType.Gear Then
                Dim objSpur As Spur = DirectCast(objComponent, Spur)
                If objSpur.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                    If objComponentParent Is Nothing Then Return 0
                    If TypeOf objComponentParent Is Spur Then
                        Dim objSpurParent = DirectCast(objComponentParent, Spur)
                        If objSpurParent.External_Internal_Rack = Spur.ExternalInternalRack.Face Then

                            m_dblStream(0) = 90
                        Else
                            ' External spur-to-spur meshes take the parent's shaft angle,
                            ' recursing up the chain until a face or worm parent or a non-gear
                            ' mate ends it.
                            Dim objParentAP = objParentAssyPosition
                            Return objParentAP.dblSpurShaftAngle
                        End If
                    ElseIf TypeOf objComponentParent Is WormGearSet Then
                        m_dblStream(0) = 90
                    End If
                Else
                    m_dblStream(0) = 0
                End If
            Else
                m_dblStream(0) = 0
            End If

            Return m_dblStream(0)
        End Get
        Set(value As Double)
            m_dblStream(0) = value
        End Set

    End Property


    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property dblBevelShaftAngle As Double
        Get

            If TypeOf objComponent Is Bevel Then
                Dim objBevelParent = objParentAssyPosition

                If Not objBevelParent Is Nothing Then

                    If TypeOf objBevelParent.objComponent Is Bevel Then
                        ' This adds this position's stored sum to the parent position's sum.
                        ' Reading the parent's sum triggers that parent's own pair recalculation
                        ' with its own parent.
                        SetBevelPairProperties(DirectCast(objComponent, Bevel), DirectCast(objBevelParent.objComponent, Bevel))
                        Return m_dblSumofPitchAngles + objBevelParent.dblSumofPitchAngles

                    Else
                        Return 0

                    End If
                End If
            End If

            Return 0.0
        End Get
    End Property

    ''' <summary>
    ''' Runs the same pair recalculation as the getters for its side effects on both Bevel
    ''' components. It does nothing unless this component and the parent's are both bevels.
    ''' </summary>
    Public Sub SetBevelPair()
        If TypeOf objComponent Is Bevel Then
            Dim objBevelParent = objParentAssyPosition
            If Not objBevelParent Is Nothing Then
                If TypeOf objBevelParent.objComponent Is Bevel Then
                    SetBevelPairProperties(DirectCast(objComponent, Bevel), DirectCast(objBevelParent.objComponent, Bevel))
                    Exit Sub
                End If
            End If
        End If

    End Sub

#End Region

#Region "Shared Sub and Properties that are not attached to a property and      can only be called from other properites"

    ''' <summary>
    ''' Derives the pair geometry from this position's stored sum of pitch angles, used as the shaft
    ''' angle; objB1 is this gear and objB2 its parent's. Results are written straight onto both
    ''' components and nothing is returned. Free-form pairs are left unchanged.
    ''' </summary>
    Private Sub SetBevelPairProperties(ByVal objB1 As Bevel, ByVal objB2 As Bevel)
        Dim dblPitchAngle As Double
        Dim dblTanPitchAngle As Double

        If objB1.Manufacturing_Method = Bevel.ManuFacturingMethod.Free_Form Or objB2.Manufacturing_Method = Bevel.ManuFacturingMethod.Free_Form Then
            Exit Sub
        End If

        ' Rounding to five places lets a stored 89.999999 take the 90 degree branch.
        Dim dblSum As Double = Math.Round(m_dblSumofPitchAngles, 5)

        If dblSum = 90 Then
            ' The tangent of the first pitch angle is sin(sum) / (z2/z1 + cos(sum)). With a shaft
            ' angle of 90, 20 teeth on objB1 and 40 on objB2: tan = 1/2 = 0.5, giving 26.565 deg,
            ' and objB2 later gets 63.435. Zero teeth on either gear leave the pitch angle at 0.
            If Not objB1.intNumberOfTeeth = 0 And Not objB2.intNumberOfTeeth = 0 Then
                dblPitchAngle = Math.Sin(m_dblSumofPitchAngles * DegToRad) / (objB2.intNumberOfTeeth / objB1.intNumberOfTeeth + Math.Cos(m_dblSumofPitchAngles * DegToRad))
                dblPitchAngle = Math.Atan(dblPitchAngle) / DegToRad
            End If
        ElseIf dblSum < 90 Then
            dblTanPitchAngle = Math.Sin(m_dblSumofPitchAngles * DegToRad) / (objB2.intNumberOfTeeth / objB1.intNumberOfTeeth + Math.Cos(m_dblSumofPitchAngles * DegToRad))
            dblPitchAngle = Math.Atan(dblTanPitchAngle) / DegToRad
        ElseIf dblSum > 90 Then
            ' Above 90 the supplementary angle is used, and the arctangent result is brought into
            ' range by subtracting 90, up to twice, while it is not below the sum. With a sum of
            ' 120 and 20 teeth on each gear: sin 60 / (cos 60 - 1) = -1.732, atan gives -60, so
            ' 180 + 60 = 240, then 150, then 60, and both gears get 60.
            Dim dblI1 As Double = Math.Sin(Math.PI - m_dblSumofPitchAngles * DegToRad)
            Dim dblI2 As Double = Math.Cos(Math.PI - m_dblSumofPitchAngles * DegToRad) - objB2.intNumberOfTeeth / objB1.intNumberOfTeeth
            Dim dblI3 As Double = dblI1 / dblI2
            dblPitchAngle = (Math.PI - Math.Atan(dblI3)) / DegToRad
            If dblPitchAngle >= m_dblSumofPitchAngles Then
                dblPitchAngle -= 90
            End If

            If dblPitchAngle >= m_dblSumofPitchAngles Then
                dblPitchAngle -= 90
            End If

        End If



        objB1.dblPitchAngle = dblPitchAngle
        ' The second pitch angle is the remainder, so the two pitch angles add up to the stored
        ' sum.
        objB2.dblPitchAngle = m_dblSumofPitchAngles - dblPitchAngle

        ' Each face angle is the gear's pitch angle plus its mate's dedendum angle; a first pitch
        ' angle above 90 is reduced by 90 first.
        If objB1.dblPitchAngle <= 90 Then
            objB1.dblFaceAngle = objB1.dblPitchAngle + objB2.dblDedendumAngle

        Else
            objB1.dblFaceAngle = objB1.dblPitchAngle - 90 + objB2.dblDedendumAngle

        End If
        objB2.dblFaceAngle = objB2.dblPitchAngle + objB1.dblDedendumAngle


        Dim objBLarge As Bevel
        Dim objBSmall As Bevel
        ' Equal tooth counts make objB1 the large gear. The small gear's manufacturing method
        ' selects the sizing rules below.
        If objB1.intNumberOfTeeth < objB2.intNumberOfTeeth Then
            objBSmall = objB1
            objBLarge = objB2
        Else
            objBLarge = objB1
            objBSmall = objB2
        End If

        If objBSmall.Manufacturing_Method = Bevel.ManuFacturingMethod.Gleason Then
            If objBLarge.Bevel_Type = Bevel.BevelType.Straight Then

                ' The large-gear addendum is (0.54 + 0.46 / ratio^2) / diametral pitch, where
                ' ratio is large teeth over small; the small gear takes the working depth minus
                ' that. The four branches differ only in how the Inch factors move values between
                ' the two gears' units. With a pitch of 10 and a ratio of 2: 0.054 + 0.0115 =
                ' 0.0655.
                If objBLarge.Inch = 1 And objBSmall.Inch = 1 Then
                    objBLarge.dblAddendum = (0.54 / objBLarge.dblDiametralPitch + 0.46 / (objBLarge.dblDiametralPitch * (objBLarge.intNumberOfTeeth / objBSmall.intNumberOfTeeth) ^ 2)) * objBLarge.Inch
                    objBSmall.dblAddendum = objBSmall.dblWorkingDepth / objBSmall.Inch * objBLarge.Inch - (objBLarge.dblAddendum / objBLarge.Inch * objBSmall.Inch)

                ElseIf objBLarge.Inch = 1 Then
                    objBLarge.dblAddendum = (0.54 / objBLarge.dblDiametralPitch + 0.46 / (objBLarge.dblDiametralPitch * (objBLarge.intNumberOfTeeth / objBSmall.intNumberOfTeeth) ^ 2))
                    objBSmall.dblAddendum = objBSmall.dblWorkingDepth - objBLarge.dblAddendum * objBSmall.Inch

                ElseIf objBSmall.Inch = 1 Then
                    objBLarge.dblAddendum = (0.54 / objBLarge.dblDiametralPitch + 0.46 / (objBLarge.dblDiametralPitch * (objBLarge.intNumberOfTeeth / objBSmall.intNumberOfTeeth) ^ 2)) * objBLarge.Inch
                    objBSmall.dblAddendum = objBSmall.dblWorkingDepth - objBLarge.dblAddendum / objBLarge.Inch

                Else
                    objBLarge.dblAddendum = (0.54 / objBLarge.dblDiametralPitch + 0.46 / (objBLarge.dblDiametralPitch * (objBLarge.intNumberOfTeeth / objBSmall.intNumberOfTeeth) ^ 2)) * objBLarge.Inch
                    objBSmall.dblAddendum = objBSmall.dblWorkingDepth / objBSmall.Inch * objBLarge.Inch - (objBLarge.dblAddendum / objBLarge.Inch * objBSmall.Inch)

                End If


                ' The small gear's K factor comes from both tooth counts and is used by the tooth
                ' thickness routine called next.
                objBSmall.dblKFactor = 3 / objBSmall.intNumberOfTeeth - (2.7 / objBLarge.intNumberOfTeeth + 0.1)
                objBSmall.SetToothThicknessStraightGleasonGTX(objBSmall, objBLarge)
                ' Modification coefficients compare each addendum with the large gear's nominal
                ' addendum, coefficient over pitch; an addendum equal to nominal gives 0.
                Dim dblOriginalAddendum As Double = objBLarge.dblAddendumCoef / objBLarge.dblDiametralPitch * objBLarge.Inch

                objBLarge.dblAddModCoef = objBLarge.dblAddendum / dblOriginalAddendum - 1
                objBSmall.dblAddModCoef = objBSmall.dblAddendum / objBSmall.Inch * objBLarge.Inch / dblOriginalAddendum - 1
            Else

                Dim dblAd1 As Double
                Dim dblAd2 As Double
                ' For non-straight Gleason bevels, the large gear takes (0.46 + 0.39
                ' (small/large)^2) / pitch and the small gear the rest of a 1.7 / pitch depth,
                ' both using objB1's diametral pitch. With a ratio of 1/2 and a pitch of 10:
                ' 0.05575 and 0.11425.
                dblAd1 = 1 / objB1.dblDiametralPitch * 1 * (0.46 + 0.39 * (objBSmall.intNumberOfTeeth / objBLarge.intNumberOfTeeth) ^ 2)
                dblAd2 = 1.7 / objB1.dblDiametralPitch - dblAd1

                objBLarge.dblAddendum = dblAd1 * objBLarge.Inch
                objBSmall.dblAddendum = dblAd2 * objBSmall.Inch

                Dim dblNumTeethCovered As Double = Math.PI / objBSmall.dblDiametralPitch

                ' Thickness splits the circular pitch: half of pi/P, reduced by the addendum
                ' difference times tan(pressure angle / cos spiral angle) and by the large gear's
                ' K factor over P. The large gear takes this value and the small gear the rest of
                ' its circular pitch, each less its own backlash.
                Dim dblThickness = dblNumTeethCovered / 2 - (objBSmall.dblAddendum / objBSmall.Inch - objBLarge.dblAddendum / objBLarge.Inch) * Math.Tan(objBSmall.dblPressureAngle * DegToRad / Math.Cos(objBSmall.dblSpiralAngle * DegToRad)) - objBLarge.dblKFactor / objBSmall.dblDiametralPitch

                objBLarge.dblToothThickness = dblThickness * objBLarge.Inch - objBLarge.dblBacklash
                objBSmall.dblToothThickness = objBSmall.dblCirclePitch - dblThickness * objBSmall.Inch - objBSmall.dblBacklash

                Dim dblOriginalAddendum As Double = objBLarge.dblAddendumCoef / objBLarge.dblDiametralPitch * objBLarge.Inch


                objBLarge.dblAddModCoef = objBLarge.dblAddendum / dblOriginalAddendum - 1
                objBSmall.dblAddModCoef = objBSmall.dblAddendum / objBSmall.Inch * objBLarge.Inch / dblOriginalAddendum - 1

            End If


        ElseIf objBSmall.Manufacturing_Method = Bevel.ManuFacturingMethod.DIN_3971 Then
            ' The DIN 3971 branch picks an addendum modification from the tooth ratio bands. The
            ' large gear gets it negated and the small gear positive, so the two cancel. A ratio
            ' of 2 falls in the 1.6 to 2 band and gives -0.33 and +0.33.
            Dim dblAddCoef As Double
            Dim dblRatio = objBLarge.intNumberOfTeeth / objBSmall.intNumberOfTeeth
            If dblRatio <= 1 Then
                dblAddCoef = 0
            ElseIf dblRatio <= 1.12 Then
                dblAddCoef = 0.1
            ElseIf dblRatio <= 1.25 Then
                dblAddCoef = 0.19
            ElseIf dblRatio <= 1.6 Then
                dblAddCoef = 0.27
            ElseIf dblRatio <= 2 Then
                dblAddCoef = 0.33
            ElseIf dblRatio <= 2.5 Then
                dblAddCoef = 0.38
            ElseIf dblRatio <= 3 Then
                dblAddCoef = 0.4
            ElseIf dblRatio <= 4 Then
                dblAddCoef = 0.43
            ElseIf dblRatio <= 5 Then
                dblAddCoef = 0.44
            Else
                dblAddCoef = 0.45
            End If

            objBLarge.dblAddModCoef = -dblAddCoef
            objBSmall.dblAddModCoef = dblAddCoef

            ' Module is in millimetres, so dividing by 25.4 and multiplying by Inch gives the
            ' gear's unit. A module of 3 with a coefficient of 0.33 gives 3 * 1.33 / 25.4 = 0.157,
            ' times Inch.
            objBLarge.dblAddendum = objBLarge.dblModule * (1 + objBLarge.dblAddModCoef) * objBLarge.Inch / 25.4
            objBSmall.dblAddendum = objBSmall.dblModule * (1 + objBSmall.dblAddModCoef) * objBSmall.Inch / 25.4

            ' Half the circular pitch, widened by twice tan(pressure angle) times
            ' dblAddendumModification, less backlash.
            objBSmall.dblToothThickness = objBSmall.dblCirclePitch / 2 + Math.Tan(objBSmall.dblPressureAngle * DegToRad) * objBSmall.dblAddendumModification * 2 - objBSmall.dblBacklash
            objBLarge.dblToothThickness = objBLarge.dblCirclePitch / 2 + Math.Tan(objBLarge.dblPressureAngle * DegToRad) * objBLarge.dblAddendumModification * 2 - objBLarge.dblBacklash

        ElseIf objBSmall.Manufacturing_Method = Bevel.ManuFacturingMethod.Non_standard Then

            ' Non-standard straight bevels use each gear's own addendum coefficient over its
            ' diametral pitch and the same thickness rule as DIN 3971.
            If objBLarge.Bevel_Type = Bevel.BevelType.Straight Then

                objBLarge.dblAddendum = objBLarge.dblAddendumCoef / objBLarge.dblDiametralPitch * objBLarge.Inch
                objBSmall.dblAddendum = objBSmall.dblAddendumCoef / objBSmall.dblDiametralPitch * objBSmall.Inch

                objBSmall.dblToothThickness = objBSmall.dblCirclePitch / 2 + Math.Tan(objBSmall.dblPressureAngle * DegToRad) * objBSmall.dblAddendumModification * 2 - objBSmall.dblBacklash
                objBLarge.dblToothThickness = objBLarge.dblCirclePitch / 2 + Math.Tan(objBLarge.dblPressureAngle * DegToRad) * objBLarge.dblAddendumModification * 2 - objBLarge.dblBacklash

            Else
                ' Other non-standard bevels keep their current addenda and only get thickness, by
                ' the same split of the circular pitch as the Gleason spiral case.
                Dim dblNumTeethCovered As Double = Math.PI / objBSmall.dblDiametralPitch

                Dim dblThickness = dblNumTeethCovered / 2 - (objBSmall.dblAddendum / objBSmall.Inch - objBLarge.dblAddendum / objBLarge.Inch) * Math.Tan(objBSmall.dblPressureAngle * DegToRad / Math.Cos(objBSmall.dblSpiralAngle * DegToRad)) - objBLarge.dblKFactor / objBSmall.dblDiametralPitch

                objBLarge.dblToothThickness = dblThickness * objBLarge.Inch - objBLarge.dblBacklash
                objBSmall.dblToothThickness = objBSmall.dblCirclePitch - dblThickness * objBSmall.Inch - objBSmall.dblBacklash

            End If


        End If

        ' Both gears are flagged for recalculation whenever this point is reached, even if no
        ' manufacturing branch matched.
        objBSmall.blnBevelRecalculate = True
        objBLarge.blnBevelRecalculate = True
    End Sub


    <System.ComponentModel.Browsable(False)> _
    Public Property GearType As Spur.GearType
        Get
            ' Read by sngMateCompensateAngle to decide whether planet mode keeps the stored angle.
            Return m_intGearType
        End Get
        Set(value As Spur.GearType)
            m_intGearType = value
        End Set
    End Property


    ''' <summary>
    ''' This Property is used to determine the backlash direction with respect to the rotation direction
    ''' </summary>
    <System.ComponentModel.Category("Spur")> _
    <OrderedPropertyGrid.PropertyOrder(206)> _
    <System.ComponentModel.Description("")> _
    Public Property Flip_Backlash() As Boolean
        Get
            ' Shares m_blnBackLashNormalDirection with the hidden blnBackLashNormalDirection, so
            ' the grid and the code see one value.
            Return m_blnBackLashNormalDirection
        End Get
        Set(ByVal Value As Boolean)
            m_blnBackLashNormalDirection = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property blnBackLashNormalDirection() As Boolean
        Get
            Return m_blnBackLashNormalDirection
        End Get
        Set(ByVal Value As Boolean)
            m_blnBackLashNormalDirection = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property intBackLashDirection() As Short
        Get
            ' True maps to +1 and false to -1, for use as a sign multiplier.
            If blnBackLashNormalDirection Then
                Return 1
            Else
                Return -1
            End If
        End Get
    End Property

    ''' <summary>
    ''' This property is used to determine if the normal component of the contact force acts in one or the other direction from the components center line. This is used in order to determine the direction of the component. 2 components cannot come into contact if their normal components act in the same direction along their line of centers.
    ''' </summary>
    <System.ComponentModel.Category("Spur")> _
    <OrderedPropertyGrid.PropertyOrder(207)> _
    <System.ComponentModel.Description("")> _
    Public Property Flip_Line_of_Action() As Boolean
        Get
            ' Shares m_blnFlipLineOfAction with the hidden blnFlipLineOfAction.
            Return m_blnFlipLineOfAction
        End Get
        Set(ByVal Value As Boolean)
            m_blnFlipLineOfAction = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property blnFlipLineOfAction() As Boolean
        Get
            Return m_blnFlipLineOfAction
        End Get
        Set(ByVal Value As Boolean)
            m_blnFlipLineOfAction = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property intLineOfActionDirection() As Short
        Get
            ' The polarity is the reverse of intBackLashDirection: a set flag gives -1.
            If blnFlipLineOfAction Then
                Return -1
            Else
                Return 1
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property blnCenterDistanceLocked() As Boolean
        Get
            Return m_blnCenterDistanceLocked
        End Get
        Set(ByVal Value As Boolean)
            m_blnCenterDistanceLocked = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property blnBelongsToPlanetSet() As Boolean
        Get
            Return m_blnBelongsToPlanetSet
        End Get
        Set(ByVal Value As Boolean)
            m_blnBelongsToPlanetSet = Value
        End Set
    End Property


#End Region

End Class
