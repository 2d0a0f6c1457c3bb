' Defines the enumerations the Spur gear class uses for quality grades, crowning, tooth standards,
' gear roles and manufacturing options. It also computes a face-gear tooth-space width from pitch,
' pressure angles and an addendum-modification coefficient. A matched pair of routines writes gear
' state into a SerializationInfo and reads it back. The reader depends on the exact key names the
' writer uses. Each variable-length array is stored as a count key followed by keys named from the
' field name plus an index, and the reader re-sizes that array from the count before filling it.
Imports NorlaTo.Materials
Imports DXFLib
Imports System.Runtime.Serialization
Imports NorlaTo.OrderedPropertyGrid
Imports System.ComponentModel
Imports System.Runtime.CompilerServices


Partial Public Class Spur
    Inherits Materials

#Region " Enums "
    ''' <summary>
    ''' Values fall into three numeric families: 3–13, 102–111 and 203–213. Within each family the
    ''' last digits give the grade, so AGMA_2015_A7 is 100 + 7 = 107 and AGMA_7 is 200 + 7 = 207.
    ''' The deserializer casts a stored integer back to this type, so renumbering a member changes
    ''' which grade existing data maps to.
    ''' </summary>
    Public Enum AGMA As Integer
        none = 0
        AGMA_Q3 = 3
        AGMA_Q4 = 4
        AGMA_Q5 = 5
        AGMA_Q6 = 6
        AGMA_Q7 = 7
        AGMA_Q8 = 8
        AGMA_Q9 = 9
        AGMA_Q10 = 10
        AGMA_Q11 = 11
        AGMA_Q12 = 12
        AGMA_Q13 = 13
        AGMA_2015_A2 = 102
        AGMA_2015_A3 = 103
        AGMA_2015_A4 = 104
        AGMA_2015_A5 = 105
        AGMA_2015_A6 = 106
        AGMA_2015_A7 = 107
        AGMA_2015_A8 = 108
        AGMA_2015_A9 = 109
        AGMA_2015_A10 = 110
        AGMA_2015_A11 = 111
        AGMA_3 = 203
        AGMA_4 = 204
        AGMA_5 = 205
        AGMA_6 = 206
        AGMA_7 = 207
        AGMA_8 = 208
        AGMA_9 = 209
        AGMA_10 = 210
        AGMA_11 = 211
        AGMA_12 = 212
        AGMA_13 = 213
    End Enum

    ''' <summary>
    ''' None is 0, so a field of this type that was never assigned reads as None.
    ''' </summary>
    Public Enum Crowning As Integer
        None = 0
        Full_Radial = 1
        Half_Radial = 2
        Half_Tapered = 3
    End Enum

    ''' <summary>
    ''' Each DIN grade's numeric value equals its grade number, and none (0) is the default for an
    ''' unassigned field.
    ''' </summary>
    Public Enum DIN As Integer
        none = 0
        DIN_1 = 1
        DIN_2 = 2
        DIN_3 = 3
        DIN_4 = 4
        DIN_5 = 5
        DIN_6 = 6
        DIN_7 = 7
        DIN_8 = 8
        DIN_9 = 9
        DIN_10 = 10
        DIN_11 = 11
        DIN_12 = 12
    End Enum

    ''' <summary>
    ''' Series letters are numbered 1 to 11 in alphabetical order, with the two-letter series ab, bc
    ''' and cd placed between their neighbours. Renumbering would shift every later letter.
    ''' </summary>
    Public Enum DINAllowanceSeries As Integer
        none = 0
        a = 1
        ab = 2
        b = 3
        bc = 4
        c = 5
        cd = 6
        d = 7
        e = 8
        f = 9
        g = 10
        h = 11
    End Enum

    ''' <summary>
    ''' Stored and restored as an integer by the serialization routines below, so the numbers 0 to 3
    ''' must stay stable. Face is the case that dblFaceSpaceWidth serves.
    ''' </summary>
    Public Enum ExternalInternalRack As Integer
        External = 0
        Internal = 1
        Rack = 2
        Face = 3
    End Enum

    ''' <summary>
    ''' Driver is 0, so an unassigned GearType field reads as Driver, not not_defined. The
    ''' serializer persists this enum as an integer, so existing numbers must not move.
    ''' </summary>
    Public Enum GearType As Integer
        Driver = 0
        Follower = 1
        Idler = 2
        Fixed = 3
        Revolving_Driver = 4
        Revolving_Follower = 5
        Sun_Driver = 6
        Sun_Fixed = 7
        Sun_Follower = 8
        Planet_Fixed = 9
        Planet_Revolving_Follower = 10
        Ring_Gear_Driver = 11
        Ring_Gear_Fixed = 12
        Ring_Gear_Follower = 13
        Cycloid = 14
        Planet_Carrier_Driver = 15
        Planet_Carrier_Follower = 16
        not_defined = 17
    End Enum

    ''' <summary>
    ''' Persisted through m_strManufacturingMethod as an integer and cast back on reading.
    ''' </summary>
    Public Enum ManufacturingMethod As Integer
        Hobbing = 0
        Full_Fillet_Radius = 1
        Shaper = 2
        Ground = 3
    End Enum

    ''' <summary>
    ''' Yes/no flags stored as numbers (e.g. AssyPosition.intUseHobTipAsMinRadius).
    ''' </summary>
    Public Enum eBooleanTrueFalse As Integer
        [False] = 0
        [True] = 1
    End Enum

    ''' <summary>
    ''' Index of AssyPosition.dblHPSTC: the position's own gear (0) or its parent, the pinion (-1).
    ''' </summary>
    Public Enum eGearPosition As Integer
        Gear = 0
        Pinion = -1
    End Enum

    ''' <summary>
    ''' Diametral is 0 and is the default for an unassigned field of this type.
    ''' </summary>
    Public Enum Pitches As Integer
        Diametral = 0
        Modules = 1
        NonStandard = 2
    End Enum

    ''' <summary>
    ''' Persisted through m_GearStandard as an integer, so new standards must be appended after 46
    ''' rather than inserted, or saved data would map to the wrong standard.
    ''' </summary>
    Public Enum Standards As Integer
        Coarse_Pitch_Involute_20deg = 0
        Custom_Coefficients = 1
        Free_Form = 2
        Stub_Involute_20deg = 3
        Coarse_Pitch_Involute_25deg = 4
        Fine_Pitch_Involute_14deg = 5
        Fine_Pitch_Involute_20deg = 6
        Fine_Pitch_Involute_25deg = 7
        DIN_867 = 8
        PGT1_Tooth_Form = 9
        PGT2_Tooth_Form = 10
        PGT3_Tooth_Form = 11
        PGT4_Tooth_Form = 12
        BS_436 = 13
        British_Standard_Class_A1 = 14
        British_Standard_Class_A2_B_and_C = 15
        JIS_B_1701_1973 = 16
        Fellows_Stub = 17
        Company_Standard_1 = 18
        Company_Standard_2 = 19
        Company_Standard_3 = 20
        DIN_3972A = 21
        DIN_780 = 22
        MIL_G_17484 = 23
        DIN_3960 = 24
        SAE_AS_27242 = 25
        Old_Prod_FPI_25deg = 26
        ISO_53_1974 = 27
        Old_VDI_2204_02 = 28
        VDI_2737 = 29
        U_of_M_Rack = 30
        TMPP_Tandem_PCD_20deg = 31
        BHRA = 32
        BS_2519_127 = 33
        BS_2519_21 = 34
        BS_3692 = 35
        ISO_67_168 = 36
        ANSI_B6_7_ABMA_std_113 = 37
        ANSI_B6_48 = 38
        Metric = 39
        BSW_etc = 40
        Standard_Inch = 41
        JIS_B9813 = 42
        DIN_868_3_8 = 43
        DIN_868_8_9 = 44
        CSN_0240032 = 45
        ANSI_B92_15 = 46
    End Enum

    ''' <summary>
    ''' Persisted through m_TeethToPattern, and All (0) is the default for an unassigned field.
    ''' </summary>
    Public Enum TeethToPattern As Integer
        All = 0
        First_10 = 1
        None = 2
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so the default value 0 of an unassigned field of this type matches no
    ''' named member.
    ''' </summary>
    Public Enum ToothThicknessCode As Integer
        A = 1
        B = 2
        C = 3
        D = 4
    End Enum
