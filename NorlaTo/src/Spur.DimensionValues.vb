Imports System.ComponentModel

Partial Public Class Spur
    Inherits Materials

    ''' <summary>
    '''  Returns the tooth thickness if sized so the HPSTC is through point specified. Returns 0 if pitch diameter is below 0.0001
    ''' </summary>
    ''' <param name="objSpurPinion">The mating spur pinion.</param>
    ''' <param name="objAPSpurGear">The assembly parameters for spur gears.</param>
    ''' <value></value>
    ''' <returns>Tooth thickness</returns>
    ''' <remarks></remarks>
    ReadOnly Property dblToothThicknessAtHPSTC(ByVal objSpurPinion As Spur, ByVal objAPSpurGear As AssyPosition) As Double
        Get
            ' Guards the division by the pitch diameter in the half-thickness angle below.
            If dblPitchDiameter < 0.0001 Then Return 0
            ' Thick of gear at single tooth contact point using PAT
            Dim dblTCDiameter As Double, dblPin As Double
            ' An identical pair, with equal tooth count and equal thickness, takes the contact
            ' diameter from the -1 form of dblHPSTC; any other pair uses the default form.
            If Me.intNumberOfTeeth = objSpurPinion.intNumberOfTeeth And _
            Me.dblToothThickness = objSpurPinion.dblToothThickness Then
                dblTCDiameter = objAPSpurGear.dblHPSTC(-1)
            Else
                dblTCDiameter = objAPSpurGear.dblHPSTC
            End If

            Dim dblSPTCRollAng As Double = Formulas.dblRollAngle(dblTCDiameter / 2, dblBaseDiameter)

            ' Angles here stay in degrees until the final trig call, matching the 360 factor
            ' used for the thickness angle.
            dblPin = Formulas.dblRollAngle(dblPitchDiameter / 2, dblBaseDiameter) - dblPressureAngle

            Dim dblThickHalf As Double
            ' Half the tooth thickness as an arc angle in degrees. Example: thickness 0.2 on
            ' PD 4 gives 0.1 / 12.566 * 360 = 2.865 degrees.
            dblThickHalf = dblToothThickness / 2 / (dblPitchDiameter * Math.PI) * 360
            dblPin += dblThickHalf

            'calculation of modified tooth thickness
            Dim dblTempTT_Delta As Double
            ' Angular offset, in degrees, between the contact point's roll angle and the tooth
            ' centre. It is converted to radians only at the trig calls.
            dblTempTT_Delta = dblSPTCRollAng - dblPin
            ' Tangent length from the base circle to the contact point. A contact diameter
            ' below the base diameter makes the root argument negative, and the result is NaN.
            Dim dblSingleToothContactB As Double = Math.Sqrt((dblTCDiameter / 2) ^ 2 - (dblBaseDiameter / 2) ^ 2)
            ' The absolute value makes the result independent of the offset's sign; doubling
            ' turns the half chord into a full thickness.
            Return Math.Abs((Math.Sin(dblTempTT_Delta * Tools.Conversions.Degree) * (dblBaseDiameter / 2) - dblSingleToothContactB * Math.Cos(dblTempTT_Delta * Tools.Conversions.Degree)) * 2)
        End Get
    End Property

    ''' <summary>
    ''' Returns the tooth thickness measured along the normal. This is the old normal tooth thickness.
    ''' </summary>
    ''' <value></value>
    ''' <returns>
    ''' Normal tooth thickness.
    ''' </returns>
    ''' <remarks></remarks>
    <Browsable(False)> ReadOnly Property dblNormalToothThickness As Double
        Get
            Return dblToothThickness * dblHelicalFactor
        End Get
    End Property

    ''' <summary>
    ''' Addendum, measured normal to the face. Includes addendum modification.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Addendum.</returns>
    ''' <remarks>Manual for Spur gear on page 14</remarks>
    <Browsable(False)>
    Public Property dblAddendum() As Double
        Get
            ' Only Free_Form returns the stored value. For other standards the setter still
            ' writes m_dblAddendum, but the getter ignores it.
            If Gear_Standard = Standards.Free_Form Then
                Return m_dblAddendum
            Else
                ' Example with Inch equal to 1: coefficient 1 at normal pitch 10 gives 0.1. A
                ' 0.2 modification coefficient adds 0.02, and a topping of 0.005 subtracts,
                ' giving 0.115.
                Return dblNormalAddendum + dblAddendumModification - dblToppingAdjustment
            End If
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then m_dblAddendum = Value
        End Set
    End Property
    ''' <summary>
    ''' Gives the standard normal addendum from the base. This is the normal case definition.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Normal Addendum without addendum modification.</returns>
    <Browsable(False)>
    Public ReadOnly Property dblNormalAddendum() As Double
        Get
            ' The normal pitch starts at 0 and its setter rejects non-positive values. Until a
            ' pitch is set, this and the other pitch-based values divide by zero and give
            ' Infinity.
            Return dblAddendumCoef / dblNormalPitch * Inch
        End Get
    End Property

    ''' <summary>
    ''' Dedendum, measured normal to the face.
    ''' </summary>
    ''' <value></value>
    ''' <returns>nominal Dedendum</returns>
    <Browsable(False)>
    Public Property dblDedendum() As Double
        Get
            If Gear_Standard = Standards.Free_Form Then
                Return m_dblDedendum
            Else
                ' The same modification added to the addendum is taken off here, so
                ' modification shifts the tooth without changing whole depth.
                Return dblNormalDedendum - dblAddendumModification
            End If
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then m_dblDedendum = Value
        End Set
    End Property
    ''' <summary>
    ''' Gives the standard normal dedendum from the base. This is the normal case definition.
    ''' </summary>
    ''' <value></value>
    ''' <returns>normal Dedendum</returns>
    <Browsable(False)>
    Public ReadOnly Property dblNormalDedendum As Double
        Get
            ' Example with Inch equal to 1: (1 + 0.25) / 10 gives 0.125, plus any dedendum
            ' adder.
            Return ((dblAddendumCoef + dblClearanceCoef) / dblNormalPitch) * Inch + dblDedendumAdder
        End Get
    End Property
    ''' <summary>
    ''' Addendum plus dedendum, measured normal to the face.  Used for reference only although it could be useful for defining dimensions.
    ''' </summary>
    ''' <value></value>
    ''' <returns>whole depth</returns>
    <Browsable(False)>
    Public ReadOnly Property dblWholeDepth() As Double
        Get
            ' The modification cancels between addendum and dedendum. On standard gears only
            ' topping and the dedendum adder change this from the normal depth.
            Return dblAddendum + dblDedendum
        End Get
    End Property
    <Browsable(False)>
    Public Property dblFilletRadius As Double
        Get
            If Gear_Standard = Standards.Free_Form Then
                Return m_dblFilletRadius
            Else
                ' Non-free-form fillets scale with pitch just like the addendum: coefficient /
                ' normal pitch * Inch.
                Return dblFilletCoef / dblNormalPitch * Inch
            End If
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then m_dblFilletRadius = Value
        End Set
    End Property
    ''' <summary>
    ''' Radius at the tip (OD) of the tooth measured along the spur gear tooth centerline.
    ''' </summary>
    ''' <value>Sets the tooth tip radius.
    ''' </value>
    ''' <returns>Radius at the tip (OD) of the tooth</returns>
    ''' <remarks>Uses a format similar to the PITCH00 format.
    ''' The dblToothTipRadius takes the place of m_dblStream(10).</remarks>
    <Browsable(False)>
    Public Property dblToothTipRadius As Double
        Get
            If External_Internal_Rack = ExternalInternalRack.External Then
                Try
                    Return m_dblStream(10)
                Catch ex As Exception
                    ' A missing or short stream array is grown to 16 elements (indexes 0 to
                    ' 15), keeping existing values. That read returns 0, and later reads
                    ' return the stored slot.
                    ReDim Preserve m_dblStream(15)
                    Return 0
                End Try
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Double)
            Try
                ' A missing or short stream array is grown to 16 elements, as in the getter,
                ' keeping existing values, so the value is stored.
                m_dblStream(10) = value
            Catch ex As Exception
                ReDim Preserve m_dblStream(15)
                m_dblStream(10) = value
            End Try
        End Set
    End Property
    <Browsable(False)>
    Public Property dblCirclePitch As Double
        Get
            ' Example: DP 10 gives pi / 10 = 0.31416 times Inch.
            Return Math.PI / dblDiametralPitch * Inch
        End Get
        Set(ByVal value As Double)
            ' Non-positive values are ignored. The set goes through dblDiametralPitch, so mate
            ' pitches are updated too.
            If value > 0 Then _
                If Not blnLocked Then _
                dblDiametralPitch = Math.PI / value * Inch
        End Set
    End Property
    ''' <summary>
    ''' Normal addendum modification factors (loosely called "profile shift")
    ''' </summary>
    ''' <value>Sets the addendum modification coefficient from the addendum modification, if the normal pitch is not 0.</value>
    ''' <returns>
    ''' The addendum modification.
    ''' </returns>
    ''' <remarks>Message strings can be put into the gear's messages. 
    ''' Page 11 shows the addendum modification equation and 20 shows when addendum modification is used.
    ''' </remarks>
    <Browsable(False)>
    Public Property dblAddendumModification As Double
        Get
            ' This local is a message slot index, not a tooth count; it hides the property, so
            ' the real count at the tooth check below must be read as Me.intNumberOfTeeth.
            Dim intNumberOfTeeth As Short
            intNumberOfTeeth = 23
            ' Every read of this getter clears message slot 23 and then sets it again, and it
            ' does the same for slot 12. Any read of dblAddendum or dblDedendum on a standard
            ' gear refreshes both warnings.
            Me.strMessages(intNumberOfTeeth) = ""
            If External_Internal_Rack = ExternalInternalRack.Internal Then
                ' An internal gear with a coefficient above -0.1 is warned about tip
                ' interference.
                If dblAddModCoef > -0.1 Then
                    Me.strMessages(intNumberOfTeeth) = "The internal gear has little or no negative addendum modification.  This may cause tip interference with the mating gear."
                End If
            End If
            'Possible message if the addendum modification is not correct
            intNumberOfTeeth = 12
            Me.strMessages(intNumberOfTeeth) = ""
            If External_Internal_Rack = ExternalInternalRack.External Then
                ' The 20 degree stub and both 25 degree standards are excluded from the low
                ' tooth count warning.
                If Gear_Standard <> Standards.Stub_Involute_20deg And Gear_Standard <> Standards.Fine_Pitch_Involute_25deg _
                And Gear_Standard <> Standards.Coarse_Pitch_Involute_25deg Then
                    If Me.intNumberOfTeeth < 16 Then
                        If dblAddModCoef <= 0 Then
                            Me.strMessages(intNumberOfTeeth) = "The gear has no addendum modification.  This may cause undercutting and/or tip interference with the mating gear."
                        End If
                    End If
                End If
            End If
            ' Example with Inch equal to 1: coefficient 0.3 at normal pitch 8 gives 0.0375.
            Return (1 / dblNormalPitch) * Inch * dblAddModCoef
        End Get
        Set(ByVal Value As Double)
            ' Skipped at zero pitch to avoid dividing by zero. The coefficient setter then
            ' drops results with magnitude 2 or more.
            If dblNormalPitch <> 0 Then
                If Not blnLocked Then _
                dblAddModCoef = Value / ((1 / dblNormalPitch) * Inch)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Normal addendum modification factor (loosely called "profile shift").
    ''' </summary>
    ''' <value>If gear is a face gear, the value is zero.</value>
    ''' <returns>
    ''' Addendum modification factor
    ''' </returns>
    ''' <remarks></remarks>
    <Browsable(False)>
    Public Property dblAddModCoef As Double
        Get
            ' Face gears always read zero, whatever is stored.
            If External_Internal_Rack = ExternalInternalRack.Face Then
                Return 0
            Else
                Return m_dblAddModCoef
            End If
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then
                ' Values with magnitude 2 or more are dropped silently, and the old
                ' coefficient is kept.
                If Math.Abs(Value) < 2 Then
                    If m_dblAddModCoef <> Value Then
                        If Not blnLocked Then
                            IsDirty = True
                        End If
                    End If
                    m_dblAddModCoef = Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The addendum coefficient varies with standard. The value is common for all members of a mating pair.
    ''' </summary>
    ''' <value>Addendum Coefficient (Transaction T095)</value>
    ''' <returns>Standard range from 0.800 for DIN_3972A to 1.35 for VDI_2737</returns>
    ''' <remarks>Manual for Spur gear on page 6 LOC: dblAddendumCoef takes the place of p(95)
    ''' </remarks>
    <Browsable(False)>
    Public Property dblAddendumCoef As Double
        Get
            'This is the value that appears in the manual
            Select Case Gear_Standard
                ' Only these standards and the Case Else branch read the stored coefficient;
                ' the setter has no effect for the others.
                Case Standards.Free_Form, Standards.Coarse_Pitch_Involute_20deg
                    Return m_dblAddendumCoef
                Case Standards.DIN_3972A
                    Return 0.8
                Case Standards.DIN_780, Standards.MIL_G_17484, Standards.DIN_3960, Standards.SAE_AS_27242,
                 Standards.Fine_Pitch_Involute_20deg, Standards.Old_Prod_FPI_25deg, Standards.Stub_Involute_20deg
                    Return 1
                Case Standards.ISO_53_1974
                    Return 1.15
                Case Standards.Old_VDI_2204_02
                    Return 1.25
                Case Standards.VDI_2737
                    Return 1.35
                Case Standards.U_of_M_Rack, Standards.TMPP_Tandem_PCD_20deg, Standards.Fine_Pitch_Involute_25deg,
                 Standards.Coarse_Pitch_Involute_25deg
                    Return 1
                Case Standards.Company_Standard_1
                    ' User-enhanced standards take the coefficient from the custom standard
                    ' objects on objDraleLor.
                    Return objDraleLor.objCS1.dblAddendumCoefficient
                Case Standards.Company_Standard_2
                    Return objDraleLor.objCS2.dblAddendumCoefficient
                Case Standards.Company_Standard_3
                    Return objDraleLor.objCS3.dblAddendumCoefficient
                Case Else
                    Return m_dblAddendumCoef
            End Select
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then m_dblAddendumCoef = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the normal clearance coefficient.
    ''' </summary>
    ''' <value></value>
    ''' <returns>NORM-DEDEN-COEF (dblClearanceCoef) When NORM-STAND = FREE, then p(96)</returns>
    ''' <remarks>Manual for Spur gear on page 6 LOC: The value for the manual may come here or below.  The EXCEL manual should be the
    ''' one used for pass throughs. The normal dedendum uses the clearance coefficient directly.  Some places in program add to the clearance
    ''' coefficient.
    ''' </remarks>
    <Browsable(False)>
    Public Property dblClearanceCoef As Double
        Get
            'This is the value that appears in the manual
            Select Case Gear_Standard
                Case Standards.Free_Form, Standards.Coarse_Pitch_Involute_20deg
                    Return m_dblClearanceCoef
                Case Standards.DIN_3972A
                    Return 0.2
                Case Standards.DIN_780
                    ' For several standards the shaper method uses a larger clearance than
                    ' other methods.
                    If Manufacturing_Method = ManufacturingMethod.Shaper Then
                        Return 0.335
                    Else
                        Return 0.25
                    End If
                Case Standards.MIL_G_17484
                    If Manufacturing_Method = ManufacturingMethod.Shaper Then
                        Return 0.257
                    Else
                        Return 0.25
                    End If
                Case Standards.DIN_3960
                    If Manufacturing_Method = ManufacturingMethod.Shaper Then
                        Return 0.387
                    Else
                        Return 0.2
                    End If
                Case Standards.SAE_AS_27242
                    If Manufacturing_Method = ManufacturingMethod.Shaper Then
                        Return 0.297
                    Else
                        Return 0.2
                    End If
                Case Standards.Fine_Pitch_Involute_20deg
                    If Manufacturing_Method = ManufacturingMethod.Shaper Then
                        Return 0.257
                    Else
                        Return 0.2
                    End If
                Case Standards.Old_Prod_FPI_25deg
                    ' The stored value is used only when it is exactly the double 0.167. Any
                    ' other stored value, including a near miss, reads as 0.25.
                    If m_dblClearanceCoef <> 0.167 Then Return 0.25
                    Return m_dblClearanceCoef
                Case Standards.Stub_Involute_20deg, Standards.ISO_53_1974, Standards.Old_VDI_2204_02, Standards.VDI_2737
                    Return 0.33
                Case Standards.U_of_M_Rack
                    Return 0.25
                Case Standards.TMPP_Tandem_PCD_20deg
                    Return 0.439818
                Case Standards.Fine_Pitch_Involute_25deg, Standards.Coarse_Pitch_Involute_25deg
                    Return 0.25
                Case Standards.Company_Standard_1
                    Return objDraleLor.objCS1.dblClearanceCoefficient
                Case Standards.Company_Standard_2
                    Return objDraleLor.objCS2.dblClearanceCoefficient
                Case Standards.Company_Standard_3
                    Return objDraleLor.objCS3.dblClearanceCoefficient
                Case Else
                    Return m_dblClearanceCoef
            End Select
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then m_dblClearanceCoef = Value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property Gear_Type_Legacy As GearType
        Get
            Return m_intGearType
        End Get
    End Property

    <Browsable(False)>
    Public Property intNumberOfTeeth As Integer
        Get
            Return m_intNumberOfTeeth
        End Get
        Set(ByVal Value As Integer)
            ' The dirty flag is raised before the lock check, so a change refused by the lock
            ' still marks the gear dirty.
            If m_intNumberOfTeeth <> Value Then IsDirty = True
            If Not blnLocked Then m_intNumberOfTeeth = Value
        End Set
    End Property
    <Browsable(False)>
    ReadOnly Property intNumberOfTeethVitrual As Double
        Get
            ' Returns a Double: teeth divided by the helical factor.
            Return m_intNumberOfTeeth / dblHelicalFactor
        End Get
    End Property
    ' stores the number of teeth for the mating gear if the standard specifies one
    <Browsable(False)>
    Property intFaceGearMateTeeth As Integer
        Get
            ' Slot 9 of the integer stream. The array must hold at least 10 elements.
            Return m_intStream(9)
        End Get
        Set(ByVal value As Integer)
            If m_intStream(9) <> value Then IsDirty = True
            If Not blnLocked Then m_intStream(9) = value
        End Set
    End Property
    <Browsable(False)>
    Property intLoadingType As Integer
        Get
            ' Slot 11 of the integer stream. The array must hold at least 12 elements.
            Return m_intStream(11)
        End Get
        Set(ByVal Value As Integer)
            If m_intStream(11) <> Value Then IsDirty = True
            If Not blnLocked Then m_intStream(11) = Value
        End Set
    End Property
    '''<summary>This property returns or sets the diametral pitch.</summary>
    '''<value>When setting, NORM-PITCH (m_dblNormalPitch) is determine through relationship between normal pitch and diametral pitch.</value>
    '''<returns>Returns the diametral pitch or 0 if the helical factor is zero.</returns>
    '''<remarks>The display class for the diametral pitch varies according to the valud of the pitch as a comparison
    '''for the standard being used indicates if it is fine or coarse pitch.
    '''Occurances: 92
    '''</remarks>
    <Browsable(False)>
    Public Property dblDiametralPitch As Double
        Get
            ' Message slot 29 is rewritten on every read of the diametral pitch.
            Dim intIndex As Short = 29
            ' A normal pitch of exactly 20 never warns. Above 20 warns only under coarse
            ' standards, below 20 only under fine ones. The message shows the normal pitch,
            ' not the returned value.
            If m_dblNormalPitch > 20 Then
                If Gear_Standard = Standards.Coarse_Pitch_Involute_20deg Or Gear_Standard = Standards.Coarse_Pitch_Involute_25deg Then
                    'special case - messages cleared at start of one spur level
                    Me.strMessages(intIndex) = "A coarse pitch standard is selected but a diametral pitch of " & Format(m_dblNormalPitch, "#.00") & " is specified. "
                Else
                    Me.strMessages(intIndex) = ""
                End If
            ElseIf m_dblNormalPitch < 20 Then
                If Gear_Standard = Standards.Fine_Pitch_Involute_14deg Or Gear_Standard = Standards.Fine_Pitch_Involute_20deg Or Gear_Standard = Standards.Fine_Pitch_Involute_25deg Then
                    'special case - messages cleared at start of one spur level
                    Me.strMessages(intIndex) = "A fine pitch standard is selected but a diametral pitch of " & Format(m_dblNormalPitch, "#.00") & " is specified. "
                Else
                    Me.strMessages(intIndex) = ""
                End If
            Else
                Me.strMessages(intIndex) = ""
            End If

            ' Example: normal pitch 10 with helical factor 1 returns 10.
            Return m_dblNormalPitch * dblHelicalFactor
        End Get
        Set(ByVal Value As Double)
            If Value > 0 Then _
                If Not blnLocked Then _
                dblNormalPitch = Value / dblHelicalFactor
            ' Mates are updated even when the value was rejected, so they pick up the current
            ' pitch.
            If Not blnLocked Then SetAllMateDPs(Me)
            ' Runs on every set, including rejected or locked ones.
            m_strStream1 = objRegistration.Serial_Number
        End Set
    End Property
    '''<summary>This property returns or sets the old module.</summary>
    '''<value>25.4/dblNormalPitch/dblHelicalFactor</value>
    '''<returns>Returns 25.4/dblNormalPitch/dblHelicalFactor</returns>
    '''<remarks>Occurances: 4</remarks>
    <Browsable(False)>
    Public Property dblModule As Double
        Get
            ' Equals 25.4 / DP, in millimetres. Example: DP 10 gives 2.54.
            Return 25.4 / dblNormalPitch / dblHelicalFactor
        End Get
        Set(ByVal Value As Double)
            If Value > 0 Then
                ' Inverse of the getter. Example: module 2.54 with helical factor 1 sets
                ' normal pitch 10.
                If Not blnLocked Then dblNormalPitch = 25.4 / Value / dblHelicalFactor
            End If
            If Not blnLocked Then SetAllMateDPs(Me)
        End Set
    End Property
    ''' <summary>
    ''' Normal diametral pitch (N/D)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Manual for Spur gear on page 10 LOC: dblNormalPitch takes the place of m_dblStream(0)
    ''' dblNormalPitch is the value it is set to if one is generated from a previous one. It is the set of values which propegate to all mate gears.
    ''' </remarks>
    <Browsable(False)>
    Public Property dblNormalPitch() As Double
        Get
            Return m_dblNormalPitch
        End Get
        Set(ByVal Value As Double)
            ' Non-positive values are ignored completely, and mates are not updated.
            If Value > 0 Then
                If m_dblNormalPitch <> Value Then
                    If Not blnLocked Then
                        IsDirty = True
                    End If
                End If
                If Not blnLocked Then m_dblNormalPitch = Value
                Dim i As Object
                i = objDraleLor.grdData.SelectedObject
                ' Propagates the new pitch to all mating gears.
                If Not blnLocked Then SetAllMateDPs(Me)
            End If
        End Set
    End Property
    ''' <summary>
    ''' N N/A Normal module (mm), Not used in the program except in the following formula in LM261: MODULE_N = 25.4/(N/D)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Manual for Spur gear on page 10 LOC: dblNormalModule takes the place of m_dblStream(77)</remarks>
    <Browsable(False)>
    Public Property dblNormalModule() As Double
        Get
            ' Example: normal pitch 8 gives 3.175 mm.
            Return 25.4 / dblNormalPitch
        End Get
        Set(ByVal Value As Double)
            If Value > 0 Then If Not blnLocked Then dblNormalPitch = 25.4 / Value
            If Not blnLocked Then SetAllMateDPs(Me)
        End Set
    End Property

    ''' <summary>
    ''' Face Width (F/W) F Inches  Face width dimensions.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Manual for Spur gear on page 10 LOC: dblFaceWidth takes the place of m_dblStream(14)</remarks>
    <Browsable(False)>
    Public Property dblFaceWidth() As Double
        Get
            Return m_dblFaceWidth
        End Get
        Set(ByVal Value As Double)
            ' Only positive widths are accepted.
            If Value > 0 Then If Not blnLocked Then m_dblFaceWidth = Value
        End Set
    End Property
    ''' <summary>
    ''' Midplane is one half the face width. 
    ''' </summary>
    ''' <value>Not used.</value>
    ''' <returns>dblFaceWidth / 2</returns>
    <Browsable(False)>
    Public ReadOnly Property dblMidPlane As Double
        Get
            Return dblFaceWidth / 2
        End Get
    End Property
    ''' <summary>
    ''' Form Diameter (FORM-D)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Manual for Spur gear on page 10 LOC: dblFormDiameter takes the place of m_dblStream(8)
    ''' dblFormDiameter is often used as the initial condition for TIF and SAP for spur gears.  It is also used in many other ways.</remarks>
    <Browsable(False)>
    Public Property dblFormDiameter() As Double
        Get
            ' The getter recomputes slot 8 on every read and overwrites it, so a value written
            ' through the setter lasts only until the next read. Racks always read 0.
            If External_Internal_Rack = ExternalInternalRack.Internal Then
                'return the true involute form diameter
                m_dblStream(8) = Formulas.GetTrueInvoluteFormDiameter(Me)
            ElseIf External_Internal_Rack = ExternalInternalRack.Rack Then
                m_dblStream(8) = 0
            Else
                'External gear.  Return the true involute form diameter.
                m_dblStream(8) = Formulas.GetTIF(dblPressureAngle, intNumberOfTeeth, dblDedendum, dblFilletRadius, dblDiametralPitch, Inch)
            End If
            Return m_dblStream(8)
        End Get
        Set(ByVal Value As Double)
            ' Stored without a lock check, and replaced by the next read of the getter.
            m_dblStream(8) = Value
        End Set
    End Property

    ''' <summary>
    ''' Involute trochoid radii, stored in an indexed array.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property dblInvoluteTrochoidRadius(index As Integer) As Double
        Get
            ' No bounds check; an index outside the array throws.
            Return m_dblInvoluteTrochoidRadius(index)
        End Get
        Set(ByVal Value As Double)
            m_dblInvoluteTrochoidRadius(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' gets or sets the blank outer diameter.  If set to a smaller number than the pitch diameter, the result is negative dblPitchDepthRack.
    ''' </summary>
    ''' <value>sets dblPitchDepthRack = (value - dblPitchDiameter) / 2.</value>
    ''' <returns>dblPitchDiameter + dblPitchDepthRack * 2</returns>
    ''' <remarks>Used in the underslider program.</remarks>
    <Browsable(False)>
    Public Property dblBlankOD As Double
        Get
            Return dblPitchDiameter + dblPitchDepthRack * 2
        End Get
        Set(ByVal Value As Double)
            ' This goes through the dblPitchDepthRack setter, which drops values that are not
            ' positive. A blank OD at or below the pitch diameter therefore leaves the pitch
            ' depth unchanged. Example: PD 4.0 and OD 4.3 give a depth of 0.15.
            If Value > 0 Then dblPitchDepthRack = (Value - dblPitchDiameter) / 2
        End Set
    End Property

    ''' <summary>
    ''' Internal pitch depth: Only used to set an intentional "Under Slider Stop".
    ''' </summary>
    ''' <value></value>
    ''' <returns>PITCH DEPTH</returns>
    ''' <remarks>
    ''' Only used for underslider settings.
    '''</remarks>
    <Browsable(False)>
    Public Property dblPitchDepthRack As Double
        Get
            Return m_dblPitchDepthRack
        End Get
        Set(ByVal value As Double)
            If value > 0 Then
                ' Marked dirty only when the value changes and the gear is not locked.
                If m_dblPitchDepthRack <> value Then If Not blnLocked Then IsDirty = True
                If Not blnLocked Then m_dblPitchDepthRack = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Minor Diameter (I/TIP-D for internal, O/FM-D for external)
    ''' </summary>
    ''' <value>Values are not saved.</value>
    ''' <returns>Minor diameter Inches</returns>
    ''' <remarks>Manual for Spur gear on page 15
    ''' dblMinorDiameter takes the place of m_dblSpecification(4)
    ''' </remarks>
    <Browsable(False)>
    Public Property dblMinorDiameter() As Double
        Get
            ' Internal teeth point inward, so the minor diameter uses the addendum and the
            ' major uses the dedendum. External gears are the reverse. Example: PD 4 with
            ' addendum 0.1 gives an internal minor diameter of 3.8.
            If External_Internal_Rack = ExternalInternalRack.Rack Then
                Return 0
            ElseIf External_Internal_Rack = ExternalInternalRack.Internal Then
                Return dblPitchDiameter - 2 * dblAddendum
            Else
                Return dblPitchDiameter - 2 * dblDedendum
            End If
        End Get
        Set(ByVal Value As Double)
            'It seems the minor diameter user output is not retained.  This value is displayed in page 98.
        End Set
    End Property

    ''' <summary>Major Diameter (I/FORM-D for internal, O/TIP for external)</summary>
    ''' <value>Values are not saved.</value>
    ''' <returns>Major diameter Inches</returns>
    ''' <remarks>Manual for Spur gear on page 15
    ''' dblMajorDiameter takes the place of m_dblSpecification(5)
    ''' </remarks>
    <Browsable(False)>
    Public Property dblMajorDiameter() As Double
        Get
            Dim dblDia As Double
            dblDia = 0
            If External_Internal_Rack = ExternalInternalRack.Rack Then
                dblDia = 0
            ElseIf External_Internal_Rack = ExternalInternalRack.Internal Then
                dblDia = dblPitchDiameter + 2 * dblDedendum
            Else
                dblDia = dblPitchDiameter + 2 * dblAddendum
            End If
            Return dblDia
        End Get
        Set(ByVal Value As Double)
            'It seems the major diameter user output is not retained.  This value is displayed in page 98.
        End Set
    End Property


    ''' <summary>
    ''' Major Diameter For Line Of Action (I/FORM-D for internal, O/TIP for external). This is a setback diameter with the addition of the involute trochoids
    ''' </summary>
    ''' <value>Sets the diameter.</value>
    ''' <returns>Major diameter for line of action if external gear with radius at the tip greater than .001 (to eliminate rounding inequalities). Otherwise
    ''' returns the major diameter of the spur gear.</returns>
    ''' <remarks>Manual for spur gear on page 15.</remarks>
    <Browsable(False)>
    Public Property dblMajorDiameterForLineOfAction As Double
        Get
            If External_Internal_Rack = ExternalInternalRack.External Then
                ' Slot 11 is read only when a tip radius above 0.001 is set. Otherwise the
                ' plain major diameter is used.
                If dblToothTipRadius > 0.001 Then
                    Return m_dblStream(11)
                Else
                    Return dblMajorDiameter
                End If
            Else
                Return dblMajorDiameter
            End If
        End Get
        Set(ByVal Value As Double)
            ' No lock check. The stream array must already have at least 12 elements.
            m_dblStream(11) = Value
        End Set
    End Property
    ''' <summary>
    ''' The top of the mating gears is often ground to prevent sharp edges which can lead to tip relief.
    ''' </summary>
    ''' <value>Sets the topping (regrind) adjustment, which is subtracted from the addendum.</value>
    ''' <returns>Topping adjustment</returns>
    ''' <remarks>Manul for Spur gear, page 14.
    ''' LOC: dblToppingAdjustment takes the place of m_dblStream(12)
    ''' When the gear is rehobbed it generates more addendum.
    ''' The program allows for retopping only one gear, or an unknown gear which may be either the pinion (or
    ''' gear) depending on the circumstance.
    ''' Another possibility is to generate a gear (after retopping pinion) with full depth. In this case, either the 
    ''' retopped pinion may be changed in addendum to make it full depth with addendum modification or it may be held at full depth (no
    ''' addendum modification).
    ''' </remarks>
    <Browsable(False)>
    Public Property dblToppingAdjustment() As Double
        Get
            Return m_dblToppingAdjustment

        End Get
        Set(ByVal Value As Double)
            If m_dblToppingAdjustment <> Value Then
                If Not blnLocked Then
                    IsDirty = True
                End If
            End If
            ' Subtracted from the addendum of every non-free-form gear.
            If Not blnLocked Then m_dblToppingAdjustment = Value
        End Set
    End Property
    ''' <summary>
    ''' Backlash value used.
    ''' </summary>
    ''' <value>Sets dblBacklash.</value>
    ''' <returns>Backlash, or 0 for a face gear.</returns>
    ''' <remarks></remarks>
    <Browsable(False)>
    Public Property dblBacklash() As Double
        Get
            ' Face gears always read zero backlash.
            If External_Internal_Rack = ExternalInternalRack.Face Then
                Return 0
            Else
                Return m_dblBacklash
            End If
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then m_dblBacklash = Value
        End Set
    End Property


    ''' <summary>Backlash arc min</summary>
    ''' <value>Sets against dblBacklash </value>
    ''' <returns>Gets against dblBacklash</returns>
    <Browsable(False)>
    Public Property dblBacklashArcMin As Double
        Get
            If dblPitchDiameter > 0 Then
                ' Example: backlash 0.004 on PD 4 gives atan(0.001) = 0.0573 degrees, times
                ' 120 = 6.875.
                Return Math.Atan(dblBacklash / dblPitchDiameter) / Tools.Conversions.Degree * 120
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Double)
            ' Inverse of the getter. With a pitch diameter of 0 this stores 0 backlash.
            If Not blnLocked Then m_dblBacklash = Math.Tan((value / 120) * Tools.Conversions.Degree) * dblPitchDiameter
        End Set
    End Property

    <Browsable(False)>
    ReadOnly Property dblDINznM As Double
        Get
            ' With a zero helix angle this equals the tooth count.
            Return intNumberOfTeeth / ((Math.Cos(dblHelicalAngle * Tools.Conversions.Degree)) ^ 3.3)
        End Get
    End Property
    <Browsable(False)>
    ReadOnly Property dblDINavnM As Double
        Get
            Return Formulas.ArcCos(dblDINznM * Math.Cos(dblNormalPressureAngle * Tools.Conversions.Degree) / (dblDINznM + 2 * dblAddModCoef))
        End Get
    End Property
    <Browsable(False)>
    ReadOnly Property dblDINaKnM As Double
        Get
            Dim dblInvAlpha As Double
            dblInvAlpha = Formulas.INV(dblNormalPressureAngle * Tools.Conversions.Degree)
            ' Angles here are in radians, hence the conversion of the pressure angle.
            Return Math.Tan(dblDINavnM) - dblInvAlpha + (Math.PI - 4 * dblAddModCoef * Math.Tan(dblNormalPressureAngle * Tools.Conversions.Degree)) / (2 * dblDINznM)
        End Get
    End Property
    <Browsable(False)>
    ReadOnly Property dblDINDM As Double
        Get
            Dim PinSize As Double
            ' Result is in millimetres because it uses the normal module.
            PinSize = dblDINznM * dblNormalModule * Math.Cos(dblNormalPressureAngle * Tools.Conversions.Degree) * ((Math.Tan(dblDINaKnM)) - (Math.Tan(dblDINavnM)))
            ' Rounds up to the next listed size. A zero or negative size gives 0.17, and above
            ' 50 the raw value is returned.
            Select Case PinSize
                Case Is <= 0.17
                    Return 0.17      'mm
                Case Is <= 0.195
                    Return 0.195      'mm
                Case Is <= 0.22
                    Return 0.22      'mm
                Case Is <= 0.25
                    Return 0.25      'mm
                Case Is <= 0.29
                    Return 0.29      'mm
                Case Is <= 0.335
                    Return 0.335      'mm
                Case Is <= 0.39
                    Return 0.39      'mm
                Case Is <= 0.455
                    Return 0.455      'mm
                Case Is <= 0.53
                    Return 0.53      'mm
                Case Is <= 0.62
                    Return 0.62      'mm
                Case Is <= 0.725
                    Return 0.725      'mm
                Case Is <= 0.895
                    Return 0.895      'mm
                Case Is <= 1.0
                    Return 1.0      'mm
                Case Is <= 1.1
                    Return 1.1      'mm
                Case Is <= 1.25
                    Return 1.25      'mm
                Case Is <= 1.4
                    Return 1.4      'mm
                Case Is <= 1.5
                    Return 1.5      'mm
                Case Is <= 1.75
                    Return 1.75      'mm
                Case Is <= 2.0
                    Return 2.0      'mm
                Case Is <= 2.25
                    Return 2.25      'mm
                Case Is <= 2.5
                    Return 2.5      'mm
                Case Is <= 2.75
                    Return 2.75      'mm
                Case Is <= 3.0
                    Return 3      'mm
                Case Is <= 3.25
                    Return 3.25      'mm
                Case Is <= 3.5
                    Return 3.5      'mm
                Case Is <= 3.75
                    Return 3.75      'mm
                Case Is <= 4
                    Return 4.0      'mm
                Case Is <= 4.25
                    Return 4.25      'mm
                Case Is <= 4.5
                    Return 4.5      'mm
                Case Is <= 5.0
                    Return 5.0      'mm
                Case Is <= 5.25
                    Return 5.25      'mm
                Case Is <= 5.5
                    Return 5.5      'mm
                Case Is <= 6.0
                    Return 6.0      'mm
                Case Is <= 6.5
                    Return 6.5      'mm
                Case Is <= 7.0
                    Return 7.0      'mm
                Case Is <= 7.5
                    Return 7.5      'mm
                Case Is <= 8.0
                    Return 8.0      'mm
                Case Is <= 9.0
                    Return 9.0      'mm
                Case Is <= 10.0
                    Return 10.0      'mm
                Case Is <= 10.5
                    Return 10.5      'mm
                Case Is <= 11.0
                    Return 11.0      'mm
                Case Is <= 12.0
                    Return 12.0      'mm
                Case Is <= 14.0
                    Return 14.0      'mm
                Case Is <= 15.0
                    Return 15.0      'mm
                Case Is <= 16.0
                    Return 16.0      'mm
                Case Is <= 18.0
                    Return 18.0      'mm
                Case Is <= 20.0
                    Return 20.0      'mm
                Case Is <= 22.0
                    Return 22.0      'mm
                Case Is <= 25.0
                    Return 25.0      'mm
                Case Is <= 28.0
                    Return 28.0      'mm
                Case Is <= 30.0
                    Return 30.0      'mm
                Case Is <= 35.0
                    Return 35.0      'mm
                Case Is <= 40.0
                    Return 40.0      'mm
                Case Is <= 45.0
                    Return 45.0      'mm
                Case Is <= 50.0
                    Return 50.0      'mm
                Case Else
                    Return PinSize
            End Select
        End Get

    End Property
    ''' <summary>
    ''' Pin Diameter (PIN-D) (Inches) DIAM-PIN (m_dblPinDiameter) 
    ''' This default pin diameter is the largest probable pin diameter which in some cases can exceed the appropriate pitch spead. For instance, if a coarse pitch spec is selected but factors such as a helical angle allow for a fine pitch, the pin diameter may be incorrected (usually too large). If the pitch diameter is quite large, ie. greater than 10 inches, pin diameters are often larger than are predicted by this program.
    ''' </summary>
    ''' <value>Sets the user-specified pin diameter.
    ''' For DIN_867 the automatic pin diameter is dblDINDM.
    ''' For internal gears, PD = 1.44/cpitch
    ''' For external gears, cdvalue = over pins measurement with PD = 1.728/cpitch.
    ''' If cdvalue is below the major diameter or cdvalue - 2 PD is below the minor diameter: PD = 1.92/cpitch
    ''' else: PD = 1.728/cpitch
    ''' cpitch = van Keuren rounded pitch.</value>
    ''' <returns>If blnUseAutoPin is false, the user-specified value is returned; otherwise the automatic computed pin diameter is returned.</returns>
    ''' <remarks>Manual for Spur gear on page 10 and 108.
    ''' </remarks>
    <Browsable(False)>
    Public Property dblPinDiameter() As Double
        Get
            ' The automatic size is recomputed on every read; the stored m_dblPinDiameter is
            ' used only when automatic pins are off.
            If blnUseAutoPin Then
                ' 1. Pin Diameter
                If Gear_Standard = Standards.DIN_867 Then
                    Return dblDINDM
                Else
                    '9-25-2008: consistent use of van Keuren rounded pitch.
                    Dim cpitch As Double = dblVanKeurenRounedPitch(dblNormalPitch)
                    If External_Internal_Rack = ExternalInternalRack.External Then
                        ' Trial pin for external gears. Example: rounded pitch 10 gives 0.1728
                        ' times Inch.
                        Dim ip As Double = 1.728 / cpitch * Inch
                        Dim cdvalue As Double = Tolerance.GetOverPinMeasurement(dblPressureAngle, intNumberOfTeeth, dblPitchDiameter, ip, _
                        dblToothThickness, dblNormalPitch, dblNormalPressureAngle, _
                        dblHelicalAngle, dblCirclePitch, False, False, dblPitchDepthRack)
                        ' If the trial pin reads below the major diameter, or its inner edge
                        ' falls below the minor diameter, the larger 1.92 factor is used.
                        ' Example: pitch 10 gives 0.192.
                        If cdvalue < dblMajorDiameter Then
                            Return 1.92 / cpitch * Inch
                        ElseIf cdvalue - 2 * ip < dblMinorDiameter Then
                            Return 1.92 / cpitch * Inch
                        Else
                            Return 1.728 / cpitch * Inch
                        End If
                    ElseIf External_Internal_Rack = ExternalInternalRack.Internal Then
                        Dim ip As Double = 1.44 / cpitch * Inch
                        Dim cdvalue As Double = Tolerance.GetOverPinMeasurement(dblPressureAngle, intNumberOfTeeth, dblPitchDiameter, ip, _
                        dblToothThickness, dblNormalPitch, dblNormalPressureAngle, _
                        dblHelicalAngle, dblCirclePitch, True, False, dblPitchDepthRack)
                        ' Internal gears always return the 1.44 factor.
                        Return 1.44 / cpitch * Inch
                    Else
                        ' Racks and face gears use the 1.728 factor with no over-pin check.
                        Return 1.728 / cpitch * Inch
                    End If
                End If
            Else
                Return m_dblPinDiameter
            End If
        End Get
        Set(ByVal value As Double)
            ' Stored without a lock check, unlike most setters here.
            If Not m_dblPinDiameter = value Then IsDirty = True
            m_dblPinDiameter = value
        End Set
    End Property

    ''' <summary>
    ''' Returns rounded pitch
    ''' </summary>
    ''' <param name="inPitch"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Manual for Spur gear on page 94
    ''' </remarks>
    ReadOnly Property dblVanKeurenRounedPitch(inPitch As Double) As Double
        Get
            ' Pitches below 0.5 and above 200 pass through unchanged. Others round up to the
            ' next listed pitch. Examples: 1.5 becomes 2, 10.5 becomes 11, and 13 becomes 14.
            Select Case inPitch
                Case Is < 0.5 ' assume this is metric
                    Return inPitch
                Case Is <= 1.0
                    Return 1.0
                Case Is <= 2
                    Return 2
                Case Is <= 2.5
                    Return 2.5
                Case Is <= 3
                    Return 3
                Case Is <= 4
                    Return 4
                Case Is <= 5
                    Return 5
                Case Is <= 6
                    Return 6
                Case Is <= 7
                    Return 7
                Case Is <= 8
                    Return 8
                Case Is <= 9
                    Return 9
                Case Is <= 10
                    Return 10
                Case Is <= 11
                    Return 11
                Case Is <= 12
                    Return 12
                Case Is <= 14
                    Return 14
                Case Is <= 16
                    Return 16
                Case Is <= 18
                    Return 18
                Case Is <= 20
                    Return 20
                Case Is <= 22
                    Return 22
                Case Is <= 24
                    Return 24
                Case Is <= 28
                    Return 28
                Case Is <= 32
                    Return 32
                Case Is <= 36
                    Return 36
                Case Is <= 40
                    Return 40.0
                Case Is <= 48
                    Return 48
                Case Is <= 64
                    Return 64
                Case Is <= 72
                    Return 72
                Case Is <= 80
                    Return 80
                Case Is <= 96
                    Return 96
                Case Is <= 100
                    Return 100
                Case Is <= 120
                    Return 120
                Case Is <= 128
                    Return 128
                Case Is <= 200
                    Return 200
                Case Else ' doesn't appear in the reference but keeping this because it should be continued
                    Return inPitch
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Over/under pin measurement
    ''' </summary>
    ''' <param name="blnMinimumTooth"></param>
    ''' <param name="blnGround"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>LOC: Not stored; from GetOverPinMeasurement function and equations</remarks>
    <Browsable(False)>
    Public Property dblOverUnderPins(blnMinimumTooth As Boolean, blnGround As Boolean) As Double
        Get
            ' 2. Over Pins For External Gears Or Under Pins For Internal Gears 
            Dim blnInt As Boolean, dblUSEToothThickness As Double, dblOverUnderPin As Double
            'Initial settings
            If External_Internal_Rack = ExternalInternalRack.Internal Then blnInt = True
            dblUSEToothThickness = 0
            ' Minimum tooth wins over blnGround when both are true.
            If blnMinimumTooth Then
                ' Divided by the cosine of the helix angle; with zero helix it is unchanged.
                dblUSEToothThickness = dblToothThicknessMinimum / Math.Cos(dblHelicalAngle * Tools.Conversions.Degree)
            Else
                If blnGround Then
                    dblUSEToothThickness = dblToothThicknessHobbed
                Else
                    dblUSEToothThickness = dblToothThickness
                End If
            End If
            ' Uses dblPinDiameter, so the automatic pin size applies when enabled.
            dblOverUnderPin = Tolerance.GetOverPinMeasurement(dblPressureAngle, intNumberOfTeeth, dblPitchDiameter, dblPinDiameter, dblUSEToothThickness, _
            dblNormalPitch, dblNormalPressureAngle, dblHelicalAngle, dblCirclePitch, blnInt, False, dblPitchDepthRack)
            Return dblOverUnderPin
        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    <Browsable(False)>
    Public Property dblOverUnderPinsHold As Double
        'LOC Initially LC module. This should be a local variable instead of a global variable.  However, it was
        ' used by others instead of the property that is being reworked.  By making it a property, it was minimal
        ' code change.
        Get
            Return m_dblOverUnderPinsHold
        End Get
        Set(ByVal value As Double)
            ' No lock or dirty handling; this is a plain holding value.
            m_dblOverUnderPinsHold = value
        End Set
    End Property

End Class 'Spur
