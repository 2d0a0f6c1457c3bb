' Computes mating clearances and a gear center distance for an assembly position, working from the
' component at this position and the one its mate name resolves to. The spur center distance is
' found through Formulas.GetAPbyName(strMate) and cached in m_dblCenterDistanceSpur, which its
' setter also writes. The spline clearances find their partner through GetMySplineMateAP or
' through the strMate lookup. Each clearance is the internal spline's space width less the
' external spline's tooth thickness, scaled by the inch factors. The string properties shown in
' the property grid format the numeric ones and turn the 999999 no-mate result into readable text.
Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Windows.Forms
Imports NorlaTo.OrderedPropertyGrid
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.ComponentModel

Partial Public Class AssyPosition


    ''' <summary>
    ''' Center distance between this spur and its named mate, hidden from the property grid. The
    ''' getter recomputes and caches the value only for spur components with a spur gear mate; every
    ''' other case returns either 0 or the cached backing value.
    ''' </summary>
    <Browsable(False)>
    Public Property dblCenterDistanceSpur() As Double
        Get
            ' Non-spur components skip the whole calculation and fall through to return whatever
            ' m_dblCenterDistanceSpur already holds. While blnUpdatingCenterDistance is set, spurs
            ' also return the stored value without recomputing it.
            If TypeOf objComponent Is Spur Then
                Const pi_ As Double = Math.PI
                'if target mate is spur or rack use this formula to calculate center distance
                If blnUpdatingCenterDistance Then Return m_dblCenterDistanceSpur
                Dim pressureangleInRad As Double
                Dim InvInvAngle As Double
                Dim InvAngle As Double
                Dim PCDRatioConst As Double
                Dim objEvalutedComp As Object
                Dim objCurrentSpur As Spur
                objCurrentSpur = objComponent
                objEvalutedComp = Nothing
                ' A blank mate name or the literal "None" gives 0 and leaves the cached value
                ' untouched.
                If (strMate = "") Or (strMate = "None") Then Return 0
                ' The mate is resolved by name; a position that is not found, or that has no
                ' component, also yields 0.
                Dim apTemp As AssyPosition = Formulas.GetAPbyName(strMate)
                If apTemp Is Nothing Then
                    objEvalutedComp = Nothing
                Else
                    objEvalutedComp = apTemp.objComponent
                End If
                If objEvalutedComp Is Nothing Then Return 0
                'error handling - this can't happen, but once in a while they are truncating the file for who knows why
                If TypeOf objEvalutedComp Is Spur Then
                Else
                    ' The empty Then branch means only a spur mate continues; any other component
                    ' type returns 0.
                    Return 0
                End If
                pressureangleInRad = objCurrentSpur.dblPressureAngle * (pi_ / 180)
                ' Only gear mates are calculated; other mate types return 0 without updating the
                ' cache.
                If intMateType = MateType.Gear Then
                    ' First case: the mate is external and this spur is a rack. The mate supplies
                    ' the pressure angle, pitch and tooth count for the calculation.
                    If objEvalutedComp.External_Internal_Rack = Spur.ExternalInternalRack.External And objCurrentSpur.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                        '= tangent(a) - a + pt / (number teeth * pitchdiameter)
                        pressureangleInRad = objEvalutedComp.dblPressureAngle * (pi_ / 180)
                        ' Involute of the pressure angle, tan a - a. For 20 degrees that is
                        ' 0.36397 - 0.34907 = 0.01490.
                        InvAngle = Math.Tan(pressureangleInRad) - pressureangleInRad
                        Dim TTD1 As Double
                        Dim TTD2 As Double
                        ' The current spur's standard decides how both thicknesses are formed. For
                        ' DIN_867, each part's upper allowance is divided by 1000 and by the
                        ' cosine of its helix angle, then added to tooth thickness plus backlash.
                        ' Each total is then divided by that part's inch factor.
                        If objCurrentSpur.Gear_Standard = Spur.Standards.DIN_867 Then
                            TTD1 = (objEvalutedComp.dblToothThickness + objEvalutedComp.dblBacklash + objEvalutedComp.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objEvalutedComp.dblhelicalangle * (pi_ / 180))) / objEvalutedComp.inch
                            TTD2 = (objCurrentSpur.dblToothThickness + objCurrentSpur.dblBacklash + objCurrentSpur.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objCurrentSpur.dblHelicalAngle * (pi_ / 180))) / objCurrentSpur.Inch
                        Else
                            TTD1 = (objEvalutedComp.dblToothThickness + objEvalutedComp.dblBacklash) / objEvalutedComp.inch
                            TTD2 = (objCurrentSpur.dblToothThickness + objCurrentSpur.dblBacklash) / objCurrentSpur.Inch
                        End If
                        ' The correction term is P*(t1+t2) - pi. It is zero when the two
                        ' thicknesses sum to exactly pi/P, and in that case InvInvAngle equals the
                        ' plain involute. Here it is divided by the mate's tooth count alone.
                        InvInvAngle = InvAngle + ((objCurrentSpur.dblDiametralPitch * (TTD1 + TTD2) - pi_) / (objEvalutedComp.intNumberOfTeeth))
                        ' Half the mate's pitch diameter: teeth over twice the diametral pitch.
                        PCDRatioConst = objEvalutedComp.intNumberOfTeeth / (2 * objEvalutedComp.dblDiametralPitch)
                        pressureangleInRad = Formulas.Involute(InvInvAngle)
                        ' Assigning to the property name inside Get sets the return value. The
                        ' distance is cos(pressure angle) / cos(angle from Formulas.Involute)
                        ' times PCDRatioConst, converted with this spur's inch factor.
                        dblCenterDistanceSpur = Math.Cos(objEvalutedComp.dblPressureAngle * (pi_ / 180)) / Math.Cos(pressureangleInRad) * PCDRatioConst * objCurrentSpur.inch
                    ElseIf objEvalutedComp.External_Internal_Rack = Spur.ExternalInternalRack.Rack And objCurrentSpur.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                        ' Second case, the reverse pairing: the mate is a rack and this spur is
                        ' external. The pressure angle and pitch still come from the mate, but the
                        ' tooth count is taken from this spur.
                        pressureangleInRad = objEvalutedComp.dblPressureAngle * (pi_ / 180)
                        InvAngle = Math.Tan(pressureangleInRad) - pressureangleInRad
                        Dim TTD1 As Double
                        Dim TTD2 As Double
                        If objCurrentSpur.Gear_Standard = Spur.Standards.DIN_867 Then
                            TTD1 = (objEvalutedComp.dblToothThickness + objEvalutedComp.dblBacklash + objEvalutedComp.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objEvalutedComp.dblhelicalangle * (pi_ / 180))) / objEvalutedComp.inch
                            TTD2 = (objCurrentSpur.dblToothThickness + objCurrentSpur.dblBacklash + objCurrentSpur.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objCurrentSpur.dblHelicalAngle * (pi_ / 180))) / objCurrentSpur.Inch
                        Else
                            TTD1 = (objEvalutedComp.dblToothThickness + objEvalutedComp.dblBacklash) / objEvalutedComp.inch
                            TTD2 = (objCurrentSpur.dblToothThickness + objCurrentSpur.dblBacklash) / objCurrentSpur.Inch
                        End If
                        ' The correction is divided by this spur's tooth count, because the rack
                        ' side contributes no count.
                        InvInvAngle = InvAngle + ((objCurrentSpur.dblDiametralPitch * (TTD1 + TTD2) - pi_) / objCurrentSpur.intNumberOfTeeth)
                        PCDRatioConst = objCurrentSpur.intNumberOfTeeth / (2 * objEvalutedComp.dblDiametralPitch)
                        pressureangleInRad = Formulas.Involute(InvInvAngle)
                        dblCenterDistanceSpur = Math.Cos(objEvalutedComp.dblPressureAngle * (pi_ / 180)) / Math.Cos(pressureangleInRad) * PCDRatioConst * objCurrentSpur.inch
                    ElseIf (objEvalutedComp.External_Internal_Rack = Spur.ExternalInternalRack.Internal) Or (objCurrentSpur.External_Internal_Rack = Spur.ExternalInternalRack.Internal) Then
                        'if FrMe external gear and target is internal gear:
                        'tangent(a) - a    - pt / (number teeth * pitchdiameter)
                        'if frMe internal gear and target is external gear
                        Dim TTD1 As Double
                        Dim TTD2 As Double
                        ' Any pairing in which either gear is internal lands here, including two
                        ' internal gears, where the mate is treated as the internal one.
                        Dim NT2 As Int16
                        Dim NT1 As Int16
                        ' The values are oriented so that NT2 and TTD2 always belong to the
                        ' internal gear and NT1 and TTD1 to the other gear. The formulas below can
                        ' then subtract NT1 from NT2 whichever side is internal.
                        If objEvalutedComp.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                            If objCurrentSpur.Gear_Standard = Spur.Standards.DIN_867 Then
                                TTD1 = (objCurrentSpur.dblToothThickness + objCurrentSpur.dblBacklash + objCurrentSpur.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objEvalutedComp.dblhelicalangle * (pi_ / 180))) / objCurrentSpur.Inch
                                TTD2 = (objEvalutedComp.dblToothThickness + objEvalutedComp.dblBacklash + objEvalutedComp.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objCurrentSpur.dblHelicalAngle * (pi_ / 180))) / objEvalutedComp.inch
                            Else
                                TTD1 = (objCurrentSpur.dblToothThickness + objCurrentSpur.dblBacklash) / objCurrentSpur.Inch
                                TTD2 = (objEvalutedComp.dblToothThickness + objEvalutedComp.dblBacklash) / objEvalutedComp.inch
                            End If
                            NT1 = objCurrentSpur.intNumberOfTeeth
                            NT2 = objEvalutedComp.intNumberOfTeeth
                        Else
                            If objCurrentSpur.Gear_Standard = Spur.Standards.DIN_867 Then
                                TTD2 = (objCurrentSpur.dblToothThickness + objCurrentSpur.dblBacklash + objCurrentSpur.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objEvalutedComp.dblhelicalangle * (pi_ / 180))) / objCurrentSpur.Inch
                                TTD1 = (objEvalutedComp.dblToothThickness + objEvalutedComp.dblBacklash + objEvalutedComp.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objCurrentSpur.dblHelicalAngle * (pi_ / 180))) / objEvalutedComp.inch
                            Else
                                TTD2 = (objCurrentSpur.dblToothThickness + objCurrentSpur.dblBacklash) / objCurrentSpur.Inch
                                TTD1 = (objEvalutedComp.dblToothThickness + objEvalutedComp.dblBacklash) / objEvalutedComp.inch
                            End If
                            NT1 = objEvalutedComp.intNumberOfTeeth
                            NT2 = objCurrentSpur.intNumberOfTeeth
                        End If
                        ' The pressure angle and pitch for an internal pairing always come from
                        ' the mate.
                        pressureangleInRad = objEvalutedComp.dblPressureAngle * (pi_ / 180)
                        InvAngle = Math.Tan(pressureangleInRad) - pressureangleInRad
                        ' For an internal pair the correction is subtracted, and it is divided by
                        ' the tooth-count difference instead of a sum.
                        InvInvAngle = InvAngle - ((objEvalutedComp.dblDiametralPitch * (TTD2 + TTD1) - pi_) / (NT2 - NT1))
                        pressureangleInRad = Formulas.Involute(InvInvAngle)
                        ' Example: an internal gear of 60 teeth with a 20-tooth pinion and P = 10
                        ' gives (60 - 20) / 20 = 2.0.
                        PCDRatioConst = (NT2 - NT1) / (2 * objEvalutedComp.dblDiametralPitch)
                        dblCenterDistanceSpur = Math.Cos(objEvalutedComp.dblPressureAngle * (pi_ / 180)) / Math.Cos(pressureangleInRad) * PCDRatioConst * objCurrentSpur.Inch
                    Else
                        'external gear mated to external gear
                        pressureangleInRad = objEvalutedComp.dblPressureAngle * (pi_ / 180)
                        ' Final case: two external gears. Unlike the other branches, the final
                        ' cosine uses this spur's pressure angle, and PCDRatioConst uses this
                        ' spur's pitch.
                        InvAngle = Math.Tan(pressureangleInRad) - pressureangleInRad
                        Dim TTD1 As Double
                        Dim TTD2 As Double
                        If objCurrentSpur.Gear_Standard = Spur.Standards.DIN_867 Then
                            TTD1 = (objEvalutedComp.dblToothThickness + objEvalutedComp.dblBacklash + objEvalutedComp.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objEvalutedComp.dblhelicalangle * (pi_ / 180))) / objEvalutedComp.inch
                            TTD2 = (objCurrentSpur.dblToothThickness + objCurrentSpur.dblBacklash + objCurrentSpur.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objCurrentSpur.dblHelicalAngle * (pi_ / 180))) / objCurrentSpur.Inch
                        Else
                            TTD1 = (objEvalutedComp.dblToothThickness + objEvalutedComp.dblBacklash) / objEvalutedComp.inch
                            TTD2 = (objCurrentSpur.dblToothThickness + objCurrentSpur.dblBacklash) / objCurrentSpur.Inch
                        End If
                        ' The correction is spread over the sum of both tooth counts.
                        InvInvAngle = InvAngle + ((objCurrentSpur.dblDiametralPitch * (TTD1 + TTD2) - pi_) / (objEvalutedComp.intNumberOfTeeth + objCurrentSpur.intNumberOfTeeth))
                        ' Example: 20 and 30 teeth at P = 10 give 50 / 20 = 2.5, which is half the
                        ' sum of the two pitch diameters.
                        PCDRatioConst = (objEvalutedComp.intNumberOfTeeth + objCurrentSpur.intNumberOfTeeth) / (2 * objCurrentSpur.dblDiametralPitch)
                        pressureangleInRad = Formulas.Involute(InvInvAngle)
                        dblCenterDistanceSpur = Math.Cos(objCurrentSpur.dblPressureAngle * (pi_ / 180)) / Math.Cos(pressureangleInRad) * PCDRatioConst * objCurrentSpur.Inch
                    End If
                Else
                    'center distance is only calculated for gear mates
                    Return 0
                End If
                ' Caches the value just computed. Later calls made while blnUpdatingCenterDistance
                ' is set, or for non-spur components, return this cached value.
                m_dblCenterDistanceSpur = dblCenterDistanceSpur
            Else
                'center distance calculation not updated for non-gear mates
            End If
            Return m_dblCenterDistanceSpur
        End Get
        Set(value As Double)
            ' The stored value survives only until the next full recomputation for a spur gear
            ' mate, which overwrites it.
            m_dblCenterDistanceSpur = value
        End Set
    End Property

    ''' <summary>
    ''' Display text for the maximum effective clearance. It appears only when the active component
    ''' is an internal or external spline; otherwise it shows "n/a".
    ''' </summary>
    <Category("Spline Tolerances ANSI"), Description("Defines the Maximum Effective Clearance.  This is a read only value per the selected class.")>
    Public ReadOnly Property Clearance_Effective_Maximum() As String
        Get
            If TypeOf objActiveComponent Is SplineInternal Or TypeOf objActiveComponent Is SplineExternal Then
                Dim varTmp As String
                varTmp = Format(dblMaxEffectiveClearance, strDecimals & LengthUnits)
                ' 999999 is the no-mate result of dblMaxEffectiveClearance, and its formatted text
                ' is shown as "no mating spline". Left returns the whole string when the text is
                ' shorter than six characters.
                If Left(varTmp, 6) = "999999" Then
                    Return "no mating spline"
                Else
                    Return varTmp
                End If
            Else
                Return "n/a"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maximum effective clearance between this spline and the position returned by
    ''' GetMySplineMateAP. A value is computed only for an external/internal pair; a missing or
    ''' same-kind partner gives 999999, and a non-spline component gives 0.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblMaxEffectiveClearance() As Double
        Get
            Dim Ext As SplineExternal = Nothing
            Dim FrmFem As SplineInternal = Nothing
            Dim ap As AssyPosition = GetMySplineMateAP()
            If Not (ap Is Nothing) Then
                If TypeOf objComponent Is SplineExternal Then
                    Ext = objComponent
                    If TypeOf ap.objComponent Is SplineInternal Then
                        FrmFem = ap.objComponent
                        ' Each dimension is divided by its own part's inch factor before
                        ' subtracting, and the result is converted back with the external part's
                        ' factor. Example with factors of 1: a space width of 0.2520 less a
                        ' thickness of 0.2480 gives 0.0040.
                        Return (FrmFem.dblMaxEffectiveSpaceWidth / FrmFem.inch - Ext.dblMinEffectiveToothThickness / Ext.inch) * Ext.inch 'definition from the standard - see under definitions in standard 
                    Else
                        Return 999999
                    End If
                ElseIf TypeOf objComponent Is SplineInternal Then
                    FrmFem = objComponent
                    If TypeOf ap.objComponent Is SplineExternal Then
                        Ext = ap.objComponent
                        ' Same formula with the roles reversed, so the result does not depend on
                        ' which side of the pair owns this position.
                        Return (FrmFem.dblMaxEffectiveSpaceWidth / FrmFem.inch - Ext.dblMinEffectiveToothThickness / Ext.inch) * Ext.inch 'definition from the standard - see under definitions in standard 
                    Else
                        Return 999999
                    End If
                Else
                    Return 0
                End If
            Else
                Return 999999
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the maximum actual clearance. It uses the same "n/a" and "no mating spline"
    ''' handling as the effective clearance.
    ''' </summary>
    <Category("Spline Tolerances ANSI"), Description("Defines the Maximum Actual Clearance.  This is a read only value per the selected class.")>
    Public ReadOnly Property Clearance_Actual_Maximum() As String
        Get
            If TypeOf objActiveComponent Is SplineInternal Or TypeOf objActiveComponent Is SplineExternal Then
                Dim varTmp As String
                varTmp = Format(dblMaxActualToothClearance, strDecimals & LengthUnits)
                If Left(varTmp, 6) = "999999" Then
                    Return "no mating spline"
                Else
                    Return varTmp
                End If
            Else
                Return "n/a"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same partner lookup and sentinel values as dblMaxEffectiveClearance. It differs only in
    ''' using the actual space width and the actual tooth thickness.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblMaxActualToothClearance() As Double
        Get
            Dim ExSp As SplineExternal = Nothing
            Dim FiSp As SplineInternal = Nothing
            Dim ap As AssyPosition = GetMySplineMateAP()
            If Not (ap Is Nothing) Then
                If TypeOf objComponent Is SplineExternal Then
                    ExSp = objComponent
                    If TypeOf ap.objComponent Is SplineInternal Then
                        FiSp = ap.objComponent
                        ' Maximum actual space width minus minimum actual tooth thickness, each
                        ' normalised by its own inch factor.
                        Return (FiSp.dblMaxActualSpaceWidth / FiSp.inch - ExSp.dblMinActualToothThickness / ExSp.inch) * ExSp.inch 'definition from the standard - see under definitions in standard 
                    Else
                        Return 999999
                    End If
                ElseIf TypeOf objComponent Is SplineInternal Then
                    FiSp = objComponent
                    If TypeOf ap.objComponent Is SplineExternal Then
                        ExSp = ap.objComponent
                        Return (FiSp.dblMaxActualSpaceWidth / FiSp.inch - ExSp.dblMinActualToothThickness / ExSp.inch) * ExSp.inch 'definition from the standard - see under definitions in standard 
                    Else
                        Return 999999
                    End If
                Else
                    Return 0
                End If
            Else
                Return 999999
            End If
        End Get
    End Property
    ''' <summary>
    ''' Effective clearance found through the strMate name rather than GetMySplineMateAP. A partner
    ''' is looked up only when the mate type is Shaft. Any case without an external/internal pair
    ''' falls through to return 919191.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblEffectiveClearance() As Double
        Get
            'temporary - got to know what frme and target are and if they are external or internal in relation to each other
            Dim frme As SplineExternal = Nothing
            Dim target As SplineInternal = Nothing
            Dim tap As AssyPosition

            If TypeOf objComponent Is SplineExternal Then
                'external so make target the next position
                frme = objComponent
                ' For other mate types the partner is never looked up, so the pair check below
                ' fails and the sentinel is returned.
                If Me.intMateType = MateType.Shaft Then    'default
                    tap = Formulas.GetAPbyName(strMate)
                    If tap Is Nothing Then
                        target = Nothing
                    Else
                        If TypeOf tap.objComponent Is SplineInternal Then target = tap.objComponent
                    End If
                End If
                If Not (frme Is Nothing) And Not (target Is Nothing) Then
                    ' Same effective-clearance definition as dblMaxEffectiveClearance, applied to
                    ' the pair found by name.
                    Return (target.dblMaxEffectiveSpaceWidth / target.inch - frme.dblMinEffectiveToothThickness / frme.inch) * frme.inch 'definition from the standard - see under definitions in standard 
                Else
                    'just a mistake if we get here.  Caller will raise error.  Not sure how we got here
                End If
            ElseIf TypeOf objComponent Is SplineInternal Then
                'internal so make target the next position
                target = objComponent
                If Me.intMateType = MateType.Shaft Then    'default
                    tap = Formulas.GetAPbyName(strMate)
                    If tap Is Nothing Then
                        frme = Nothing
                    Else
                        ' The mate counts only if it is an external spline; an internal-internal
                        ' pairing leaves frme as Nothing.
                        If TypeOf tap.objComponent Is SplineExternal Then frme = tap.objComponent
                    End If
                End If
                If Not (frme Is Nothing) And Not (target Is Nothing) Then
                    Return (target.dblMaxEffectiveSpaceWidth / target.inch - frme.dblMinEffectiveToothThickness / frme.inch) * frme.inch 'definition from the standard - see under definitions in standard 
                End If
            End If
            'just a mistake if we get here.  Caller will raise error.
            'some strange mix up - why are we getting here?
            Return 919191
        End Get
    End Property
    ''' <summary>
    ''' Display text for dblMinActualToothClearance. It applies the same spline check, the same
    ''' format string and the same 999999 test as the other clearance texts.
    ''' </summary>
    <Category("Spline Tolerances ANSI"), Description("Defines the Minimum Actual Clearance.  This is a read only value per the selected standard/class.")>
    Public ReadOnly Property Clearance_Actual_Minimum() As String
        Get
            If TypeOf objActiveComponent Is SplineInternal Or TypeOf objActiveComponent Is SplineExternal Then
                Dim varTmp As String
                varTmp = Format(dblMinActualToothClearance, strDecimals & LengthUnits)
                ' A formatted value starting with 999999 is shown as "no mating spline" instead of
                ' a number.
                If Left(varTmp, 6) = "999999" Then
                    Return "no mating spline"
                Else
                    Return varTmp
                End If
            Else
                Return "n/a"
            End If
        End Get
    End Property

End Class
