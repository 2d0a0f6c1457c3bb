' Exposes a spur gear's tooth-form, crowning and inspection values to an ordered property grid as
' formatted strings. Getters format internal Double fields with strDecimals and LengthUnits.
' Setters parse text through Default1.ExtractSimpleValue or ExtractLinearValue and write the field
' only when the valid flag comes back True. Several setters refuse edits with a message box unless
' the gear standard is Free Form. Some getters clear a warning row through Me.Item and then refill
' it, so those cautions are recomputed each time the grid reads them. Inspection values chain: arc
' thickness at a diameter feeds chordal thickness and chordal height, all taken at the clamped
' chordal reference circle.
Imports System.ComponentModel
Imports NorlaTo.OrderedPropertyGrid

Partial Class Spur
    Inherits Materials

#Region "Tooth Design Table"

    ''' <summary>
    ''' Accepts only values strictly inside ±2. For example, 1.9999 is stored, while 2.0 or -2.0 is
    ''' rejected with the message. Text that does not parse is ignored silently and the old
    ''' coefficient stays.
    ''' </summary>
    <CategoryAttribute("g Tooth Form"), _
    PropertyOrder(63), _
   Description("Addendum Modification Coefficient is the ratio of change of a modified tooth.  This value can be positive or negative.  If the sum of change to a pair of gears equals zero then there is no change to the center distance.")> _
    Public Property Addendum_Modification_Coefficient As String
        Get
            Return Format(dblAddModCoef, strDecimals)
        End Get
        Set(value As String)
            Dim testAddModCoef As Double
            Dim valid As Boolean
            ' ExtractSimpleValue fills testAddModCoef and valid by reference. The range test below
            ' runs only when parsing succeeded.
            Default1.ExtractSimpleValue(value, testAddModCoef, 4, valid)
            If valid Then
                If Math.Abs(testAddModCoef) < 2 Then
                    dblAddModCoef = testAddModCoef
                Else
                    MessageBox.Show("The addendum modification coefficient must be between -2.0 and 2.0", "NorlaTo", MessageBoxButtons.OK)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter doubles as the rack-versus-mate consistency check. The setter stores a parsed
    ''' length with no range check and does not touch dblAddModCoef.
    ''' </summary>
    <CategoryAttribute("g Tooth Form"), _
     PropertyOrder(64), _
    Description("Addendum Modification is the amount of addendum change of a modified tooth.  This value can be positive or negative.  If the sum of change to a pair of gears equals zero then there is no change to the center distance.")> _
     Public Property Addendum_Modification As String
        Get
            ' Clearing the caution row first keeps a stale caution from surviving after the
            ' mismatch is resolved, because only this getter sets it again.
            Dim iRow As Short = ciErrorsWarningsAndMessages.ciMessage.Caution_Rack_Addendum_Modification_Doesnt_Equal_Mating_Gear
            Me.Item(iRow) = ""
            If Me.External_Internal_Rack = ExternalInternalRack.Rack Then
                ' For a rack with no active position, an empty string is returned instead of the
                ' formatted modification.
                If Default1.objActivePosition Is Nothing Then
                    Return ""
                End If
                ' The parent component of the active position is treated as the mating part. It is
                ' compared only when it is a Spur and the mate type is Gear.
                Dim spurMate = Default1.objActivePosition.objComponentParent
                If Not spurMate Is Nothing Then
                    If TypeOf (spurMate) Is Spur Then
                        If Default1.objActivePosition.Mate_Type = MateType.Gear Then
                            ' A rack's coefficient must cancel its mate's. Rounding both to 4
                            ' decimals keeps floating residue from raising the caution. For
                            ' example, 0.25 with -0.25 sums to 0 and gives no caution, while 0.25
                            ' with -0.2 leaves 0.05 and sets it.
                            If Math.Round(dblAddModCoef, 4) + Math.Round(spurMate.dblAddModCoef, 4) <> 0 Then
                                Me.Item(iRow) = "The rack addendum modification does not compliment the mating gear's addendum modification."
                            End If
                        End If
                    End If
                End If
            End If
            ' The units text is appended to the format pattern itself, so it appears as a suffix
            ' on the number.
            Return Format(dblAddendumModification, strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim testAddendumModification As Double
            Dim valid As Boolean
            Default1.ExtractLinearValue(value, testAddendumModification, 4, LengthUnits, valid)
            If valid Then dblAddendumModification = testAddendumModification
        End Set
    End Property


    ''' <summary>
    ''' When hob protuberance is present, the value shows both the ground thickness and the hobbed
    ''' thickness. Appending "0" to the strDecimals pattern adds one more digit placeholder than
    ''' most other lengths use.
    ''' </summary>
    <CategoryAttribute("g Tooth Form"), _
   PropertyOrder(67), _
   Description("Tooth Thickness is the arc thickness of the tooth at the pitch diameter.")> _
    Public Property Tooth_Thickness As String
        Get
            ' The 0.00001 threshold treats a near-zero protuberance as none, so only a single
            ' value is shown.
            If Me.dblHobProtuberance > 0.00001 Then
                Return "Ground: " & Format(dblToothThickness, strDecimals & "0" & LengthUnits) & "  Hobbed: " & Format(dblToothThicknessHobbed, strDecimals & LengthUnits)
            Else
                Return Format(dblToothThickness, strDecimals & "0" & LengthUnits)
            End If
        End Get
        Set(value As String)
            Dim testToothThickness As Double
            Dim valid As Boolean
            ' Only Free Form allows a direct edit. Under any other standard the message is shown
            ' and the thickness is unchanged.
            If Gear_Standard = Standards.Free_Form Then
                Default1.ExtractLinearValue(value, testToothThickness, 4, LengthUnits, valid)
                If valid Then dblToothThickness = testToothThickness
            Else
                MessageBox.Show("To change this value the Standard must be set to 'Free Form'.", "NorlaTo", MessageBoxButtons.OK)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Reading this property also checks the stored normal thickness against the minimum for the
    ''' four PGT forms.
    ''' </summary>
    <CategoryAttribute("g Tooth Form"), _
  PropertyOrder(68), _
  Description("Tooth Thickness, Normal is the arc thickness of the tooth at the pitch diameter normal to the cutter.")> _
    Public Property Tooth_Thickness_Normal As String
        Get
            Dim tempVal As Single = 0
            Dim iRowWarning As Short = ciErrorsWarningsAndMessages.ciMessage.Caution_Tooth_Thickness_Doesnt_Comply_With_PGT_Standard
            Me.Item(iRowWarning) = ""

            ' For each PGT form, the minimum is (constant − 0.0426 × teeth) / normal pitch × Inch,
            ' and only the constant differs between forms. A warning is set when that minimum
            ' exceeds dblNormalToothThickness. All other standards leave the row cleared.
            Select Case Gear_Standard
                Case Standards.PGT1_Tooth_Form
                    ' Worked example for PGT1 with 20 teeth and a normal pitch of 10: (2.3329 −
                    ' 0.852) / 10 = 0.14809, then multiplied by Inch. tempVal is a Single, so the
                    ' comparison uses reduced precision.
                    tempVal = ((2.3329 - (0.0426 * intNumberOfTeeth)) / dblNormalPitch) * Inch
                    If tempVal > dblNormalToothThickness Then Me.Item(iRowWarning) = "The tooth thickness is less than recommended by the PGT standard, " & Format(tempVal, strDecimals) & LengthUnits
                Case Standards.PGT2_Tooth_Form
                    tempVal = ((2.4793 - (0.0426 * intNumberOfTeeth)) / dblNormalPitch) * Inch
                    If tempVal > dblNormalToothThickness Then Me.Item(iRowWarning) = "The tooth thickness is less than recommended by the PGT standard, " & Format(tempVal, strDecimals) & LengthUnits
                Case Standards.PGT3_Tooth_Form
                    tempVal = ((2.5768 - (0.0426 * intNumberOfTeeth)) / dblNormalPitch) * Inch
                    If tempVal > dblNormalToothThickness Then Me.Item(iRowWarning) = "The tooth thickness is less than recommended by the PGT standard, " & Format(tempVal, strDecimals) & LengthUnits
                Case Standards.PGT4_Tooth_Form
                    tempVal = ((2.6751 - (0.0426 * intNumberOfTeeth)) / dblNormalPitch) * Inch
                    If tempVal > dblNormalToothThickness Then Me.Item(iRowWarning) = "The tooth thickness is less than recommended by the PGT standard, " & Format(tempVal, strDecimals) & LengthUnits
            End Select
            Return Format(dblNormalToothThickness, strDecimals & "0" & LengthUnits)
        End Get
        Set(value As String)
            Dim testToothThicknessNormal As Double
            Dim valid As Boolean
            If Gear_Standard = Standards.Free_Form Then
                Default1.ExtractLinearValue(value, testToothThicknessNormal, 4, LengthUnits, valid)
                ' The entered normal thickness is stored as transverse thickness by dividing by
                ' the cosine of the helix angle. For example, 0.15 at a 20° helix gives 0.15 /
                ' 0.93969 ≈ 0.15963. At a 0° helix the two are equal.
                If valid Then dblToothThickness = testToothThicknessNormal / Math.Cos(dblHelicalAngle * (Math.PI / 180))
            Else
                MessageBox.Show("To change this value the Standard must be set to 'Free Form'.", "NorlaTo", MessageBoxButtons.OK)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The minimum can be edited in three cases: Free Form; DIN 867 with tolerance series "none";
    ''' or any other standard with AGMA_Class set to none. Otherwise the message is shown and the
    ''' value is kept.
    ''' </summary>
    <CategoryAttribute("g Tooth Form"), _
   PropertyOrder(69), _
   Description("Tooth Thickness Minimum (transverse) is the minimum arc thickness of the tooth at the pitch diameter.")> _
    Public Property Tooth_Thickness_Minimum As String
        Get
            Return Format(dblToothThicknessMinimum, strDecimals & "0" & LengthUnits)
        End Get
        Set(value As String)
            Dim blnTest As Boolean = False
            If Gear_Standard = Standards.Free_Form Then
                blnTest = True
            ElseIf Gear_Standard = Standards.DIN_867 Then
                ' Both sides are upper-cased, so "None", "none" and "NONE" all match.
                If strDINToleranceSeries.ToUpper = "none".ToUpper Then blnTest = True
            Else
                If AGMA_Class = AGMA.none Then blnTest = True
            End If
            If blnTest Then
                Dim testToothThickness As Double
                Dim valid As Boolean
                Default1.ExtractLinearValue(value, testToothThickness, 4, LengthUnits, valid)
                If valid Then dblToothThicknessMinimum = testToothThickness
            Else
                MessageBox.Show("To change this value the Standard must be set to 'Free Form' or the Class or Series Tolerance to 'None'.", "NorlaTo", MessageBoxButtons.OK)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Space width is not stored. It is derived as circular pitch minus tooth thickness, and the
    ''' setter inverts that. For example, a pitch of 0.31416 with a width of 0.15 stores a tooth
    ''' thickness of 0.16416.
    ''' </summary>
    <CategoryAttribute("g Tooth Form"), _
    PropertyOrder(70), _
   Description("Space Width is the arc length of the space between two teeth at the pitch diameter.")> _
    Public Property Space_Width As String
        Get
            Return Format((dblCirclePitch - dblToothThickness), strDecimals & "0" & LengthUnits)
        End Get
        Set(value As String)
            Dim testSpaceWidth As Double
            Dim valid As Boolean
            If Gear_Standard = Standards.Free_Form Then
                Default1.ExtractLinearValue(value, testSpaceWidth, 4, LengthUnits, valid)
                If valid Then dblToothThickness = dblCirclePitch - testSpaceWidth
            Else
                MessageBox.Show("To change this value the Standard must be set to 'Free Form'.", "NorlaTo", MessageBoxButtons.OK)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The fillet radius is editable only under Free Form. Under other standards it is shown but
    ''' locked.
    ''' </summary>
    <CategoryAttribute("g Tooth Form"), _
   PropertyOrder(71), _
   Description("Fillet Radius defines the radius on the tip of the cutter, which forms a trochoidal curve tangent to the tooth root.")> _
    Public Property Fillet_Radius As String
        Get
            Return Format(dblFilletRadius, strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim testFilletRadius As Double
            Dim valid As Boolean
            If Gear_Standard = Standards.Free_Form Then
                Default1.ExtractLinearValue(value, testFilletRadius, 4, LengthUnits, valid)
                If valid Then dblFilletRadius = testFilletRadius
            Else
                MessageBox.Show("To change this value directly, the Standard must be set to 'Free Form'.", "NorlaTo", MessageBoxButtons.OK)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The tip radius shows "n/a" for all four PGT forms. The setter has no standard check, so a
    ''' value can still be stored while it is displayed as n/a.
    ''' </summary>
    <CategoryAttribute("g Tooth Form"), _
  PropertyOrder(71), _
  Description("Tooth Tip Radius defines the radius on the tip of the tooth.")> _
    Public Property Tooth_Tip_Radius As String
        Get
            If Gear_Standard = Standards.PGT1_Tooth_Form Or Gear_Standard = Standards.PGT2_Tooth_Form Or Gear_Standard = Standards.PGT3_Tooth_Form Or Gear_Standard = Standards.PGT4_Tooth_Form Then
                Return "n/a"
            Else
                Return Format(dblToothTipRadius, strDecimals & LengthUnits)
            End If
        End Get
        Set(value As String)
            Dim testRadius As Double
            Dim valid As Boolean
            Default1.ExtractLinearValue(value, testRadius, 4, LengthUnits, valid)
            If valid Then dblToothTipRadius = testRadius
        End Set
    End Property

    ''' <summary>
    ''' This is display only. It uses the same extra-digit pattern as the other thickness values.
    ''' </summary>
    <CategoryAttribute("g Tooth Form"), _
    PropertyOrder(72), _
   Description("Tooth Thickness is the arc thickness of the tooth at the major diameter.")> _
    Public ReadOnly Property Tooth_Thickness_at_Major_Diameter As String
        Get
            Return Format(dblToothThicknessAtMajorDiameter, strDecimals & "0" & LengthUnits)
        End Get
    End Property

#End Region

#Region "Crown Teeth"

    ''' <summary>
    ''' The crowning type lives in slot 8 of m_intStream. A Face gear always reports None whatever
    ''' is stored, which in turn makes Crowning_Drop and Crowning_Radius show "n/a".
    ''' </summary>
    <CategoryAttribute("g2 Crowning"), PropertyOrder(30)> _
    <DescriptionAttribute("Tooth Crowning, Longitudinal.")> _
    Property Crowning_Type() As Crowning
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.Face Then Return Spur.Crowning.None
            Return m_intStream((8))
        End Get
        Set(ByVal Value As Crowning)
            ' The setter does not check for Face, so the stored type reappears if the gear is
            ' switched away from Face.
            m_intStream((8)) = Value
        End Set
    End Property

    <CategoryAttribute("g2 Crowning"), PropertyOrder(31)> _
    <DescriptionAttribute("Defines the crowning drop, if any.")> _
    Property Crowning_Drop() As String
        Get
            ' With no crowning the drop shows "n/a", but the setter still accepts and stores a
            ' value.
            If Crowning_Type = Spur.Crowning.None Then Return "n/a"
            Return Format(dblCrowningDrop, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim TestCrowningDrop As Double
            Dim Valid As Boolean
            Default1.ExtractLinearValue(Value, TestCrowningDrop, 4, LengthUnits, Valid)
            If Valid Then dblCrowningDrop = TestCrowningDrop
        End Set
    End Property

    <CategoryAttribute("g2 Crowning")> _
    <PropertyOrder(33)> _
    <DescriptionAttribute("Defines the number of sketches used to create the crown loft.  An odd number is recommended so one is positioned at the center of the tooth.")> _
    Property Crowning_Sketches() As Integer
        Get
            ' Valid counts are 5 through 21. A stored value outside that range is reported as 7.
            ' The setter silently ignores out-of-range input: 21 is stored, 22 is not.
            If intNumOfSketches > 4 And intNumOfSketches < 22 Then
                Return intNumOfSketches
            Else
                Return 7
            End If
        End Get
        Set(ByVal Value As Integer)
            If Value > 4 And Value < 22 Then
                intNumOfSketches = Value
            End If
        End Set
    End Property

    <CategoryAttribute("g2 Crowning"), PropertyOrder(32)> _
    <DescriptionAttribute("Defines the radius of the crown, if any.")> _
    Property Crowning_Radius() As String
        Get
            ' A radius applies only to Full_Radial and Half_Radial crowning. Every other type,
            ' including None, shows "n/a".
            If Crowning_Type = Spur.Crowning.Full_Radial Or Crowning_Type = Spur.Crowning.Half_Radial Then
                Return Format(dblCrowningRadius, strDecimals & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
        Set(ByVal Value As String)
            Dim TestCrowningRadius As Double
            Dim Valid As Boolean
            Default1.ExtractLinearValue(Value, TestCrowningRadius, 4, LengthUnits, Valid)
            If Valid Then dblCrowningRadius = TestCrowningRadius
        End Set
    End Property

#End Region

#Region "Inspection"

    ''' <summary>
    ''' Reads go through dblChordalToothReferenceCircle, so the displayed diameter is already
    ''' clamped between the form diameter and the upper bound.
    ''' </summary>
    <CategoryAttribute("h Inspection"), PropertyOrder(46)> _
    <DescriptionAttribute("Chordal Tooth Reference Circle is the diameter of datum circle at which the tooth is measured.  This value must be larger than or equal to the true involute form diameter.")> _
    Property Chordal_Tooth_Reference_Circle() As String
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.Face Then Return "n/a"
            Return Format(dblChordalToothReferenceCircle, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim TestChordalToothReferenceCircle As Double
            Dim Valid As Boolean
            Default1.ExtractLinearValue(Value, TestChordalToothReferenceCircle, 4, LengthUnits, Valid)
            If Valid Then dblChordalToothReferenceCircle = TestChordalToothReferenceCircle
        End Set
    End Property

    ''' <summary>
    ''' This is the radial distance from the major diameter down to the chord measured at the
    ''' reference circle.
    ''' </summary>
    <CategoryAttribute("h Inspection"), PropertyOrder(47)> _
    <DescriptionAttribute("Chordal Tooth Height is the length of the tooth portion to be measured.  The chordal tooth height must not be larger than the true involute form height of the tooth.")> _
    ReadOnly Property Chordal_Tooth_Height() As String
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.Face Then Return "n/a"
            Return Format(dblChordalToothHeight, strDecimals & LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' A computed thickness of exactly 0 is shown as "n/a" rather than as a zero length.
    ''' </summary>
    <CategoryAttribute("h Inspection"), PropertyOrder(48)> _
    <DescriptionAttribute("Chordal Tooth Thickness is a straight-line measurement across a single tooth at a specified diameter.")> _
 ReadOnly Property Chordal_Tooth_Thickness() As String
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.Face Then Return "n/a"
            Dim mydblOverUnderPins = dblChordalToothThickness
            If mydblOverUnderPins = 0 Then
                Return "n/a"
            Else
                Return Format(mydblOverUnderPins, strDecimals & "0" & LengthUnits)
            End If
        End Get
    End Property

    ''' <summary>
    ''' This returns 0, and so shows "n/a", when the pitch diameter is under 0.00001.
    ''' </summary>
    <CategoryAttribute("h Inspection"), PropertyOrder(49)> _
   <DescriptionAttribute("Chordal Tooth Thickness Minimum is a straight-line measurement across a single tooth at a specified diameter (Maximum actual tooth thickness minus the tooth thickness tolerance).")> _
    ReadOnly Property Chordal_Tooth_Thickness_Minimum() As String
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.Face Then Return "n/a"
            Dim mydblOverUnderPins = dblChordalToothThicknessMinimum
            If mydblOverUnderPins = 0 Then
                Return "n/a"
            Else
                Return Format(mydblOverUnderPins, strDecimals & "0" & LengthUnits)
            End If

        End Get
    End Property


    ''' <summary>
    ''' Transfers the pitch-diameter arc thickness to diameter myDia as myDia × (t/D + INV(α) −
    ''' INV(α_d)), where cos α_d = (D/2 · cos α) / (myDia/2). For example, with myDia equal to D,
    ''' α_d equals α, the INV terms cancel, and the result is t. The function returns 0 when the
    ''' pitch diameter is not positive.
    ''' </summary>
    Public Function dblArcToothThicknessAtGivenDiameter(ByVal myDia As Double) As Double
        If dblPitchDiameter <= 0 Then
            Return 0
        End If
        ' The ArcCos argument stays within 1 only when myDia is at least the base diameter D·cos
        ' α.
        Dim dblTA As Double = ArcCos(((dblPitchDiameter / 2 * Math.Cos(dblPressureAngle * Math.PI / 180))) / (myDia / 2))
        Dim dblTA0 As Double = dblPressureAngle * Math.PI / 180
        Dim invol_pressureAngle As Double = INV(dblTA0)
        Return myDia * (((dblToothThickness / dblPitchDiameter) + invol_pressureAngle - INV(dblTA)))
    End Function

    ''' <summary>
    ''' Same transfer as the function above, but it starts from dblToothThicknessMinimum divided by
    ''' dblHelicalFactor. Its guard threshold is 0.0001 rather than 0.
    ''' </summary>
    Public Function dblArcToothThicknessMinimumAtGivenDiameter(ByVal myDia As Double) As Double
        If dblPitchDiameter < 0.0001 Then
            Return 0
        End If
        Dim dblTA As Double = ArcCos(((dblPitchDiameter / 2 * Math.Cos(dblPressureAngle * Math.PI / 180))) / (myDia / 2))
        Dim dblTA0 As Double = dblPressureAngle * Math.PI / 180
        Dim invol_pressureAngle As Double = INV(dblTA0)
        Dim myTempThickness As Double = dblToothThicknessMinimum / dblHelicalFactor
        Return myDia * (((myTempThickness / dblPitchDiameter) + invol_pressureAngle - INV(dblTA)))
    End Function


    ''' <summary>
    ''' The dblChordalToothThickness is an important determination of correct backlash.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblChordalToothThickness() As Double
        Get
            ' Arc thickness s at reference diameter d subtends a half-angle of s/d radians, so the
            ' chord is d·sin(s/d). Multiplying by cos(helix) gives the normal-plane value. For
            ' example, d = 2 and s = 0.15708 give 2·sin(0.07854) ≈ 0.15692 for a spur gear.
            Dim invol_dblArcToothThickness As Double = 0
            Dim invol_dblArcToothThickness2 As Double = dblArcToothThicknessAtGivenDiameter(dblChordalToothReferenceCircle)
            Dim invol_dblArcToothThickness3 As Double = invol_dblArcToothThickness2 / dblChordalToothReferenceCircle
            Return dblChordalToothReferenceCircle * Math.Sin(invol_dblArcToothThickness3) * Math.Cos(dblHelicalAngle * Math.PI / 180)
        End Get
    End Property

    ''' <summary>
    ''' The dblChordalToothThicknessMinimum is the chordal tooth thickness less the tooth thickness tolerance.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblChordalToothThicknessMinimum() As Double
        Get
            If dblPitchDiameter < 0.00001 Then
                Return 0
            End If
            ' Follows the same chord construction as dblChordalToothThickness, starting from the
            ' minimum arc thickness.
            Dim invol_dblArcToothThickness2 As Double = dblArcToothThicknessMinimumAtGivenDiameter(dblChordalToothReferenceCircle)
            Dim invol_dblArcToothThickness3 As Double = invol_dblArcToothThickness2 / dblChordalToothReferenceCircle
            Return dblChordalToothReferenceCircle * Math.Sin(invol_dblArcToothThickness3) * Math.Cos(dblHelicalAngle * Math.PI / 180)
        End Get
    End Property

    ''' <summary>
    ''' The diameter is stored in slot 2 of m_dblStream. The getter clamps it and writes the result
    ''' back, so reading it persists the clamp. A value above the bound (the major diameter when
    ''' that exceeds the pitch diameter, otherwise the pitch diameter) resets to the pitch diameter,
    ''' not to the bound. The form-diameter floor is applied last, so it wins. Example with pitch 2,
    ''' major 2.2 and form 1.9: 2.3 becomes 2.0, 2.1 is kept, and 1.8 becomes 1.9.
    ''' </summary>
    <Browsable(False)> _
    Public Property dblChordalToothReferenceCircle() As Double
        Get
            If Me.dblMajorDiameter > Me.dblPitchDiameter Then
                If m_dblStream((2)) > Me.dblMajorDiameter Then m_dblStream((2)) = Me.dblPitchDiameter
            Else
                If m_dblStream((2)) > Me.dblPitchDiameter Then m_dblStream((2)) = Me.dblPitchDiameter
            End If
            If m_dblStream((2)) < Me.dblFormDiameter Then m_dblStream((2)) = Me.dblFormDiameter
            Return m_dblStream((2))
        End Get
        Set(ByVal Value As Double)
            ' The setter stores the value unclamped; the clamp is applied only when the value is
            ' read.
            m_dblStream((2)) = Value
        End Set
    End Property

    ''' <summary>
    ''' The subtended angle is 2s/d. For a helical gear it is scaled by cos²β_d, where tan β_d =
    ''' d·tan β / D. The height is then the major radius minus (d/2)·cos(half-angle). For example, a
    ''' spur gear with d = 2, s = 0.15708 and major diameter 2.2 gives 1.1 − 0.99692 ≈ 0.10308.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblChordalToothHeight() As Double
        Get
            Dim dblAngleT1 As Double
            Dim dblArcToothThickness As Double = dblArcToothThicknessAtGivenDiameter(dblChordalToothReferenceCircle)
            Dim mydblChordalToothHeight As Double
            ' A helix angle of 0.01° or less is treated as a spur gear. A non-positive pitch
            ' diameter gives an angle of 0, so the height becomes the major radius minus half the
            ' reference diameter.
            If dblHelicalAngle > 0.01 Then
                If dblPitchDiameter > 0 Then
                    Dim VarBeta As Double = Math.Atan(dblChordalToothReferenceCircle * Math.Tan(dblHelicalAngle * Math.PI / 180) / dblPitchDiameter)
                    dblAngleT1 = (180 / Math.PI) * (((dblArcToothThickness * (Math.Cos(VarBeta) ^ 2)) / dblChordalToothReferenceCircle)) * 2
                Else
                    dblAngleT1 = 0
                End If
            Else
                dblAngleT1 = (180 / Math.PI) * ((dblArcToothThickness / dblChordalToothReferenceCircle)) * 2
            End If
            If dblHelicalAngle > 0.01 Then
                If dblPitchDiameter > 0 Then
                    Dim VarBeta As Double = Math.Atan(dblChordalToothReferenceCircle * Math.Tan(dblHelicalAngle * Math.PI / 180) / dblPitchDiameter)
                    dblAngleT1 = (180 / Math.PI) * (((dblArcToothThickness * (Math.Cos(VarBeta) ^ 2)) / dblChordalToothReferenceCircle)) * 2
                Else
                    dblAngleT1 = 0
                End If
            Else
                dblAngleT1 = (180 / Math.PI) * ((dblArcToothThickness / dblChordalToothReferenceCircle)) * 2
            End If
            ' The angle was built in degrees above and is converted back to radians before the
            ' cosine is taken.
            dblAngleT1 = dblAngleT1 * Math.PI / 180
            mydblChordalToothHeight = dblMajorDiameter / 2 - (dblChordalToothReferenceCircle / 2) * Math.Cos(dblAngleT1 / 2)
            Return mydblChordalToothHeight
        End Get
    End Property

    ''' <summary>
    ''' Str puts a leading space in front of a positive count. The setter accepts numeric text
    ''' greater than 0 and less than half the tooth count. For example, with 40 teeth, 1 through 19
    ''' are accepted. CInt rounds fractional input to even, so 2.5 becomes 2.
    ''' </summary>
    <CategoryAttribute("h Inspection"), PropertyOrder(43)> _
    <DescriptionAttribute("Number of Teeth (or spaces) to Gage Over defines the number of teeth (or spaces) that are used in conjunction with Span Measurement.")> _
   Property Span_Measurement_Teeth_to_Gage_Over() As String
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.Face Then Return "n/a"
            Return Str(intNumberOfTeethtoGageOver)
        End Get
        Set(ByVal Value As String)
            If IsNumeric(Value) Then
                If CDbl(Value) > 0 And CDbl(Value) < intNumberOfTeeth / 2 Then
                    intNumberOfTeethtoGageOver = CInt(Value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows "n/a" for Face and Rack gears, and also when the computed span is exactly 0.
    ''' </summary>
    <CategoryAttribute("h Inspection"), PropertyOrder(44)> _
      <DescriptionAttribute("Span Measurement is a straight-line measurement across a specified number of teeth or spaces.  Normally used for inspection.")> _
      ReadOnly Property Span_Measurement() As String
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.Face Then Return "n/a"
            If Me.External_Internal_Rack = ExternalInternalRack.Rack Then Return "n/a"
            Dim mydblSpanMeasurement As Double = dblSpanMeasurement
            If mydblSpanMeasurement = 0 Then
                Return "n/a"
            Else
                Return Format(mydblSpanMeasurement, strDecimals & LengthUnits)
            End If
        End Get
    End Property
    <CategoryAttribute("h Inspection"), PropertyOrder(45)> _
      <DescriptionAttribute("Span Measurement is a straight-line measurement across a specified number of teeth minus (or spaces plus) the total tooth thickness tolerance.  Normally used for inspection.")> _
      ReadOnly Property Span_Measurement_Minimum() As String
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.Face Then Return "n/a"
            If Me.External_Internal_Rack = ExternalInternalRack.Rack Then Return "n/a"
            Dim mydblSpanMeasurement As Double = dblSpanMeasurementMinimum
            If mydblSpanMeasurement = 0 Then
                Return "n/a"
            Else
                Return Format(mydblSpanMeasurement, strDecimals & LengthUnits)
            End If
        End Get
    End Property

    ''' <summary>
    ''' dblOverUnderPins takes two flags. The first selects the minimum value, as passed by the
    ''' Minimum property. The second selects the hobbed value, which is shown beside the ground
    ''' value when protuberance is present. The setter parses with 5 where most setters use 4, then
    ''' passes the measurement to Tolerance.MsgOverPinMeasurement with 0 and False.
    ''' </summary>
    <CategoryAttribute("h Inspection"), PropertyOrder(41)> _
    <DescriptionAttribute("Measurement Over Pins is the measurement over two pins diametrically apposed in a gear and is normally used for inspection.")> _
    Property Measurement_Over_Under_Pin() As String
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.Face Then Return "n/a"
            If dblHobProtuberance > 0.00001 Then
                Return "Ground: " & Format(dblOverUnderPins(False, False), strDecimals & "0" & LengthUnits) & "  Hobbed: " & Format(dblOverUnderPins(False, True), strDecimals & "0" & LengthUnits)
            Else
                Return Format(dblOverUnderPins(False, False), strDecimals & "0" & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim TestOverUnderPin As Double
            Dim Valid As Boolean
            Default1.ExtractLinearValue(Value, TestOverUnderPin, 5, LengthUnits, Valid)
            If Valid Then Tolerance.MsgOverPinMeasurement(Me, TestOverUnderPin, 0, False)
        End Set
    End Property
    ''' <summary>
    ''' This mirrors Measurement_Over_Under_Pin with the first flag set to True. Its setter calls
    ''' Tolerance.MsgOverPinMeasurement with 1 and True.
    ''' </summary>
    <CategoryAttribute("h Inspection"), _
    PropertyOrder(42), _
    DescriptionAttribute("Measures the tooth thickness minus the total tooth thickness tolerance.")> _
    Property Measurement_Over_Under_Pin_Minimum() As String
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.Face Then Return "n/a"
            If dblHobProtuberance > 0.00001 Then
                Return "Ground: " & Format(dblOverUnderPins(True, False), strDecimals & "0" & LengthUnits) & "  Hobbed: " & Format(dblOverUnderPins(True, True), strDecimals & "0" & LengthUnits)
            Else
                Return Format(dblOverUnderPins(True, False), strDecimals & "0" & LengthUnits)
            End If
        End Get
        Set(ByVal Value As String)
            Dim TestOverUnderPin As Double
            Dim Valid As Boolean
            Default1.ExtractLinearValue(Value, TestOverUnderPin, 5, LengthUnits, Valid)
            If Valid Then Tolerance.MsgOverPinMeasurement(Me, TestOverUnderPin, 1, True)
        End Set
    End Property

    <CategoryAttribute("h Inspection"), PropertyOrder(40)> _
    <DescriptionAttribute("Pin Diameter defines the diameter of the pins or wires used with Measurement over Pins.  Reset the pin diameter calculation in the Tools menu.")> _
      Property Pin_Diameter() As String
        Get
            ' The row is cleared before the Face early return, so a Face gear never shows the
            ' manual-pin caution.
            Dim iRow As Short = ciProperty.Caution_Using_Manual_Pin_Diameter
            Me.Item(iRow) = "" 'Clear existing warnings just in case.

            If Me.External_Internal_Rack = ExternalInternalRack.Face Then Return "n/a"
            ' The caution is raised whenever automatic pin sizing is off. The diameter is always
            ' shown with a fixed 5-decimal pattern rather than strDecimals.
            If blnUseAutoPin = False Then Me.Item(iRow) = "The pin diameter is using a manually specified value."
            Return Format(dblPinDiameter, "0.00000" & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim TestPinDiameter As Double
            Dim Valid As Boolean
            Default1.ExtractLinearValue(Value, TestPinDiameter, 5, LengthUnits, Valid)
            If Valid Then
                dblPinDiameter = TestPinDiameter
                If Not Math.Round(dblPinDiameter, 5) = Math.Round(TestPinDiameter, 5) Then blnUseAutoPin = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting a test radius works backward to an addendum modification coefficient against a
    ''' master gear. Nothing happens unless the master pitch diameter is positive. The coefficient
    ''' changes only after the user answers Yes, and the entered radius itself is not stored.
    ''' </summary>
    <CategoryAttribute("h Inspection"), PropertyOrder(51)> _
    <DescriptionAttribute("Test Radius is used to determine the proper test distance between the master gear and this gear for a composite action test.  It can be used to change the addendum modification coefficient.")> _
    Property Test_Radius_Min() As String
        Get
            If Me.External_Internal_Rack = ExternalInternalRack.Face Then Return "n/a"
            Return Format(dblTestRadiusMin, "0.00000" & LengthUnits)
        End Get
        Set(ByVal Value As String)
            If dblTestMasterGearPitchDiameter > 0 Then
                Dim TestRadiusMin As Double
                Dim Valid As Boolean

                Default1.ExtractLinearValue(Value, TestRadiusMin, 5, LengthUnits, Valid)
                If Valid Then
                    ' The test center distance is the master gear's pitch radius plus the
                    ' requested test radius.
                    Dim TestCenterDistanceDP As Double = dblTestMasterGearPitchDiameter / 2 + TestRadiusMin
                    Dim MasterGear As New Spur("master")
                    ' The master is copied from this gear, then given zero coefficient and zero
                    ' backlash, so the computed coefficient comes from this gear alone.
                    frmCadEditModels.DuplicateSpur(Me, MasterGear)
                    With MasterGear
                        .Units = Me.Units
                        ' CInt rounds diametral pitch × master pitch diameter / Inch to a whole
                        ' tooth count.
                        .intNumberOfTeeth = CInt(Me.dblDiametralPitch * dblTestMasterGearPitchDiameter / Inch)
                        .dblPitchDiameter = dblTestMasterGearPitchDiameter
                        .dblAddModCoef = 0
                        .dblBacklash = 0
                        ' The tooth count must be whole to 3 decimals. For example, a product of
                        ' 30.000 passes with 30 teeth, while 30.500 shows the message and exits
                        ' without a change.
                        If Not .intNumberOfTeeth = Math.Round(Me.dblDiametralPitch * dblTestMasterGearPitchDiameter / Inch, 3) Then
                            MessageBox.Show("The Test Master Gear Pitch Diameter doesn't create a correct number of teeth. " & Format(Math.Round(Me.dblDiametralPitch * dblTestMasterGearPitchDiameter / Inch, 3), "0.000"), "NorlaTo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Property
                        End If
                        ' The master pitch diameter is snapped to exactly teeth / diametral pitch
                        ' × Inch, which removes any residue below the 3-decimal check.
                        dblTestMasterGearPitchDiameter = .intNumberOfTeeth / Me.dblDiametralPitch * Inch
                        Dim dblNewAddModCoef As Double = Formulas.TestCenterDistance(Me, MasterGear, TestCenterDistanceDP)
                        ' Here ±2 itself is allowed, unlike the strict limit in the
                        ' Addendum_Modification_Coefficient setter.
                        If dblNewAddModCoef < -2 Or dblNewAddModCoef > 2 Then
                            MessageBox.Show("Value is too large or too small for current settings. " & Format(dblNewAddModCoef, "0.00"), "NorlaTo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Property
                        End If

                        Dim result As DialogResult = MessageBox.Show("Changing the test radius will change the addendum modification coefficient to " & Format(dblNewAddModCoef, "0.0000") & " Do you want to use this value?", "NorlaTo", MessageBoxButtons.YesNo)
                        If result = DialogResult.Yes Then dblAddModCoef = dblNewAddModCoef


                    End With


                End If
            End If
        End Set
    End Property

#End Region

End Class
