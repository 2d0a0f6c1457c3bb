' Computes the meshing geometry between a gear position and its parent position: working pressure
' angle, start of active profile, approach and recess lengths, transverse and face contact ratios,
' efficiency, single-tooth contact diameters and planet rotation. The numeric members (prefixed
' dbl or rad) do the arithmetic, and the string members tagged Category "Spur" format them for the
' property grid, showing "n/a" when the component is not a Spur. dblWorkingPressureAngle feeds
' most of the other calculations. dblContactRatio writes the shared fields m_dblApproachLength,
' m_dblRecessLength, m_dblContactRatioFace and m_dblSpurContactRatio, and dblApproachLength and
' dblRecessLength only read those fields back. Parent sizes are divided by the parent's Inch and
' multiplied by this gear's Inch so that both gears are in this gear's units.
Imports System.ComponentModel
Imports NorlaTo.OrderedPropertyGrid
Imports NorlaTo.Options

Partial Public Class AssyPosition

    ''' <summary>
    ''' Returns the working pressure angle in degrees for two positions, or 0 when either is missing
    ''' or either component is not a Spur. isParent decides which position supplies the mate type
    ''' and the actual center distance. That position's gear becomes objFirst, and the other
    ''' position's gear becomes objSecond. A mate type other than Gear falls through to the final
    ''' Return 0.
    ''' </summary>
    Public ReadOnly Property dblWorkingPressureAngle(ByVal myAP1 As AssyPosition, ByVal myAP2 As AssyPosition) As Double
        Get
            ' A missing position yields 0, which callers treat as having no angle;
            ' dblContactRatio, for example, stops and returns 0 when it gets a zero angle.
            If myAP1 Is Nothing Or myAP2 Is Nothing Then
                Return 0.0#
            End If
            ' The empty Then branch lets only a Spur-Spur pair continue.
            If TypeOf myAP1.objComponent Is Spur And TypeOf myAP2.objComponent Is Spur Then
            Else
                Return 0.0#
            End If
            ' The two branches below are mirror images that differ only in which position is taken
            ' as first, so a formula change in one must be copied to the other.
            If isParent(myAP1, myAP2) Then
                Dim objFirst As Spur = CType(myAP1.objComponent, Spur)
                Dim objSecond As Spur = CType(myAP2.objComponent, Spur)
                ' Only a Gear mate has a working angle here; shaft and other mates reach the final
                ' Return 0.
                If myAP1.intMateType = MateType.Gear Then
                    ' At the standard center distance, which is the mean of the two pitch
                    ' diameters in inches, the working angle equals objFirst's design angle. For
                    ' example, pitch diameters of 2 and 4 inches give a standard center distance
                    ' of 3, and a center distance of exactly 3 returns the design angle unchanged.
                    If myAP1.dblCenterDistanceActual / objFirst.Inch = (objFirst.dblPitchDiameter / objFirst.Inch + objSecond.dblPitchDiameter / objSecond.Inch) / 2.0# Then
                        Return objFirst.dblPressureAngle
                    Else
                        ' From here on, a statement that raises a runtime error is skipped and
                        ' execution continues with the next one, so a failed assignment leaves
                        ' dblCosAngle at its prior value, which starts at 0.
                        On Error Resume Next
                        Dim dblCosAngle As Double
                        If objFirst.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                            ' The expression reduces to cos(working angle) = (rb1 - rb2) / a. Here
                            ' rb1 and rb2 are the base radii in inches, with the internal gear
                            ' first, and a is the center distance in inches.
                            dblCosAngle = objFirst.dblBaseDiameter / 2.0# / objFirst.Inch / (myAP1.dblCenterDistanceActual / objFirst.Inch * (objFirst.dblBaseDiameter / 2.0# / objFirst.Inch / ((objFirst.dblBaseDiameter / objFirst.Inch - objSecond.dblBaseDiameter / objSecond.Inch) / 2.0#)))
                        ElseIf objSecond.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                            ' This is the same reduction with roles swapped, giving (rb2 - rb1) /
                            ' a. The center distance is still converted with objFirst.Inch.
                            dblCosAngle = objSecond.dblBaseDiameter / 2.0# / objSecond.Inch / (myAP1.dblCenterDistanceActual / objFirst.Inch * (objSecond.dblBaseDiameter / 2.0# / objSecond.Inch / ((objSecond.dblBaseDiameter / objSecond.Inch - objFirst.dblBaseDiameter / objFirst.Inch) / 2.0#)))
                        ElseIf objFirst.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                            ' A rack mesh keeps the design pressure angle of objFirst at any
                            ' center distance, so no cosine is computed.
                            Return objFirst.dblPressureAngle
                        ElseIf objSecond.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                            Return objFirst.dblPressureAngle
                        Else
                            ' For an external pair the expression reduces to (rb1 + rb2) / a. For
                            ' example, base radii of 0.9397 and 1.8794 inches at a = 3.1 give
                            ' 0.9094, which is about 24.58 degrees; at a = 3.0 the same radii give
                            ' 0.9397, which is 20 degrees.
                            dblCosAngle = objFirst.dblBaseDiameter / 2.0# / objFirst.Inch / (myAP1.dblCenterDistanceActual / objFirst.Inch * (objFirst.dblBaseDiameter / 2.0# / objFirst.Inch / ((objFirst.dblBaseDiameter / objFirst.Inch + objSecond.dblBaseDiameter / objSecond.Inch) / 2.0#)))
                        End If
                        ' A cosine of 1 or more has no angle and is reported as 0. The division
                        ' by DegToRad converts radians to degrees.
                        If dblCosAngle < 1.0# Then
                            dblCosAngle = Formulas.ArcCos(dblCosAngle) / DegToRad
                        Else
                            dblCosAngle = 0.0#
                        End If
                        Return dblCosAngle
                        On Error GoTo 0
                    End If
                End If
            Else
                ' This mirror branch applies when myAP2 is the deciding position: myAP2's gear is
                ' objFirst, and myAP2's mate type and center distance are used.
                Dim objFirst As Spur = CType(myAP2.objComponent, Spur)
                Dim objSecond As Spur = CType(myAP1.objComponent, Spur)
                If myAP2.intMateType = MateType.Gear Then
                    If myAP2.dblCenterDistanceActual / objFirst.Inch = (objFirst.dblPitchDiameter / objFirst.Inch + objSecond.dblPitchDiameter / objSecond.Inch) / 2.0# Then
                        Return objFirst.dblPressureAngle
                    Else
                        On Error Resume Next
                        Dim dblCosAngle As Double
                        If objFirst.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                            dblCosAngle = objFirst.dblBaseDiameter / 2.0# / objFirst.Inch / (myAP2.dblCenterDistanceActual / objFirst.Inch * (objFirst.dblBaseDiameter / 2.0# / objFirst.Inch / ((objFirst.dblBaseDiameter / objFirst.Inch - objSecond.dblBaseDiameter / objSecond.Inch) / 2.0#)))
                        ElseIf objSecond.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                            dblCosAngle = objSecond.dblBaseDiameter / 2.0# / objSecond.Inch / (myAP2.dblCenterDistanceActual / objFirst.Inch * (objSecond.dblBaseDiameter / 2.0# / objSecond.Inch / ((objSecond.dblBaseDiameter / objSecond.Inch - objFirst.dblBaseDiameter / objFirst.Inch) / 2.0#)))
                        ElseIf objFirst.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                            Return objFirst.dblPressureAngle
                        ElseIf objSecond.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                            Return objFirst.dblPressureAngle
                        Else
                            dblCosAngle = objFirst.dblBaseDiameter / 2.0# / objFirst.Inch / (myAP2.dblCenterDistanceActual / objFirst.Inch * (objFirst.dblBaseDiameter / 2.0# / objFirst.Inch / ((objFirst.dblBaseDiameter / objFirst.Inch + objSecond.dblBaseDiameter / objSecond.Inch) / 2.0#)))
                        End If
                        ' As in the first branch, a cosine of 1 or more has no angle and yields 0.
                        If dblCosAngle < 1.0# Then
                            dblCosAngle = Formulas.ArcCos(dblCosAngle) / DegToRad
                        Else
                            dblCosAngle = 0.0#
                        End If
                        Return dblCosAngle
                        On Error GoTo 0
                    End If
                End If
            End If
            ' Reached when the deciding position's mate type is not Gear.
            Return 0.0#
        End Get
    End Property

    ''' <summary>
    ''' The raw coefficient is hidden from the grid and stored in m_dblCoefficientOfFriction; users
    ''' edit it as text through Friction_Coefficient.
    ''' </summary>
    <Browsable(False)>
    Public Property dblCoefficientOfFriction As Double
        Get
            dblCoefficientOfFriction = m_dblCoefficientOfFriction
        End Get
        Set(value As Double)
            m_dblCoefficientOfFriction = value
        End Set
    End Property

    <Category("Spur")>
    <PropertyOrder(208)>
    <Description("Coefficient of Friction")>
    Public Property Friction_Coefficient As String
        Get
            ' Shown with four decimals, so small coefficients such as 0.05 display as 0.0500.
            Friction_Coefficient = Format(dblCoefficientOfFriction, "0.0000")
        End Get
        Set(value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            ' ExtractSimpleValue parses the text into dblValue and reports success in blnValid;
            ' the 4 is passed as given.
            ExtractSimpleValue(value, dblValue, 4, blnValid)
            If blnValid Then
                ' Parsed values above 1.0 are dropped without any message, so the previous
                ' coefficient stays in place.
                If dblValue <= 1.0# Then
                    dblCoefficientOfFriction = dblValue
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns the mesh efficiency in percent as 100 - B, where B = 50 * mu / dblTemp * (D^2 + A^2)
    ''' / (D + A), with D and A the dedendum and addendum terms. It returns 0 when there is no
    ''' parent, either component is not a Spur, or the mate is not Gear. The arithmetic is done in
    ''' Double and narrowed to Single on return.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblEfficiency As Single
        Get
            Dim dblEfficiency1 As Double
            'Formula in RMC's AGMA 217.01 sheet at end
            'http://www.rmcgeartechnologies.com/agma_217.01.xls

            dblEfficiency1 = 0
            If Not objParentAssyPosition Is Nothing And TypeOf objComponent Is Spur Then
                If TypeOf objParentAssyPosition.objComponent Is Spur Then
                    Dim objMe As Spur
                    Dim objParent As Spur
                    Dim radPressureAngleWork As Single
                    Dim dblDedendumAngle, dblAddendumAngle, dblTemp, dblA, dblB As Double

                    objMe = CType(objComponent, Spur)
                    objParent = CType(objParentAssyPosition.objComponent, Spur)
                    If intMateType = MateType.Gear Then
                        ' This guard keeps the objMe major-to-pitch diameter ratio below from
                        ' dividing by zero; the parent's diameters are not checked here.
                        If objMe.dblMajorDiameter = 0.0# Or objMe.dblPitchDiameter = 0.0# Then Return 0.0!
                        With objParent

                            ' The working angle is taken with this position first and the parent
                            ' second, then converted to radians.
                            radPressureAngleWork = dblWorkingPressureAngle(Me, objParentAssyPosition) * DegToRad
                            'Code to determine Spur Efficiency
                            dblTemp = Math.Cos(radPressureAngleWork)
                            'Beregn aktivitetsvinkler
                            If objMe.External_Internal_Rack = Spur.ExternalInternalRack.Internal Or .External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                ' When either gear is internal, the divisor dblTemp becomes the
                                ' working angle in radians instead of its cosine.
                                dblTemp = radPressureAngleWork
                            End If
                            ' A helix angle above 0.001 degrees counts as helical and overrides
                            ' the dblTemp set above, including the internal case. dblA =
                            ' atan(tan(angle) * cos(helix)). For example, 20 degrees and a 15
                            ' degree helix give dblA of about 19.37 degrees and dblTemp = 0.9434 /
                            ' 0.9330, which is about 1.0111.
                            If objMe.dblHelicalAngle > 0.001 Then
                                dblA = Math.Atan(Math.Tan(radPressureAngleWork) * Math.Cos(objMe.dblHelicalAngle * DegToRad))
                                dblTemp = Math.Cos(dblA) / (Math.Cos(objMe.dblHelicalAngle * DegToRad) ^ 2)
                            End If
                            If objMe.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                ' This is the dedendum term from this gear's tip-to-pitch ratio:
                                ' (ratio -/+ 1) * (sqrt((Do/D)^2 - cos^2) - sin). The factor is
                                ' sngGearRatio - 1 when this gear is internal and + 1 otherwise.
                                dblDedendumAngle = (sngGearRatio - 1.0!) * (Math.Sqrt((objMe.dblMajorDiameter / objMe.dblPitchDiameter) ^ 2 - (Math.Cos(radPressureAngleWork)) ^ 2) - Math.Sin(radPressureAngleWork))
                            Else
                                dblDedendumAngle = (sngGearRatio + 1.0!) * (Math.Sqrt((objMe.dblMajorDiameter / objMe.dblPitchDiameter) ^ 2 - (Math.Cos(radPressureAngleWork)) ^ 2) - Math.Sin(radPressureAngleWork))
                            End If


                            ' The addendum term uses the parent's diameters through the With
                            ' block, but applies the same sngGearRatio factor, chosen by the
                            ' parent's internal flag.
                            If .External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                dblAddendumAngle = (sngGearRatio - 1.0!) * (Math.Sqrt((.dblMajorDiameter / .dblPitchDiameter) ^ 2 - (Math.Cos(radPressureAngleWork)) ^ 2) - Math.Sin(radPressureAngleWork))
                            Else
                                dblAddendumAngle = (sngGearRatio + 1.0!) * (Math.Sqrt((.dblMajorDiameter / .dblPitchDiameter) ^ 2 - (Math.Cos(radPressureAngleWork)) ^ 2) - Math.Sin(radPressureAngleWork))
                            End If

                            ' For example, with mu = 0.05, dblTemp = cos 20 = 0.9397, and both
                            ' terms equal to 0.2, the squared-sum ratio is 0.08 / 0.4 = 0.2. That
                            ' gives B = 2.5 / 0.9397 * 0.2 = 0.532 and an efficiency of 99.47.
                            dblB = 50.0! * Me.dblCoefficientOfFriction / dblTemp * ((dblDedendumAngle ^ 2 + dblAddendumAngle ^ 2) / (dblDedendumAngle + dblAddendumAngle))
                            dblEfficiency1 = 100.0! - dblB
                        End With
                    End If
                End If
            End If
            dblEfficiency = dblEfficiency1
        End Get
    End Property

    ''' <summary>
    ''' Returns planet X's rotation in radians, or 0 when there is no parent component. A Shaft mate
    ''' returns the parent's rotation for the same X, so the recursion climbs through shaft mates
    ''' until it reaches a non-shaft position. objMe and gthParent are typed Object, so
    ''' intNumberOfTeeth is resolved at run time.
    ''' </summary>
    Public ReadOnly Property radPlanetRotation(X As Int16) As Double
        Get
            Dim objMe As Object = objComponent
            Dim gthParent As Object = Nothing
            Dim apParent As AssyPosition
            apParent = objParentAssyPosition
            If Not apParent Is Nothing Then
                If Not apParent.objComponent Is Nothing Then
                    gthParent = apParent.objComponent
                End If
            End If
            If gthParent Is Nothing Then
                Return 0.0! 'ALREADY RADIANS
            End If
            If intMateType = MateType.Shaft Then 'Shaft
                Return apParent.radPlanetRotation(X) 'Floating Planet when Shaft is involved
            End If
            ' Every mode adds sngMateCompensateAngle to the planet position in radians times (1
            ' -/+ Nparent/Nme). For example, a 20-tooth parent and a 40-tooth planet at 90 degrees
            ' give 1.5 * pi/2 = 2.356 rad in the default case, or 0.785 rad in the Figure 2, 9 and
            ' 11 modes.
            Select Case objAssemblyDraleLor.Mode_Planet
                Case PlanetMode.Figure_2, PlanetMode.Figure_9, PlanetMode.Figure_11
                    Return CType(sngMateCompensateAngle + (objAssemblyDraleLor.dblPlanetPosition(X) * DegToRad * (1 - gthParent.intNumberOfTeeth / objMe.intNumberOfTeeth)), Double)
                ' Figure_8 ignores the parent and takes the tooth ratio from the assembly's sun
                ' and second planet. It also reads dblPlanetPositions rather than
                ' dblPlanetPosition.
                Case PlanetMode.Figure_8
                    Dim gthParentF As Spur
                    Dim gthMeF As Spur
                    gthParentF = CType(objAssemblyDraleLor.apSun.objComponent, Spur)
                    gthMeF = CType(objAssemblyDraleLor.apPlanet_2.objComponent, Spur)

                    Return sngMateCompensateAngle + (objAssemblyDraleLor.dblPlanetPositions(X) * DegToRad * (1 + gthParentF.intNumberOfTeeth / gthMeF.intNumberOfTeeth))
                Case Else
                    Return CType(sngMateCompensateAngle + (objAssemblyDraleLor.dblPlanetPosition(X) * DegToRad * (1 + gthParent.intNumberOfTeeth / objMe.intNumberOfTeeth)), Double)
            End Select
        End Get
    End Property

    <Category("Spur")>
    <PropertyOrder(211)>
    <Description("Pressure Angle, Working is the angle of the tooth at the pitch diameter.  Normally the same as pressure angle unless either gear in the set has been modified or the center distance has been changed.")>
    Public ReadOnly Property Pressure_Angle_Working() As String
        Get
            ' Angle_Units is appended to the format pattern, so the unit text follows the
            ' three-decimal angle.
            Pressure_Angle_Working = Format(dblWorkingPressureAngle(Me, objParentAssyPosition), "0.000" & Angle_Units)
        End Get
    End Property

    <Category("Spur")>
    <PropertyOrder(213)>
    <Description("Start of Active Profile Diameter.")>
    Public ReadOnly Property Diameter_Start_of_Active_Profile() As String
        Get
            Dim dblMe As Double
            Dim dblParent As Double

            ' Index 0 is this gear's start-of-active-profile diameter and Index 1 is the parent's,
            ' both in this gear's units.
            dblMe = dblSAPDiameter(0)
            dblParent = dblSAPDiameter(1)
            ' "No Parent" is shown whenever either diameter is 0.01 or less, which includes a
            ' parent that exists but is not meshed as a Gear.
            If dblMe > 0.01 And dblParent > 0.01 Then
                Return "Me: " & Format(dblMe, "0.000") & "; My parent: " & Format(dblParent, "0.000")
            Else
                Return "No Parent"
            End If
        End Get
    End Property

    <Category("Spur")>
    <PropertyOrder(212)>
    <Description("Pitch Diameter, Operating is a theoretical diameter at which a set of gears meshes. It normally equals the pitch diameter except when either of the gears is modified or the center distance has been modified.")>
    Public ReadOnly Property Diameter_Pitch_Operating() As String
        Get
            Dim dblMe As Double
            Dim dblParent As Double

            ' This reads the class's default indexed property; the labels below treat True as this
            ' gear and False as the parent.
            dblMe = Me(True)
            dblParent = Me(False)
            If dblMe > 0.01 And dblParent > 0.01 Then
                Return "Me: " & Format(dblMe, "0.000") & "; My parent: " & Format(dblParent, "0.000")
            Else
                Return "No Parent"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Computes a start-of-active-profile diameter as sqrt((2 * C * sin(working angle) - L)^2 +
    ''' Db^2). L is the mating gear's tip roll length sqrt(Do^2 - Db^2), and Db is the base diameter
    ''' of the gear being measured. When there is no parent, the component is not a Spur, or the
    ''' mate is not Gear, the property is never assigned and returns 0.
    ''' </summary>
    Public ReadOnly Property dblSAPDiameter(ByVal Index As Int16) As Double
        Get
            Dim dblReturn As Double
            Dim dblA, dblB, dblInvoluteDiameter As Double
            Dim apParent As AssyPosition
            dblReturn = 0.0#

            apParent = objParentAssyPosition
            If Not apParent Is Nothing And TypeOf objComponent Is Spur Then
                If TypeOf apParent.objComponent Is Spur Then
                    Dim objMe As Spur
                    Dim objParent As Spur

                    objMe = CType(objComponent, Spur)
                    objParent = CType(apParent.objComponent, Spur)
                    If intMateType = MateType.Gear Then

                        If Index = 0 Then
                            ' For example, take a standard 3-inch center, a 20 degree angle, a
                            ' parent with Do 4.2 and Db 3.7588, and this gear's Db of 1.8794. Then
                            ' dblA = 2.0521, dblB = 1.8739, and the result is sqrt(0.0318 +
                            ' 3.5321), which is about 1.888, just above this gear's base diameter.
                            dblA = 2.0# * dblCenterDistanceActual * Math.Sin(dblWorkingPressureAngle(Me, apParent) * DegToRad)
                            ' The parent's tip and base diameters are converted into this gear's
                            ' units; dblCenterDistanceActual is used without any scaling.
                            dblB = Math.Sqrt((objParent.dblMajorDiameter / objParent.Inch * objMe.Inch) ^ 2.0! - (objParent.dblBaseDiameter / objParent.Inch * objMe.Inch) ^ 2.0)
                            dblInvoluteDiameter = objMe.dblBaseDiameter ^ 2.0
                            dblReturn = Math.Sqrt((dblA - dblB) ^ 2.0 + dblInvoluteDiameter)
                        Else
                            ' Index 1 swaps roles: this gear's tip sets the roll length, and the
                            ' parent's base diameter, converted to this gear's units, is the
                            ' measured involute.
                            dblA = 2.0# * dblCenterDistanceActual * Math.Sin(dblWorkingPressureAngle(Me, apParent) * DegToRad)
                            dblB = Math.Sqrt(objMe.dblMajorDiameter ^ 2.0 - objMe.dblBaseDiameter ^ 2.0)
                            dblInvoluteDiameter = (objParent.dblBaseDiameter / objParent.Inch * objMe.Inch) ^ 2.0
                            dblReturn = Math.Sqrt((dblA - dblB) ^ 2.0 + dblInvoluteDiameter)

                        End If

                        dblSAPDiameter = dblReturn
                    End If
                Else
                    'No Parent
                End If
            Else
                'I'm not a gear
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the recess length last stored by dblContactRatio; it is not recomputed here.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblRecessLength As Double
        Get
            dblRecessLength = m_dblRecessLength
        End Get
    End Property

    ''' <summary>
    ''' Computes the transverse contact ratio and, as a side effect, stores the approach and recess
    ''' lengths and the face ratio. Internal meshes go through dblLPSTC_2, and external pairs use a
    ''' law-of-sines construction. Paths that return early, or whose parent is not a Spur, leave the
    ''' stored fields from an earlier call unchanged. Only the outer Else resets all four fields to
    ''' 0.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblContactRatio As Double
        Get
            If Not objParentAssyPosition Is Nothing And TypeOf objComponent Is Spur Then
                If TypeOf objParentAssyPosition.objComponent Is Spur Then
                    'Spur Rotation charactoristics
                    Dim objMeSp As Spur
                    Dim objParentSp As Spur
                    Dim dblMe, dblParent As Double
                    Dim dblMeExteriorChordLength, dblMeExteriorChordHeight As Double
                    Dim dblParentExteriorChordLength, dblParentExteriorChordHeight As Double
                    Dim dblContactArc As Double
                    Dim YP As Double, radPressureAngleWork As Double
                    objMeSp = CType(objComponent, Spur)
                    objParentSp = CType(objParentAssyPosition.objComponent, Spur)
                    If objMeSp.External_Internal_Rack = Spur.ExternalInternalRack.Internal Or objParentSp.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                        If objMeSp.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                            'Here I'm Internal and My parent is what I rotate inside
                            dblLPSTC_2(Me, objMeSp, objParentAssyPosition, objParentSp, False, dblMe, dblParent, dblMeExteriorChordLength, dblMeExteriorChordHeight, dblParentExteriorChordLength, dblParentExteriorChordHeight, dblContactArc)
                            ' The chord and arc values read here come from the variables passed
                            ' into dblLPSTC_2 just above.
                            m_dblSpurContactRatio = dblContactArc / (dblMeExteriorChordHeight - dblMe)
                            ' tan(working angle) * base radius is the distance along the line of
                            ' action from the parent's base tangent point to the pitch point.
                            YP = Math.Tan(dblWorkingPressureAngle(Me, objParentAssyPosition) * DegToRad) * objParentSp.dblBaseDiameter / 2.0#
                        Else
                            'I'm external and my parent is what I rotate inside
                            dblLPSTC_2(objParentAssyPosition, objParentSp, Me, objMeSp, False, dblMe, dblParent, dblMeExteriorChordLength, dblMeExteriorChordHeight, dblParentExteriorChordLength, dblParentExteriorChordHeight, dblContactArc)
                            ' The same ratio formula is used, but dblLPSTC_2 is called with the
                            ' parent first because the parent is the internal gear.
                            m_dblSpurContactRatio = dblContactArc / (dblMeExteriorChordHeight - dblMe)
                            'here I'm external rotating and my parent is internal that I'm turning in
                            YP = Math.Tan(objParentAssyPosition.dblWorkingPressureAngle(objParentAssyPosition, Me) * DegToRad) * objMeSp.dblBaseDiameter / 2.0#
                        End If
                        'Just using that Height is enough to get the other heights
                        m_dblApproachLength = YP - dblMe
                        ' The approach length runs from the start of contact to the pitch point,
                        ' and the recess length runs from the pitch point to the end of the
                        ' parent's exterior chord.
                        m_dblRecessLength = dblParentExteriorChordLength - YP
                    Else
                        'External vrs External gears
                        'Spur Rotation charactoristics

                        radPressureAngleWork = dblWorkingPressureAngle(Me, objParentAssyPosition) * DegToRad

                        ' A zero working angle returns at once without updating the stored lengths
                        ' or ratios.
                        If radPressureAngleWork = 0.0# Then
                            Return 0.0#
                        End If
                        'Gear Geometry/Kinematics of helical gears page24
                        Dim de2 As Double
                        ' This is the parent's tip diameter converted to this gear's units.
                        de2 = objParentSp.dblMajorDiameter / objParentSp.Inch * objMeSp.Inch
                        Dim dblRadius As Double, dblSide As Double, dblAngleT As Double, dblAngleU As Double, dblAngleV As Double
                        Try
                            dblRadius = de2 / 2.0#
                            ' Angle T is the working angle plus 90 degrees. The triangle uses the
                            ' tip radius, and dblSide is the center distance minus this gear's
                            ' base radius divided by cos(working angle). By the law of sines, sin
                            ' U = sin T * side / R, V = 180 - T - U, and length = R * sin V / sin
                            ' T.
                            dblAngleT = dblWorkingPressureAngle(Me, objParentAssyPosition) + 90.0#
                            dblSide = dblCenterDistanceActual - objMeSp.dblBaseDiameter / 2.0# / Math.Cos(radPressureAngleWork)
                            dblAngleU = Formulas.ArcSin(Math.Sin(dblAngleT * DegToRad) / dblRadius * dblSide) / DegToRad
                            dblAngleV = 180.0# - (dblAngleT + dblAngleU)
                            ' For example, take a 2 and 4 inch pair at a 3-inch center and 20
                            ' degrees, with the parent's tip radius at 2.1. Then side = 2.0, T =
                            ' 110, U = 63.5 and V = 6.5, which gives an approach of about 0.253.
                            ' This matches sqrt(2.1^2 - 1.8794^2) - 2 sin 20.
                            m_dblApproachLength = dblRadius / Math.Sin(dblAngleT * DegToRad) * Math.Sin(dblAngleV * DegToRad) 'Formula 5,3a

                        Catch ex As Exception
                            ' Any exception in the construction zeroes the approach length instead
                            ' of propagating.
                            m_dblApproachLength = 0.0#
                        End Try

                        Dim de1 As Double
                        de1 = objMeSp.dblMajorDiameter

                        Try
                            dblRadius = de1 / 2.0#
                            ' The recess uses this gear's tip radius and the parent's base radius
                            ' in this gear's units; dblAngleT is reused from the approach block.
                            dblSide = dblCenterDistanceActual - objParentSp.dblBaseDiameter / objParentSp.Inch * objMeSp.Inch / 2.0# / Math.Cos(radPressureAngleWork)
                            dblAngleU = Formulas.ArcSin(Math.Sin(dblAngleT * DegToRad) / dblRadius * dblSide) / DegToRad
                            dblAngleV = 180.0# - (dblAngleT + dblAngleU)
                            m_dblRecessLength = dblRadius / Math.Sin(dblAngleT * DegToRad) * Math.Sin(dblAngleV * DegToRad) 'Formula 5,3b
                        Catch ex As Exception
                            m_dblRecessLength = 0.0#
                        End Try

                        'Contact width
                        Dim dblW As Double

                        ' The face width is the narrower of the two gears, in this gear's units.
                        dblW = objMeSp.dblFaceWidth
                        If dblW > objParentSp.dblFaceWidth / objParentSp.Inch * objMeSp.Inch Then
                            dblW = objParentSp.dblFaceWidth / objParentSp.Inch * objMeSp.Inch
                        End If
                        ' The face ratio is width * tan(helix) / circular pitch. For example,
                        ' width 1, a 15 degree helix and pitch 0.31416 give 0.853; a spur gear
                        ' with a zero helix gives 0.
                        m_dblContactRatioFace = dblW * Math.Tan(objMeSp.dblHelicalAngle * DegToRad) / objMeSp.dblCirclePitch
                        Dim sngRecess As Double
                        sngRecess = dblApproachLength + dblRecessLength
                        ' The total contact length is divided by the base pitch, which is the
                        ' parent's circular pitch times cos of this gear's design angle. For
                        ' example, 0.5 / (0.31416 * 0.9397) gives about 1.694.
                        m_dblSpurContactRatio = sngRecess / (objParentSp.dblCirclePitch / objParentSp.Inch * objMeSp.Inch * Math.Cos(objMeSp.dblPressureAngle * DegToRad))
                    End If
                End If
            Else
                'not a spur and does not have a parent
                m_dblSpurContactRatio = 0.0#
                m_dblApproachLength = 0.0#
                m_dblRecessLength = 0.0#
                m_dblContactRatioFace = 0.0#
            End If

            ' The property returns the stored m_dblSpurContactRatio, so the paths that skip
            ' assigning it return the value from an earlier call.
            dblContactRatio = m_dblSpurContactRatio

        End Get
    End Property

    <Category("Spur")>
    <PropertyOrder(215)>
    <Description("The sum of the approach length and the recess length equal the total contact length for a pair of gear teeth.")>
    Public ReadOnly Property Contact_Length_Approach() As String
        Get
            If TypeOf (objComponent) Is Spur Then
                ' This shows the stored approach length, so it reflects the most recent evaluation
                ' of dblContactRatio.
                Contact_Length_Approach = Format(dblApproachLength, strDecimals & LengthUnits)
            Else
                Contact_Length_Approach = "n/a"
            End If
        End Get
    End Property

    <Category("Spur")>
    <PropertyOrder(209)>
    <Description("Gear Efficiency for a simple pair of spur or helical gears.")>
    Public ReadOnly Property Efficiency() As String
        Get
            If TypeOf (objComponent) Is Spur Then
                ' The efficiency is shown with two decimals and a percent sign; a position without
                ' a Gear-mated Spur parent shows 0.00%.
                Return Format(dblEfficiency, "0.00") & "%"
            Else
                Return "n/a"
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblApproachLength As Double
        Get
            dblApproachLength = m_dblApproachLength
        End Get
    End Property

    <Category("Spur")>
    <PropertyOrder(216)>
    <Description("The sum of the recess length and the approach length equal the total contact length for a pair of gear teeth.")>
    Public ReadOnly Property Contact_Length_Recess() As String
        Get
            If TypeOf (objComponent) Is Spur Then
                ' Like the approach length, this shows the recess value stored by the most recent
                ' dblContactRatio evaluation.
                Contact_Length_Recess = Format(dblRecessLength, strDecimals & LengthUnits)
            Else
                Contact_Length_Recess = "n/a"
            End If
        End Get
    End Property

    <Category("Spur")>
    <PropertyOrder(214)>
    <Description("Contact Ratio is the ratio of the arc of action to the circular pitch..  This value should be well over 1.0 to assure a smooth transfer of load from one pair of teeth to the next pair of teeth.")>
    Public ReadOnly Property Contact_Ratio() As String
        Get
            If TypeOf (objComponent) Is Spur Then
                ' This is the transverse ratio only; the face part is shown separately under
                ' Contact_Ratio_Face.
                Return Format(dblContactRatio, "0.0000")
            Else
                Return "n/a"
            End If
        End Get
    End Property

    <Category("Spur")>
    <PropertyOrder(218)>
    <Description("Contact Ratio Face is the face contact ratio for a helical gear set.")>
    Public ReadOnly Property Contact_Ratio_Face() As String
        Get
            If TypeOf (objComponent) Is Spur Then
                Return Format(dblContactRatioFace, "0.0000")
            Else
                Return "n/a"
            End If
        End Get
    End Property
    ''' <summary>
    ''' For a Spur-Spur pair with a Gear mate, the face ratio is recomputed directly, using the same
    ''' formula as dblContactRatio. In every other case it returns the stored m_dblContactRatioFace,
    ''' which the outer Else of dblContactRatio resets to 0.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblContactRatioFace As Double
        Get
            If Not objParentAssyPosition Is Nothing And TypeOf objComponent Is Spur Then
                If TypeOf objParentAssyPosition.objComponent Is Spur Then
                    Dim objMe As Spur
                    Dim objParent As Spur

                    objMe = CType(objComponent, Spur)
                    objParent = CType(objParentAssyPosition.objComponent, Spur)
                    If intMateType = MateType.Gear Then
                        'Contact width
                        Dim dblW As Double

                        dblW = objMe.dblFaceWidth
                        If dblW > objParent.dblFaceWidth / objParent.Inch * objMe.Inch Then
                            dblW = objParent.dblFaceWidth / objParent.Inch * objMe.Inch
                        End If
                        Return dblW * Math.Tan(objMe.dblHelicalAngle * DegToRad) / objMe.dblCirclePitch
                    End If
                End If
            End If
            dblContactRatioFace = m_dblContactRatioFace
        End Get
    End Property

    <Category("Spur")>
    <PropertyOrder(217)>
    <Description("Contact Ratio Total is the total contact ratio for a helical gear set.")>
    Public ReadOnly Property Contact_Ratio_Total() As String
        Get
            If TypeOf (objComponent) Is Spur Then
                ' The total is the transverse ratio plus the face ratio.
                Return Format(dblContactRatio + dblContactRatioFace, "0.0000")
            Else
                Return "n/a"
            End If
        End Get
    End Property

    <Category("Spur")>
    <PropertyOrder(219)>
    <Description("Highest point of single tooth contact")>
    Public ReadOnly Property HPSTC() As String
        Get
            If TypeOf (objComponent) Is Spur Then
                ' This passes Index 0 and Index 1 to dblHPSTC, where every Index other than -1
                ' takes the same branch.
                Return "Me: " & Format(dblHPSTC(0), "0.0000") & "  My Parent: " & Format(dblHPSTC(1), "0.0000")
            Else
                Return "n/a"
            End If

        End Get
    End Property

    ''' <summary>
    ''' Returns atan(tan(tip angle) - 2pi/N), where the tip angle is arccos(N * cos(design angle) /
    ''' (Do * P)), which equals arccos(Db/Do). Index 0 uses objMe and Index 1 uses objP; any other
    ''' Index returns 0. Do is divided by Inch before it is multiplied by the diametral pitch.
    ''' </summary>
    Public ReadOnly Property dblTanC(objMe As Spur, objP As Spur, Index As Integer) As Double
        Get
            Dim dblB As Double
            Dim dblA As Double
            dblB = 0.0#
            dblA = 0.0#
            If Index = 0 Then 'Active Radius = SAP of Ring Profile
                dblB = Formulas.ArcCos(objMe.intNumberOfTeeth * Math.Cos(objMe.dblPressureAngle * DegToRad) / (objMe.dblMajorDiameter / objMe.Inch * objMe.dblDiametralPitch))
                dblA = Math.Atan(Math.Tan(dblB) - 2 * Math.PI / objMe.intNumberOfTeeth)
            ElseIf Index = 1 Then 'Non Active Radius = SAP of Star Profile
                dblB = Formulas.ArcCos(objP.intNumberOfTeeth * Math.Cos(objP.dblPressureAngle * DegToRad) / (objP.dblMajorDiameter / objP.Inch * objP.dblDiametralPitch))
                dblA = Math.Atan(Math.Tan(dblB) - 2 * Math.PI / objP.intNumberOfTeeth)
            End If
            dblTanC = dblA
        End Get
    End Property
    ''' <summary>
    ''' Computes C = tan(design angle) - Nmate/N * (tan(mate tip angle) - tan(design angle)) and
    ''' returns C + 2pi/N, because tan(atan(C)) is C. It returns 0 only when both the rounded
    ''' pressure angles and the rounded diametral pitches differ; if either one matches, it
    ''' computes.
    ''' </summary>
    Public ReadOnly Property dblTanD(objMe As Spur, objParent As Spur, Index As Integer) As Double
        Get
            Dim objP As Spur
            Dim dblTemp2 As Double
            Dim dblC As Double
            Dim dblInvolute As Double
            objP = objParent
            If Not Math.Round(objMe.dblPressureAngle, 3) = Math.Round(objParent.dblPressureAngle, 3) Then
                If Not Math.Round(objMe.dblDiametralPitch, 3) = Math.Round(objParent.dblDiametralPitch, 3) Then
                    'Not the same, so don't calculate tan d
                    dblTanD = 0.0#
                    Exit Property
                End If
            End If
            'tan d part 4
            If Index = 0 Then 'Active Radius = SAP of Ring Profile
                ' For Index 0 the mate is the parent: its tooth count and tip diameter are
                ' combined with objMe's design angle and diametral pitch.
                dblTemp2 = objP.intNumberOfTeeth * Math.Cos(objMe.dblPressureAngle * DegToRad) / (objP.dblMajorDiameter / objP.Inch * objMe.dblDiametralPitch)
                dblTemp2 = Formulas.ArcCos(dblTemp2)
                dblC = Math.Tan(objMe.dblPressureAngle * DegToRad) - objP.intNumberOfTeeth / objMe.intNumberOfTeeth * (Math.Tan(dblTemp2) - Math.Tan(objMe.dblPressureAngle * DegToRad))
                dblInvolute = Math.Atan(dblC)
                dblTanD = Math.Tan(dblInvolute) + 2.0# * Math.PI / objMe.intNumberOfTeeth
            ElseIf Index = 1 Then 'Non Active Radius = SAP of Star Profile
                ' For Index 1 the roles swap, so objMe's teeth and tip are combined with the
                ' parent's angle and pitch.
                dblTemp2 = objMe.intNumberOfTeeth * Math.Cos(objP.dblPressureAngle * DegToRad) / (objMe.dblMajorDiameter / objMe.Inch * objP.dblDiametralPitch)
                dblTemp2 = Formulas.ArcCos(dblTemp2)
                dblC = Math.Tan(objP.dblPressureAngle * DegToRad) - objMe.intNumberOfTeeth / objP.intNumberOfTeeth * (Math.Tan(dblTemp2) - Math.Tan(objP.dblPressureAngle * DegToRad))
                dblInvolute = Math.Atan(dblC)
                dblTanD = Math.Tan(dblInvolute) + 2.0# * Math.PI / objP.intNumberOfTeeth
            Else
                dblTanD = 0.0#
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns a single-tooth-contact diameter, or 0 when there is no parent, either component is
    ''' not a Spur, or the mate is not Gear. Index -1 measures on the parent's base circle. Every
    ''' other Index measures on this gear, using the parent's tip roll length less one base pitch.
    ''' </summary>
    Public ReadOnly Property dblHPSTC(Optional ByVal Index As Integer = 0) As Double
        Get
            Dim asParent As AssyPosition
            Dim dblPA As Double
            asParent = objParentAssyPosition

            If Not asParent Is Nothing And TypeOf objComponent Is Spur Then
                If TypeOf asParent.objComponent Is Spur Then
                    Dim objMe As Spur
                    Dim objParent As Spur
                    objMe = CType(objComponent, Spur)
                    objParent = CType(asParent.objComponent, Spur)
                    If intMateType = MateType.Gear Then
                        dblPA = dblWorkingPressureAngle(Me, asParent)
                        ' The parent's tooth count is taken as the input side; dblGearRatio = Nme
                        ' / Nparent scales the parent's radii up to this gear's radii.
                        Dim intNoTeethInput As Int16 = objParent.intNumberOfTeeth 'blessfully, the input part is the parent gear
                        Dim intNoTeethOutput As Int16 = objMe.intNumberOfTeeth

                        'ce1 = D17
                        Dim dblGearRatio As Double = CDbl(intNoTeethOutput) / CDbl(intNoTeethInput)
                        'ce2 = D14
                        Dim dblRpb As Double = objParent.dblPitchDiameter / 2.0#
                        'ce3 = D19
                        Dim dblRob As Double = dblRpb * dblGearRatio 'Why in the hell am I using ratio to calculate with

                        Dim radPressureAngleDesign As Double = objMe.dblPressureAngle * DegToRad
                        ' ce4 = L24
                        Dim alpha_n As Double = radPressureAngleDesign      'D8?
                        ' ce5 = N21
                        Dim radHand As Double = Math.Atan(Math.Tan(alpha_n) / 1.0#)   '3-hand)))       RIGHT 2-HAND LEFT
                        ' ce6 = D25
                        Dim dblRbm As Double = dblRpb * Math.Cos(radHand)
                        ' ce7 = D20
                        Dim dblRobm As Double = dblRbm * dblGearRatio

                        Dim dblC As Double = Me.dblCenterDistanceActual

                        ' ce8 = L29
                        Dim radAlfa As Double
                        If objMe.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                            ' For an external gear, cos(operating angle) = (Rb2 + Rb1) / C. For
                            ' example, base radii 1.8794 and 0.9397 at C = 3 give 0.9397, which is
                            ' 20 degrees.
                            radAlfa = Formulas.ArcCos((dblRobm + dblRbm) / dblC)
                        Else
                            ' For an internal gear the base radii are subtracted.
                            radAlfa = Formulas.ArcCos((dblRobm - dblRbm) / dblC)
                        End If
                        'ce9 = D23
                        Dim dblPb1 As Double = 2 * Math.PI * dblRbm / intNoTeethInput
                        'ce10 = D12
                        Dim dblPb As Double = Math.PI * Math.Cos(alpha_n) / objMe.dblDiametralPitch
                        'ce11 = L31
                        Dim B9 As Double = Formulas.ArcCos(dblPb / dblPb1)
                        'Check critial radii
                        'ce12 = D17
                        Dim Rkm As Double
                        If objMe.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                            Rkm = objMe.dblMajorDiameter / 2.0#
                        Else
                            ' An internal gear's teeth point inward, so its minor radius takes the
                            ' place of the tip radius.
                            Rkm = objMe.dblMinorDiameter / 2.0#
                        End If

                        'ce13 = D15
                        Dim Rnm As Double = objParent.dblMajorDiameter / 2.0#
                        'ce14 = D21
                        Dim RNP1 As Double = (Rnm ^ 2 - dblRbm ^ 2) ^ 0.5
                        'ce15 = D24
                        Dim dblPb2 As Double = RNP1 - dblPb1
                        'ce16 = D18
                        Dim dblRkb As Double = dblC * Math.Sin(radAlfa)

                        Dim dblE101 As Double
                        If objMe.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                            ' For an external gear, E101 is the line-of-action length less this
                            ' gear's tip roll length; the sign is flipped for the internal case.
                            dblE101 = dblRkb - (Rkm ^ 2 - dblRobm ^ 2) ^ 0.5
                        Else
                            dblE101 = -(dblRkb - (Rkm ^ 2 - dblRobm ^ 2) ^ 0.5)
                        End If
                        Dim dblPb3 As Double = dblE101 + dblPb1
                        Dim dblC2 As Double = 0.0#

                        ' Index -1 places the point on the parent's base circle; every other Index
                        ' places it on this gear's base circle.
                        If Index = -1 Then
                            dblC2 = Math.Sqrt(dblRbm ^ 2 + dblPb3 ^ 2)
                        Else
                            ' For example, take a 20-tooth parent at P 10 (Rpb 1, tip 1.1) with 40
                            ' teeth here, 20 degrees and C = 3. Then Pb1 = 0.2952, Pb2 = 0.2766
                            ' and Rkb = 1.0261, so sqrt(1.8794^2 + 0.7495^2) = 2.023 and the
                            ' diameter is 4.047.
                            dblC2 = Math.Sqrt(dblRobm ^ 2 + (dblRkb - dblPb2) ^ 2)
                        End If
                        ' The radius is doubled so the caller gets a diameter.
                        Return dblC2 * 2
                        '   This version of Active Clearance Profile has been validated,  Nov 2004
                        '   Note: The E101 part was commented out in the 1998 ver of R&M
                        '   It is included in NEW version (See Paper).

                    End If
                End If
            End If

            ' This is reached when there is no parent, either component is not a Spur, or the mate
            ' is not Gear.
            Return 0.0#
        End Get
    End Property
    ''' <summary>
    ''' Builds the lowest-point-of-single-tooth-contact text by calling dblLPSTC_2 twice with the
    ''' two positions swapped. The flag passed is False when this gear is internal and True
    ''' otherwise. Both calls write into the same local output variables, so the second call
    ''' overwrites the first call's outputs.
    ''' </summary>
    <Category("Spur")>
    <PropertyOrder(220)>
    <Description("Lowest point of single tooth contact")>
    Public ReadOnly Property LPSTC() As String
        Get
            Dim dblMe As Double, dblParent As Double
            Dim dblMeExteriorChordLength As Double, dblMeExteriorChordHeight As Double
            Dim dblParentExteriorChordLength As Double, dblParentExteriorChordHeight As Double
            ' This local variable shadows the class property dblContactRatio inside this getter,
            ' so the property is not evaluated here.
            Dim dblContactRatio As Double
            If TypeOf (objComponent) Is Spur Then
                Dim objMeSp As Spur
                Dim objParentSp As Spur
                'use LPSTC as straight line in perpendicular between centers that passes through both pitch circles, the distance to the mesh of these 2 lines is the LPSTC

                'alternatively you could calculate the distance between gear centers, deduct the pitch radii and we now have the radial clearance.
                'Now calculate the distance from the tooth pitch points that would intersect with contact.
                'The Arc between this intercection and the pitch point is the LPSTC

                'you can now turn this arc into linear distance using pi r^2
                Dim apParent As AssyPosition
                apParent = objParentAssyPosition
                ' A missing parent and a non-Spur parent both show upper-case "N/A", while a
                ' non-Spur component shows lower-case "n/a".
                objMeSp = CType(objComponent, Spur)
                'Spur Rotation charactoristics
                If Not apParent Is Nothing Then
                    If TypeOf apParent.objComponent Is Spur Then
                        objParentSp = CType(apParent.objComponent, Spur)
                        If objMeSp.External_Internal_Rack = Spur.ExternalInternalRack.Internal Or objParentSp.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then

                            If objMeSp.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                'Me then Parent
                                'Here I'm Internal and My parent is what I rotate inside
                                Return "Me: " & Format(dblLPSTC_2(Me, objMeSp, apParent, objParentSp, False, dblMe, dblParent, dblMeExteriorChordLength, dblMeExteriorChordHeight, dblParentExteriorChordLength, dblParentExteriorChordHeight, dblContactRatio), "0.0000") & "  My Parent: " & Format(dblLPSTC_2(apParent, objParentSp, Me, objMeSp, False, dblMe, dblParent, dblMeExteriorChordLength, dblMeExteriorChordHeight, dblParentExteriorChordLength, dblParentExteriorChordHeight, dblContactRatio), "0.0000")
                            Else
                                'Parent then me
                                Return "Me: " & Format(dblLPSTC_2(apParent, objParentSp, Me, objMeSp, True, dblMe, dblParent, dblMeExteriorChordLength, dblMeExteriorChordHeight, dblParentExteriorChordLength, dblParentExteriorChordHeight, dblContactRatio), "0.0000") & "  My Parent: " & Format(dblLPSTC_2(Me, objMeSp, apParent, objParentSp, True, dblMe, dblParent, dblMeExteriorChordLength, dblMeExteriorChordHeight, dblParentExteriorChordLength, dblParentExteriorChordHeight, dblContactRatio), "0.0000")
                            End If
                        Else
                            ' An external pair uses the same parent-first order and True flag as
                            ' an external gear turning inside an internal parent.
                            Return "Me: " & Format(dblLPSTC_2(apParent, objParentSp, Me, objMeSp, True, dblMe, dblParent, dblMeExteriorChordLength, dblMeExteriorChordHeight, dblParentExteriorChordLength, dblParentExteriorChordHeight, dblContactRatio), "0.0000") & "  My Parent: " & Format(dblLPSTC_2(Me, objMeSp, apParent, objParentSp, True, dblMe, dblParent, dblMeExteriorChordLength, dblMeExteriorChordHeight, dblParentExteriorChordLength, dblParentExteriorChordHeight, dblContactRatio), "0.0000")
                        End If
                    Else
                        Return "N/A"
                    End If
                Else
                    Return "N/A"
                End If
            Else
                Return "n/a"
            End If
        End Get
    End Property

End Class
'Gear Geometry and Kinematics of Helical Gears from German V.F.Z.G. 1995
