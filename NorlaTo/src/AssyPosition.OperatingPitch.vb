' Computes the meshing geometry of an assembly position whose component is a Spur: the operating
' pitch diameters of the gear pair, the center distance and the working depth. The calculated
' center distance looks up the mate by name through Formulas.GetAPbyName and works from both
' gears' tooth counts, diametral pitch, pressure angle and tooth thicknesses.
' dblCenterDistanceActual either adds a stored extension to that result or replaces it with a
' locked value. The pitch diameter and working depth read dblCenterDistanceActual, so changes to
' either gear or to the lock state show up on their next read. These computed properties return 0
' when the component is not a Spur or the mate type is not Gear.
Imports System.Math
Imports System.Windows
Imports System.ComponentModel
Imports NorlaTo.Spur
Imports NorlaTo.OrderedPropertyGrid

'Public AssyPosition to be placed in Collection
Partial Public Class AssyPosition


    ''' <summary>
    ''' Splits the actual center distance between the two gears in proportion to tooth count: True
    ''' gives this gear's operating pitch diameter, False gives the mate's. Example with two
    ''' external gears, 20 and 40 teeth, at a center distance of 3: this gear gets 2*3*20/60 = 2.0
    ''' and the mate gets 4.0.
    ''' </summary>
    <Browsable(False)> Default Public ReadOnly Property dblOperatingPitchDiameter(ByVal blnMe As Boolean) As Double
        Get
            Dim objComponent As Object = Me.objComponent()

            If TypeOf objComponent Is Spur Then
                If Me.intMateType = NorlaTo.MateType.Gear Then
                    Dim objSpur As Spur = DirectCast(objComponent, Spur)
                    ' With no mate named, only this gear's nominal pitch diameter is returned, and
                    ' it is returned for either value of blnMe.
                    If Me.strMate = "" Or Me.strMate = "None" Then

                        Return objSpur.dblPitchDiameter
                    End If
                    ' A mate name that matches no assembly position gives 0 rather than the
                    ' nominal diameter.
                    Dim objAssyPosition As AssyPosition = Formulas.GetAPbyName(Me.strMate)
                    If objAssyPosition Is Nothing Then
                        Return 0
                    End If
                    Dim objMate As Object = objAssyPosition.objComponent
                    If (objMate IsNot Nothing) Then
                        If TypeOf objMate Is Spur Then
                            If Me.intMateType = NorlaTo.MateType.Gear Then
                                ' Guards the external-external division, where the sum of the
                                ' tooth counts is the denominator.
                                If objSpur.intNumberOfTeeth + objMate.intNumberOfTeeth = 0 Then Return 0
                                ' An external gear against an internal or face mate uses the
                                ' tooth-count difference, since the pitch circles are on the same
                                ' side. Example: a 20-tooth pinion in a 60-tooth ring at center
                                ' distance 2 gives 2*2*20/40 = 2 and 2*2*60/40 = 6.
                                If objSpur.External_Internal_Rack = ExternalInternalRack.External Then
                                    If objMate.External_Internal_Rack = ExternalInternalRack.External Then
                                        If blnMe Then Return dblCenterDistanceActual * objSpur.intNumberOfTeeth / (objSpur.intNumberOfTeeth + objMate.intNumberOfTeeth) * 2
                                        Return dblCenterDistanceActual * objMate.intNumberOfTeeth / (objSpur.intNumberOfTeeth + objMate.intNumberOfTeeth) * 2
                                    End If
                                    If objMate.External_Internal_Rack = ExternalInternalRack.Face Then
                                        If blnMe Then Return dblCenterDistanceActual * objSpur.intNumberOfTeeth / (-objSpur.intNumberOfTeeth + objMate.intNumberOfTeeth) * 2
                                        Return dblCenterDistanceActual * objMate.intNumberOfTeeth / (-objSpur.intNumberOfTeeth + objMate.intNumberOfTeeth) * 2
                                    End If
                                    ' Any other mate kind of an external gear is handled with the
                                    ' same difference formula as the face case.
                                    If blnMe Then Return dblCenterDistanceActual * objSpur.intNumberOfTeeth / (-objSpur.intNumberOfTeeth + objMate.intNumberOfTeeth) * 2
                                    Return dblCenterDistanceActual * objMate.intNumberOfTeeth / (-objSpur.intNumberOfTeeth + objMate.intNumberOfTeeth) * 2

                                End If


                                ' Reached when this gear is not external; the difference is taken
                                ' as this gear's teeth minus the mate's.
                                If blnMe Then Return dblCenterDistanceActual * objSpur.intNumberOfTeeth / (objSpur.intNumberOfTeeth - objMate.intNumberOfTeeth) * 2
                                Return dblCenterDistanceActual * objMate.intNumberOfTeeth / (objSpur.intNumberOfTeeth - objMate.intNumberOfTeeth) * 2

                            End If
                            If blnMe Then Return objSpur.dblPitchDiameter
                        Else
                            ' When the mate is missing or not a Spur, False falls through to 0.
                            If blnMe Then Return objSpur.dblPitchDiameter
                        End If
                    Else
                        If blnMe Then Return objSpur.dblPitchDiameter
                    End If
                End If
            End If
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' Recomputes the operating center distance from both gears on every read. The result is scaled
    ''' by objGear.Inch on the involute paths. The setter stores into m_dblCenterDistanceSpur, and
    ''' the getter does not read that value.
    ''' </summary>
    <Browsable(False)> Public Property dblCenterDistanceCalculated() As Double
        Get
            Dim objComponent As Object = Me.objComponent()

            If TypeOf objComponent Is Spur Then
                If Me.intMateType = NorlaTo.MateType.Gear Then
                    Dim objGear As Spur = DirectCast(objComponent, Spur)
                    Dim objAssyPosition As AssyPosition = Formulas.GetAPbyName(Me.strMate)
                    Dim objMate As Object
                    If objAssyPosition Is Nothing Then
                        objMate = Nothing
                    Else
                        objMate = objAssyPosition.objComponent
                    End If

                    ' A mate that cannot be found leaves objMate as Nothing, so this test fails
                    ' and the result is 0.
                    If TypeOf objMate Is Spur Then
                        Dim dblIA As Double = objGear.dblPressureAngle * (PI / 180)
                        Dim dblThickness As Double
                        Dim dblThicknessMate As Double
                        Dim intNumberOfTeeth As Int16
                        Dim intMateNumberOfTeeth As Int16

                        ' For a rack pair, the distance is the external gear's pitch radius (teeth
                        ' / (2 * diametral pitch)) plus its addendum modification, measured to the
                        ' rack's pitch line. This branch is not multiplied by Inch.
                        If objMate.External_Internal_Rack = ExternalInternalRack.External And objGear.External_Internal_Rack = ExternalInternalRack.Rack Then
                            '#####################################MATE IS EXTERNAL AND SELF IS RACKER (CALCULATING MATE AP)

                            With DirectCast(objMate, Spur)
                                Return .intNumberOfTeeth / (2 * .dblDiametralPitch) + .dblAddendumModification
                            End With

                        ElseIf objGear.External_Internal_Rack = ExternalInternalRack.External And objMate.External_Internal_Rack = ExternalInternalRack.Rack Then

                            '#############EXTERNAL RACK####################
                            With objGear
                                Return .intNumberOfTeeth / (2 * .dblDiametralPitch) + .dblAddendumModification
                            End With

                        ElseIf objMate.External_Internal_Rack = ExternalInternalRack.Internal Or _
                                objGear.External_Internal_Rack = ExternalInternalRack.Internal Then


                            ' Orders the pair so that intMateNumberOfTeeth and dblThicknessMate
                            ' always belong to the internal gear, whichever side of the mesh it is
                            ' on, and intNumberOfTeeth and dblThickness to the other gear.
                            If objMate.External_Internal_Rack = ExternalInternalRack.Internal Then
                                'STANDARD INTEGRITY

                                If objGear.Gear_Standard = NorlaTo.Spur.Standards.DIN_867 Then


                                    'This gear is being input at the base metric values and needs to be converted to inches for calculations
                                    dblThickness = ((objGear.dblToothThickness + objGear.dblBacklash + objGear.intDINUpperToothThicknessAllowance / 1000 _
                                                    / Cos(objMate.dblhelicalangle * (PI / 180)))) / objGear.Inch
                                    ' For DIN_867 gears, the tooth thickness gets backlash plus
                                    ' the upper allowance; the allowance alone is divided by 1000
                                    ' and by the cosine of a helix angle, and the sum is then
                                    ' divided by Inch.
                                    dblThicknessMate = (objMate.dblToothThickness + objMate.dblBacklash + objMate.intDINUpperToothThicknessAllowance _
                                  / 1000 / Cos(objGear.dblHelicalAngle * (PI / 180))) / objMate.inch
                                    'THESE ARE CURRENTLY INCHES

                                Else

                                    dblThickness = (objGear.dblToothThickness + objGear.dblBacklash) / objGear.Inch
                                    dblThicknessMate = (objMate.dblToothThickness + objMate.dblBacklash) / objMate.inch

                                End If

                                ' This gear is the pinion here, so its teeth go in the
                                ' non-internal slot.
                                intNumberOfTeeth = objGear.intNumberOfTeeth
                                intMateNumberOfTeeth = objMate.intNumberOfTeeth

                            Else
                                'INTERNAL GEAR

                                If objGear.Gear_Standard = NorlaTo.Spur.Standards.DIN_867 Then

                                    dblThicknessMate = (objGear.dblToothThickness + objGear.dblBacklash + objGear.intDINUpperToothThicknessAllowance / 1000 _
                                                    / Cos(objMate.dblhelicalangle * (PI / 180))) / objGear.Inch
                                    dblThickness = (objMate.dblToothThickness + objMate.dblBacklash + objMate.intDINUpperToothThicknessAllowance _
                                  / 1000 / Cos(objGear.dblHelicalAngle * (PI / 180))) / objMate.inch
                                    'THESE ARE CURRENTLY INCHES


                                Else


                                    dblThicknessMate = (objGear.dblToothThickness + objGear.dblBacklash) / objGear.Inch
                                    dblThickness = (objMate.dblToothThickness + objMate.dblBacklash) / objMate.inch

                                End If
                                ' This gear is the internal one, so the counts swap roles relative
                                ' to the branch above.
                                intMateNumberOfTeeth = objGear.intNumberOfTeeth
                                intNumberOfTeeth = objMate.intNumberOfTeeth

                            End If
                            ' From here on, the internal pair uses the mate's pressure angle and
                            ' diametral pitch.
                            dblIA = objMate.dblPressureAngle * (PI / 180)
                            Dim dblInvIAm As Double = Tan(dblIA) - dblIA
                            Dim dblInvIA As Double
                            ' With equal tooth counts the divisor would be zero; k below is then
                            ' 0, so the returned distance is 0.
                            If (intMateNumberOfTeeth - intNumberOfTeeth) = 0 Then
                                dblInvIA = 0
                            Else
                                ' For an internal pair, the involute of the operating pressure
                                ' angle is inv(a0) - (P*(s1+s2) - PI)/(z2 - z1). When P*(s1+s2)
                                ' equals PI, the correction term vanishes and inv(a0) is passed on
                                ' unchanged.
                                dblInvIA = dblInvIAm - ((objMate.dblDiametralPitch * (dblThicknessMate + dblThickness)) - ((PI))) / (intMateNumberOfTeeth - intNumberOfTeeth)
                            End If

                            ' The Involute result is used as the operating pressure angle in
                            ' radians in the cosine ratio below.
                            Dim s As Double = Formulas.Involute(dblInvIA)
                            Dim k As Double = (intMateNumberOfTeeth - intNumberOfTeeth) / (2 * objMate.dblDiametralPitch)


                            ' Center distance = (z2 - z1)/(2P) * cos(a0)/cos(aw), converted with
                            ' this gear's Inch factor.
                            Return Cos(objMate.dblPressureAngle * (PI / 180)) / Cos(s) * k * objGear.Inch




                        Else

                            '###################### spur/gear external combo 
                            dblIA = objMate.dblPressureAngle * (PI / 180)

                            ' The involute of the standard pressure angle is tan(a) - a. Example:
                            ' a 20 degree angle (0.3491 rad) gives 0.3640 - 0.3491, about 0.0149.
                            Dim dblInvIAm As Double = Tan(dblIA) - dblIA


                            Dim dblThicknessThis As Double
                            Dim dblThicknessMateGear As Double

                            'combination of metric gears input and non-metric gears
                            If objGear.Gear_Standard = NorlaTo.Spur.Standards.DIN_867 Then
                                'metric this gear
                                dblThicknessThis = (objMate.dblToothThickness + objMate.dblBacklash + objMate.intDINUpperToothThicknessAllowance _
                                                    / 1000 / Cos(objMate.dblhelicalangle * (PI / 180))) / objMate.inch
                                ' The DIN_867 test is made on this gear only, yet the mate's
                                ' thickness is also built with DIN allowances when it passes.
                                dblThicknessMateGear = (objGear.dblToothThickness + objGear.dblBacklash + objGear.intDINUpperToothThicknessAllowance _
                                                     / 1000 / Cos(objGear.dblHelicalAngle * (PI / 180))) / objGear.Inch
                            Else
                                dblThicknessThis = (objMate.dblToothThickness + objMate.dblBacklash) / objMate.inch
                                dblThicknessMateGear = (objGear.dblToothThickness + objGear.dblBacklash) / objGear.Inch
                            End If
                            'this formula only applies to non-metric gear input
                            Dim dblInvIA As Double = dblInvIAm + (objGear.dblDiametralPitch * (dblThicknessThis + dblThicknessMateGear) - PI) / (objMate.intNumberOfTeeth + objGear.intNumberOfTeeth)

                            ' The nominal center distance is (z1 + z2)/(2P). Example: 20 and 40
                            ' teeth at P = 10 give 60/20 = 3.
                            Dim numerator As Double = objMate.intNumberOfTeeth + objGear.intNumberOfTeeth
                            Dim denominator As Double = 2 * objGear.dblDiametralPitch
                            Dim fraction As Double = numerator / denominator

                            Dim resultInvIA As Double = Formulas.Involute(dblInvIA)

                            ' When thicknesses plus backlash sum to exactly PI/P, the involute
                            ' correction is zero and the result stays near the nominal 3 in the
                            ' example above, times Inch.
                            Return Cos(objGear.dblPressureAngle * (PI / 180)) / Cos(resultInvIA) * fraction * objGear.Inch

                        End If

                    Else
                        ' Center distance is 0 whenever the mate is not a Spur.
                        Return 0
                        'Center distance cannot be calculated without a mate gear

                    End If
                End If
            End If
            Return 0
        End Get
        Set(value As Double)
            m_dblCenterDistanceSpur = value
        End Set
    End Property
    ''' <summary>
    ''' While locked, the extension is derived as the locked distance minus dblCenterDistanceSpur,
    ''' and the stored extension is neither read nor changed.
    ''' </summary>
    <Browsable(False)> Public Property dblCenterDistanceExtension() As Double
        Get
            If blnCenterDistanceLocked Then
                Return m_dblCenterDistanceLocked - dblCenterDistanceSpur
            Else
                Return m_dblCenterDistanceExtension
            End If
        End Get
        Set(value As Double)
            m_dblCenterDistanceExtension = value
        End Set
    End Property
    ''' <summary>
    ''' When unlocked, the actual distance is the calculated one plus the extension, so it follows
    ''' later changes to the gears while keeping the offset.
    ''' </summary>
    <Browsable(False)> Public Property dblCenterDistanceActual() As Double
        Get
            If blnCenterDistanceLocked Then
                Return m_dblCenterDistanceLocked
            Else
                Return dblCenterDistanceCalculated + m_dblCenterDistanceExtension
            End If
        End Get
        Set(value As Double)
            ' When unlocked, the setter stores only the offset. Example: if the calculated
            ' distance is 3.00 and 3.05 is assigned, the extension becomes 0.05 and the getter
            ' then returns 3.05.
            If blnCenterDistanceLocked Then
                m_dblCenterDistanceLocked = value
            Else
                Me.dblCenterDistanceExtension = value - Me.dblCenterDistanceCalculated
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shown in the property grid's Spur category, ordered by the PropertyOrderAttribute value.
    ''' </summary>
    <Category("Spur"), PropertyOrderAttribute(222), Description("")>
    Public ReadOnly Property Gear_Type() As GearType
        Get
            Return Me.GearType
        End Get
    End Property
    <Category("Spur"), PropertyOrderAttribute(221), Description("Working Depth is the length of the tooth that engages the mating gear.")>
    Public ReadOnly Property Working_Depth() As String
        Get
            ' Formats the depth with the decimal pattern strDecimals followed by the LengthUnits
            ' suffix.
            Return Format(dblWorkingDepth(intInstance), strDecimals & LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' Working depth is measured against the parent assembly position's gear, not against the mate
    ''' named in strMate. It is 0 without a parent, when either component is not a Spur, or when the
    ''' mate type is not Gear.
    ''' </summary>
    Public ReadOnly Property dblWorkingDepth(ByVal myInstance As Int16) As Double
        Get
            Dim objParent As AssyPosition = Me.objParentAssyPosition
            If (Not objParent Is Nothing And TypeOf Me.objComponent Is Spur) Then
                If TypeOf objParent.objComponent Is Spur Then
                    Dim objQGear As Spur = DirectCast(Me.objComponent, Spur)
                    Dim objPGear As Spur = DirectCast(objParent.objComponent, Spur)
                    If Me.intMateType = NorlaTo.MateType.Gear Then
                        ' An internal gear on either side gives the center distance plus the
                        ' external tip radius minus the internal gear's minor radius.
                        If objQGear.External_Internal_Rack = ExternalInternalRack.Internal Then Return Me.dblCenterDistanceActual + (objPGear.dblMajorDiameter / 2) - (objQGear.dblMinorDiameter / 2)
                        If objPGear.External_Internal_Rack = ExternalInternalRack.Internal Then Return Me.dblCenterDistanceActual + (objQGear.dblMajorDiameter / 2) - (objPGear.dblMinorDiameter / 2)

                        ' Against a rack, the depth is twice the amount by which the gear's tip
                        ' radius exceeds the distance to the rack.
                        If objPGear.External_Internal_Rack = ExternalInternalRack.Rack Then
                            Return ((objQGear.dblMajorDiameter / 2) - Me.dblCenterDistanceActual) * 2
                        End If
                        If objQGear.External_Internal_Rack = ExternalInternalRack.Rack Then
                            Return ((objPGear.dblMajorDiameter / 2) - Me.dblCenterDistanceActual) * 2

                        End If
                        ' Two external gears overlap by the sum of their tip radii minus the
                        ' center distance. Example: tip diameters 2.2 and 4.2 at a distance of 3
                        ' give 3.2 - 3 = 0.2.
                        Return (objQGear.dblMajorDiameter + objPGear.dblMajorDiameter) / 2 - Me.dblCenterDistanceActual
                    End If
                End If
            End If
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' Returns False only when myAP1 is the direct parent of myAP2 and True in every other case; it
    ''' reads no state of the instance itself.
    ''' </summary>
    Public ReadOnly Property isParent(ByVal myAP1 As AssyPosition, myAP2 As AssyPosition) As Boolean
        Get
            If myAP2.objParentAssyPosition Is myAP1 Then
                Return False
            Else
                Return True
            End If

        End Get
    End Property


End Class