#End Region
#Region " Private "
#End Region
#Region " Properties "
    ''' <summary>
    ''' Returns the full width of a tooth space on the mating face gear at the working pressure
    ''' angle. Angles come in degrees, and every DegToRad factor converts them to
    ''' radians. A zero mate tooth count makes the pitch diameter 0, the tooth
    ''' angle divides by it, and the result is NaN rather than an exception.
    ''' </summary>
    Public ReadOnly Property dblFaceSpaceWidth(ByVal myFacePlaneOffset As Double, ByVal workingPA As Double, ByVal myMateNumberofTeeth As Short) As Double
        Get
            Dim dblWidth As Double
            ' Mate pitch diameter is teeth divided by diametral pitch, scaled by Inch. For
            ' example, 30 teeth at diametral pitch 10 gives 3 before the Inch factor.
            Dim dblMatePitchDiameter As Double = myMateNumberofTeeth / dblDiametralPitch * Inch
            ' The difference of these two INV values, taken at the working and the nominal
            ' pressure angle, is subtracted from the tooth angle below.
            Dim dblInvPA As Double = Formulas.INV(dblPressureAngle * DegToRad)
            Dim dblInvWorkingPA As Double = Formulas.INV(workingPA * DegToRad)
            ' The shift scales with tan(working − nominal angle). When the working angle equals
            ' the nominal angle, tan(0) = 0 makes the shift 0 whatever the face-gear mate
            ' coefficient is.
            Dim dblAddModShift As Double = Math.Cos((workingPA - dblPressureAngle) * DegToRad) ^ 2 * dblAddModCoefFaceGearMate * (1 / dblDiametralPitch) * Math.Tan((workingPA - dblPressureAngle) * DegToRad) * Inch
            ' Dividing an arc by the circumference and multiplying by 2π gives the arc over the
            ' pitch radius, in radians. The arc is a quarter of the circular pitch reduced by the
            ' shift.
            Dim dblToothAngle As Double = (dblCirclePitch / 4 - dblAddModShift) / (dblMatePitchDiameter * Math.PI) * (2 * Math.PI)
            Dim dblInvDiff As Double = dblInvWorkingPA - dblInvPA
            Dim dblSpaceAngle As Double = dblToothAngle - dblInvDiff
            ' Base radius D·cos(PA)/2 divided by cos(working PA). With equal angles this is
            ' exactly D/2, so the radius difference and the offset width both become 0.
            Dim dblWorkingRadius As Double = dblMatePitchDiameter * Math.Cos(dblPressureAngle * DegToRad) / 2 / Math.Cos(workingPA * DegToRad)
            Dim dblRadiusDiff As Double = dblWorkingRadius - dblMatePitchDiameter / 2
            ' Radial gap between working and pitch radius, projected by tan(working PA). It is
            ' negative if the working angle is smaller than the nominal angle.
            Dim dblOffsetWidth As Double = dblRadiusDiff * Math.Tan(workingPA * DegToRad)
            Dim dblArcWidth As Double = Math.Tan(dblSpaceAngle) * dblWorkingRadius
            ' The offset and arc terms together make one half of the space, so doubling gives the
            ' full width returned.
            dblWidth = (dblOffsetWidth + dblArcWidth) * 2
            Return dblWidth
        End Get
    End Property
#End Region
    'Enable if XYZ_index serialize and deserialize are enabled below'
    Public Sub SerializeSpurNotUsed(ByRef info As SerializationInfo)
        ' The loop counter is Short, and the reader converts each stored count with CShort, so
        ' arrays must stay within Short range to round-trip.
        Dim i As Short
        ' X, Y and Z share the single count taken from m_sngX, so m_sngY and m_sngZ must be at
        ' least as long as m_sngX. Element keys are built as name plus index, for example m_sngX0,
        ' m_sngX1.
        info.AddValue("XYZ_index", m_sngX.Length)
        For i = 0 To m_sngX.Length - 1
            info.AddValue("m_sngX" & i.ToString, m_sngX(i))
            info.AddValue("m_sngY" & i.ToString, m_sngY(i))
            info.AddValue("m_sngZ" & i.ToString, m_sngZ(i))
        Next

        ' Same count-then-elements pattern as XYZ. The reader depends on the _index suffix to size
        ' the array.
        info.AddValue("m_intRackTeethOffset_index", m_intRackTeethOffset.Length)
        For i = 0 To m_intRackTeethOffset.Length - 1
            info.AddValue("m_intRackTeethOffset" & i.ToString, m_intRackTeethOffset(i))
        Next

        info.AddValue("m_blnFlipBackLash_index", m_blnFlipBackLash.Length)
        For i = 0 To m_blnFlipBackLash.Length - 1
            info.AddValue("m_blnFlipBackLash" & i.ToString, m_blnFlipBackLash(i))
        Next

        ' Only elements 0 and 1 are written, without a count. These arrays must hold at least two
        ' elements here, and the reader expects them already allocated.
        info.AddValue("m_enmToothModification0", m_enmToothModification(0))
        info.AddValue("m_enmToothModification1", m_enmToothModification(1))

        info.AddValue("m_dblToothModification0", m_dblToothModification(0))
        info.AddValue("m_dblToothModification1", m_dblToothModification(1))

        info.AddValue("m_dblToothLength0", m_dblToothLength(0))
        info.AddValue("m_dblToothLength1", m_dblToothLength(1))

        info.AddValue("m_dblPitchDepthRack", m_dblPitchDepthRack)
        info.AddValue("m_dblFaceWidth", m_dblFaceWidth)
        info.AddValue("m_dblPinDiameter", m_dblPinDiameter)
        info.AddValue("m_dblToppingAdjustment", m_dblToppingAdjustment)
        info.AddValue("m_dblBacklash", m_dblBacklash)

        ' Count-prefixed like the arrays above, so its length can vary between saves.
        info.AddValue("m_dblCenterDistanceExtension_index", m_dblCenterDistanceExtension.Length)
        For i = 0 To m_dblCenterDistanceExtension.Length - 1
            info.AddValue("m_dblCenterDistanceExtension" & i.ToString, m_dblCenterDistanceExtension(i))
        Next

        ' The enum value is written as is. The reader takes it back with GetInt32 and casts it, so
        ' the enum's numeric value is what must stay stable.
        info.AddValue("m_strAGMA_Class", m_strAGMA_Class)
        info.AddValue("m_dblAddendumCoef", m_dblAddendumCoef)
        info.AddValue("m_dblClearanceCoef", m_dblClearanceCoef)
        info.AddValue("m_dblClearanceAdditional", m_dblClearanceAdditional)
        info.AddValue("m_dblFilletCoef", m_dblFilletCoef)
        info.AddValue("m_intNumberOfTeeth", m_intNumberOfTeeth)
        info.AddValue("m_intPlanets", m_intPlanets)
        info.AddValue("m_intPlanetSerialized", m_intPlanetSerialized)

        info.AddValue("m_intRingPlus", m_intRingPlus)
        info.AddValue("m_intInternalGear", m_intInternalGear)
        info.AddValue("m_dblNormalPitch", m_dblNormalPitch)
        info.AddValue("m_dblNormalPressureAngle", m_dblNormalPressureAngle)

        ' RPM values use the same count-prefixed layout, so any number of entries round-trips.
        info.AddValue("m_dblRPM_index", m_dblRPM.Length)
        For i = 0 To m_dblRPM.Length - 1
            info.AddValue("m_dblRPM" & i.ToString, m_dblRPM(i))
        Next

        ' Fixed pair written by index 0 and 1 only, like the tooth modification fields.
        info.AddValue("m_dblInvoluteTrochoidRadius0", m_dblInvoluteTrochoidRadius(0))
        info.AddValue("m_dblInvoluteTrochoidRadius1", m_dblInvoluteTrochoidRadius(1))
        info.AddValue("m_dblHelicalAngle", m_dblHelicalAngle)
        info.AddValue("m_strHandOfHelix", m_strHandOfHelix)
        info.AddValue("m_intGearStandard", m_intGearStandard)
        info.AddValue("m_dblAddModCoef", m_dblAddModCoef)
        info.AddValue("m_dblAddendum", m_dblAddendum)
        info.AddValue("m_dblDedendum", m_dblDedendum)
        info.AddValue("m_dblFilletRadius", m_dblFilletRadius)
        info.AddValue("m_dblToothThickness", m_dblToothThickness)
        info.AddValue("m_intGearType", m_intGearType)
        info.AddValue("m_strManufacturingMethod", m_strManufacturingMethod)
        info.AddValue("m_KeywayPosition", m_KeywayPosition)
        info.AddValue("m_GearStandard", m_GearStandard)
        info.AddValue("m_PlanetMode", m_PlanetMode)
        info.AddValue("m_blnLoadAtCenter", m_blnLoadAtCenter)
        info.AddValue("m_TeethToPattern", m_TeethToPattern)
        info.AddValue("m_dblCp", m_dblCp)
        info.AddValue("m_dblWt", m_dblWt)
        info.AddValue("m_dblCf", m_dblCf)
        info.AddValue("m_dblCh", m_dblCh)
        info.AddValue("m_dblCsf", m_dblCsf)
        info.AddValue("m_dblI", m_dblI)
        info.AddValue("m_dblJ", m_dblJ)
        info.AddValue("m_dblKb", m_dblKb)
        info.AddValue("m_dblKm", m_dblKm)
        info.AddValue("m_dblKo", m_dblKo)
        info.AddValue("m_dblKr", m_dblKr)
        info.AddValue("m_dblKs", m_dblKs)
        info.AddValue("m_dblKsf", m_dblKsf)
        info.AddValue("m_dblKt", m_dblKt)
        info.AddValue("m_dblKv", m_dblKv)
        info.AddValue("m_dblSf", m_dblSf)
        info.AddValue("m_dblSh", m_dblSh)
        info.AddValue("m_dblYn", m_dblYn)
        info.AddValue("m_dblZn", m_dblZn)
        info.AddValue("m_dblAv", m_dblAv)
        info.AddValue("m_dblFd", m_dblFd)
        info.AddValue("m_dblFt", m_dblFt)
        info.AddValue("m_dblP", m_dblP)
        info.AddValue("m_dblT", m_dblT)
        info.AddValue("m_dblSac", m_dblSac)
        info.AddValue("m_dblHPa", m_dblHPa)
        info.AddValue("m_dblHPac", m_dblHPac)
        info.AddValue("m_dblHPacu", m_dblHPacu)
        info.AddValue("m_dblHPat", m_dblHPat)
        info.AddValue("m_dblHPatu", m_dblHPatu)
        ' Exactly ten integer and ten double stream entries are written, keys m_intStream0 to
        ' m_intStream9. Both arrays need at least ten elements.
        For i = 0 To 9
            info.AddValue("m_intStream" & i.ToString, m_intStream(i))
        Next
        For i = 0 To 9
            info.AddValue("m_dblStream" & i.ToString, m_dblStream(i))
        Next
        ' The ten string streams are separate fields rather than an array, so each is written by
        ' name.
        info.AddValue("m_strStream0", m_strStream0)
        info.AddValue("m_strStream1", m_strStream1)
        info.AddValue("m_strStream2", m_strStream2)
        info.AddValue("m_strStream3", m_strStream3)
        info.AddValue("m_strStream4", m_strStream4)
        info.AddValue("m_strStream5", m_strStream5)
        info.AddValue("m_strStream6", m_strStream6)
        info.AddValue("m_strStream7", m_strStream7)
        info.AddValue("m_strStream8", m_strStream8)
        info.AddValue("m_strStream9", m_strStream9)
    End Sub

    'Enable if XYZ_index is enabled above'
    Public Sub DeserializeSpurNotUsed(ByRef info As SerializationInfo)
        Dim i As Short
        ' A stored count of 0 gives ReDim(-1), an empty array, and the loop then runs zero times.
        ' CShort throws OverflowException for a count above 32767.
        Dim intXYZIndex As Short = CShort(info.GetInt32("XYZ_index"))
        ' All three coordinate arrays are sized from the one shared count, matching how the writer
        ' stored them.
        ReDim m_sngX(intXYZIndex - 1)
        ReDim m_sngY(intXYZIndex - 1)
        ReDim m_sngZ(intXYZIndex - 1)
        For i = 0 To intXYZIndex - 1
            m_sngX(i) = info.GetSingle("m_sngX" & i.ToString)
            m_sngY(i) = info.GetSingle("m_sngY" & i.ToString)
            m_sngZ(i) = info.GetSingle("m_sngZ" & i.ToString)
        Next

        ' intXYZIndex is reused for each later array's count, so every block must read its own
        ' count before its ReDim.
        intXYZIndex = CShort(info.GetInt32("m_intRackTeethOffset_index"))
        ReDim m_intRackTeethOffset(intXYZIndex - 1)
        For i = 0 To intXYZIndex - 1
            ' Each value is read as Int32 and narrowed with CShort, which throws if a stored value
            ' lies outside Short range.
            m_intRackTeethOffset(i) = CShort(info.GetInt32("m_intRackTeethOffset" & i.ToString))
        Next

        intXYZIndex = CShort(info.GetInt32("m_blnFlipBackLash_index"))
        ReDim m_blnFlipBackLash(intXYZIndex - 1)
        For i = 0 To intXYZIndex - 1
            m_blnFlipBackLash(i) = info.GetBoolean("m_blnFlipBackLash" & i.ToString)
        Next

        ' These fixed pairs are assigned by index without ReDim, so the arrays must already exist
        ' with at least two elements before this runs.
        m_enmToothModification(0) = CType(info.GetInt32("m_enmToothModification0"), ToothProfileModification)
        m_enmToothModification(1) = CType(info.GetInt32("m_enmToothModification1"), ToothProfileModification)

        m_dblToothModification(0) = info.GetDouble("m_dblToothModification0")
        m_dblToothModification(1) = info.GetDouble("m_dblToothModification1")

        m_dblToothLength(0) = info.GetDouble("m_dblToothLength0")
        m_dblToothLength(1) = info.GetDouble("m_dblToothLength1")

        m_dblPitchDepthRack = info.GetDouble("m_dblPitchDepthRack")
        m_dblFaceWidth = info.GetDouble("m_dblFaceWidth")
        m_dblPinDiameter = info.GetDouble("m_dblPinDiameter")
        m_dblToppingAdjustment = info.GetDouble("m_dblToppingAdjustment")
        m_dblBacklash = info.GetDouble("m_dblBacklash")

        ' Center distance extensions are re-sized from their own count, independently of the XYZ
        ' count.
        intXYZIndex = CShort(info.GetInt32("m_dblCenterDistanceExtension_index"))
        ReDim m_dblCenterDistanceExtension(intXYZIndex - 1)
        For i = 0 To intXYZIndex - 1
            m_dblCenterDistanceExtension(i) = info.GetDouble("m_dblCenterDistanceExtension" & i.ToString)
        Next

        ' CType on an enum does not check membership, so an integer with no matching member is
        ' kept as that raw number.
        m_strAGMA_Class = CType(info.GetInt32("m_strAGMA_Class"), AGMA)
        m_dblAddendumCoef = info.GetDouble("m_dblAddendumCoef")
        m_dblClearanceCoef = info.GetDouble("m_dblClearanceCoef")
        m_dblClearanceAdditional = info.GetDouble("m_dblClearanceAdditional")
        m_dblFilletCoef = info.GetDouble("m_dblFilletCoef")
        ' Getter types follow the field widths: Int32 for tooth count and Int16 for planet-related
        ' counts. SerializationInfo converts the stored value to the requested type.
        m_intNumberOfTeeth = info.GetInt32("m_intNumberOfTeeth")
        m_intPlanets = info.GetInt16("m_intPlanets")
        m_intPlanetSerialized = info.GetInt16("m_intPlanetSerialized")
        m_intRingPlus = info.GetInt16("m_intRingPlus")
        m_intInternalGear = CType(info.GetInt32("m_intInternalGear"), ExternalInternalRack)
        m_dblNormalPitch = info.GetDouble("m_dblNormalPitch")
        m_dblNormalPressureAngle = info.GetDouble("m_dblNormalPressureAngle")

        ' RPM array size comes from the stored count, so a save with a different number of entries
        ' replaces the current array entirely.
        intXYZIndex = CShort(info.GetInt32("m_dblRPM_index"))
        ReDim m_dblRPM(intXYZIndex - 1)
        For i = 0 To intXYZIndex - 1
            m_dblRPM(i) = info.GetDouble("m_dblRPM" & i.ToString)
        Next

        m_dblInvoluteTrochoidRadius(0) = info.GetDouble("m_dblInvoluteTrochoidRadius0")
        m_dblInvoluteTrochoidRadius(1) = info.GetDouble("m_dblInvoluteTrochoidRadius1")
        m_dblHelicalAngle = info.GetDouble("m_dblHelicalAngle")
        m_strHandOfHelix = info.GetString("m_strHandOfHelix")
        m_intGearStandard = info.GetInt32("m_intGearStandard")
        m_dblAddModCoef = info.GetDouble("m_dblAddModCoef")
        m_dblAddendum = info.GetDouble("m_dblAddendum")
        m_dblDedendum = info.GetDouble("m_dblDedendum")
        m_dblFilletRadius = info.GetDouble("m_dblFilletRadius")
        m_dblToothThickness = info.GetDouble("m_dblToothThickness")
        ' Gear role, manufacturing method, keyway position, standard, planet mode and pattern
        ' selection are all restored through integer casts into their enum types.
        m_intGearType = CType(info.GetInt32("m_intGearType"), GearType)
        m_strManufacturingMethod = CType(info.GetInt32("m_strManufacturingMethod"), ManufacturingMethod)
        m_KeywayPosition = CType(info.GetInt32("m_KeywayPosition"), KeywayPos)
        m_GearStandard = CType(info.GetInt32("m_GearStandard"), Standards)
        m_PlanetMode = CType(info.GetInt32("m_PlanetMode"), Options.PlanetMode)
        m_blnLoadAtCenter = info.GetBoolean("m_blnLoadAtCenter")
        m_TeethToPattern = CType(info.GetInt32("m_TeethToPattern"), TeethToPattern)
        m_dblCp = info.GetDouble("m_dblCp")
        m_dblWt = info.GetDouble("m_dblWt")
        m_dblCf = info.GetDouble("m_dblCf")
        m_dblCh = info.GetDouble("m_dblCh")
        m_dblCsf = info.GetDouble("m_dblCsf")
        m_dblI = info.GetDouble("m_dblI")
        m_dblJ = info.GetDouble("m_dblJ")
        m_dblKb = info.GetDouble("m_dblKb")
        m_dblKm = info.GetDouble("m_dblKm")
        m_dblKo = info.GetDouble("m_dblKo")
        m_dblKr = info.GetDouble("m_dblKr")
        m_dblKs = info.GetDouble("m_dblKs")
        m_dblKsf = info.GetDouble("m_dblKsf")
        m_dblKt = info.GetDouble("m_dblKt")
        m_dblKv = info.GetDouble("m_dblKv")
        m_dblSf = info.GetDouble("m_dblSf")
        m_dblSh = info.GetDouble("m_dblSh")
        m_dblYn = info.GetDouble("m_dblYn")
        m_dblZn = info.GetDouble("m_dblZn")
        m_dblAv = info.GetDouble("m_dblAv")
        m_dblFd = info.GetDouble("m_dblFd")
        m_dblFt = info.GetDouble("m_dblFt")
        m_dblP = info.GetDouble("m_dblP")
        m_dblT = info.GetDouble("m_dblT")
        m_dblSac = info.GetDouble("m_dblSac")
        m_dblHPa = info.GetDouble("m_dblHPa")
        m_dblHPac = info.GetDouble("m_dblHPac")
        m_dblHPacu = info.GetDouble("m_dblHPacu")
        m_dblHPat = info.GetDouble("m_dblHPat")
        m_dblHPatu = info.GetDouble("m_dblHPatu")
        ' Read as Double and rounded by CInt, which rounds halves to even. Whole-number values
        ' written by the serializer come back unchanged.
        For i = 0 To 9
            m_intStream(i) = CInt(info.GetDouble("m_intStream" & i.ToString))
        Next
        ' Double streams are read straight into the existing array, which must already hold ten
        ' elements.
        For i = 0 To 9
            m_dblStream(i) = info.GetDouble("m_dblStream" & i.ToString)
        Next
        ' String streams are restored field by field in the same order and names the writer uses.
        m_strStream0 = info.GetString("m_strStream0")
        m_strStream1 = info.GetString("m_strStream1")
        m_strStream2 = info.GetString("m_strStream2")
        m_strStream3 = info.GetString("m_strStream3")
        m_strStream4 = info.GetString("m_strStream4")
        m_strStream5 = info.GetString("m_strStream5")
        m_strStream6 = info.GetString("m_strStream6")
        m_strStream7 = info.GetString("m_strStream7")
        m_strStream8 = info.GetString("m_strStream8")
        m_strStream9 = info.GetString("m_strStream9")
        'm_dblPitchDiameter is calculated within as property
        Try
        Catch ex As Exception
        End Try
    End Sub

End Class
