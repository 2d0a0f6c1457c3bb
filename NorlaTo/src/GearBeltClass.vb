' Models a toothed timing-belt pulley as a hub component whose values appear in a property grid,
' with lock-aware setters for the belt choices and read-only properties that format derived
' dimensions as strings. Belt pitch and tooth count drive everything: dblPitch and sHTS_PitchRatio
' turn the pitch choice into a length, dblPitchDiameter combines that with the tooth count, and
' the flange diameters are offsets from that diameter. Several pitch tests compare BeltPitch
' values by their order, so the enum's declaration order is part of the logic. A change of Units
' rescales the inherited hub lengths by 25.4 once.
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.ComponentModel
Imports System.Math
<Serializable()> _
Partial Public Class GearBelt
    Inherits HubBore
#Region "BeltMembers"
    Private m_blnFlipBeltSide As Boolean
    Private m_blnDriving As Boolean
    Private m_blnUseBeltThickness As Boolean
    Private m_blnEngageBelt As Boolean
    Private m_dblBeltLength As Double
    Private m_blnBrowsable As Boolean = True
    Private m_strBeltPitch As BeltPitch = BeltPitch.L_Pitch_0_375in
    Private m_intNumberOfTeeth As Short = 28
    Private m_dblBeltWidth As Double = 0.125
    Private m_strFlangeCreation As FlangeCreation = FlangeCreation.Standard_Flange
    ''' <summary>
    ''' Lengths without an initializer start at zero.
    ''' </summary>
    Private m_dblFlangeInset As Double 'distance from pulley cl to flange inside surface.
    Private m_strBeltWidth As String = "0.500in Belt Width"
    Private m_dblCenterDistance As Double = 0.0F
    Private m_strTeethToPattern As TeethToPattern
#Region "Profile"
    ' these arrays hold the tooth coordinates for the pattern function
    Private m_sngX() As Single = New Single(0) {}
    Private m_sngY() As Single = New Single(0) {}
    Private m_sngZ() As Single = New Single(0) {}
#End Region
    ''' <summary>
    ''' Not written when the object is serialized; the field initializer does not run on
    ''' deserialization, so a restored object holds the enum's zero value here.
    ''' </summary>
    <NonSerialized()> _
    Private Planet_Mode As Options.PlanetMode = Options.PlanetMode.None
    Private m_dblRPM() As Double = New Double(0) {}
    Private m_KeywayPosition As KeywayPos = KeywayPos.On_Space_Center
    ''' <summary>
    ''' The integer and double stream arrays each hold ten slots, indexes 0 to 9, matching the ten
    ''' string stream fields below.
    ''' </summary>
    Private m_intStream() As Integer = New Integer(9) {}
    Private m_dblStream() As Double = New Double(9) {}
    Private m_strStream0 As String
    Private m_strStream1 As String
    Private m_strStream2 As String
    Private m_strStream3 As String
    Private m_strStream4 As String
    Private m_strStream5 As String
    Private m_strStream6 As String
    Private m_strStream7 As String
    Private m_strStream8 As String
    Private m_strStream9 As String
    Private TestThis As FlangeCreation
    Public Bushing As New Bushing
    Public Annotation As New AnnotationGearBelt
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Runs the base constructor first so the inherited hub state exists before the name is stored.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        MyBase.New()
        strName = Name
    End Sub
#End Region

#Region "New"
    <Category("b Part Modeling"), _
    Description("Sets the units for the component, select inches or mm.")> _
    Public Overrides Property Units() As NorlaTo.ciUnits
        Get
            ' Reads the inherited units field directly.
            Return m_intUnits
        End Get
        Set(ByVal Value As ciUnits)
            ' Assigning the current units again returns early, so lengths are never rescaled when
            ' nothing changed.
            If Value = m_intUnits Then Exit Property
            m_intUnits = Value
            ' The field must be assigned before this call, because SwitchUnits does nothing unless
            ' its argument equals the current Units.
            SwitchUnits(m_intUnits)
        End Set
    End Property
    Public Sub SwitchUnits(ByVal Value As ciUnits)
        ' The Units setter assigns m_intUnits before calling here, so this check passes on that
        ' path. A call with any other value does nothing. Assigning the unchanged value to Units
        ' returns before this call, so the lengths are converted once per change.
        If Value <> Units Then Exit Sub
        Dim dblUnitConvert As Single
        ' The factor is 1/25.4 when Inch equals 1 and 25.4 otherwise; for example a bore of 1.0
        ' becomes 25.4 with the second factor. It is a Single, so the converted values carry
        ' single-precision rounding.
        If Inch = 1.0F Then dblUnitConvert = 1.0F / 25.4F Else dblUnitConvert = 25.4F
        ' Only the bore, its chamfer and the two hub sides are rescaled here; every other length
        ' stays as it was.
        dblBore(Me) *= dblUnitConvert
        dblBoreChamfer *= dblUnitConvert
        dblHubDiameterSide(1) *= dblUnitConvert
        dblHubFilletSide(1) *= dblUnitConvert
        dblHubProjectionSide(1) *= dblUnitConvert
        dblHubDiameterSide(2) *= dblUnitConvert
        dblHubFilletSide(2) *= dblUnitConvert
        dblHubProjectionSide(2) *= dblUnitConvert
    End Sub

#End Region
#Region "Properties"
#Region "Main Dialog Properties"
    <Category("b Part Modeling"), _
    Description("Sets the number of teeth to pattern when creating the model in CAD.  The default is the number of teeth.  Set this to a lower number to speed up the model creation if the number of teeth in the component is large.")> _
    Public Property Teeth_To_Pattern() As TeethToPattern
        Get
            Return m_strTeethToPattern
        End Get
        Set(ByVal value As TeethToPattern)
            ' A locked component keeps its setting.
            If blnLocked = False Then m_strTeethToPattern = value
            ' The serial number is recorded on every assignment, including when the component is
            ' locked and the value is not stored.
            m_strStream1 = objRegistration.Serial_Number
        End Set
    End Property
    <Category("a Standard"), Description("Defines the number of teeth for this component.")> _
    Public Property Number_of_Teeth() As Short
        Get
            Return m_intNumberOfTeeth
        End Get
        Set(ByVal value As Short)
            ' Only counts from 1 to 999 are kept; anything else is dropped without a message.
            If value < 1000 And value > 0 Then
                If blnLocked = False Then m_intNumberOfTeeth = value
            End If
        End Set
    End Property
    <Category("a Standard"), Description("Defines the type of flange to create.")> _
    Public Property Flange_Creation() As FlangeCreation
        Get
            Return m_strFlangeCreation
        End Get
        Set(ByVal value As FlangeCreation)
            If blnLocked = False Then
                ' Cast flanges are accepted only for MXL or XXL pitch, so Belt_Pitch has to be set
                ' before this property; changing the pitch afterwards does not re-check the
                ' flange.
                If value = FlangeCreation.Cast_Flange Or value = FlangeCreation.Single_Cast_Flange Then
                    If Belt_Pitch = BeltPitch.MXL_Pitch_0_080in Or Belt_Pitch = BeltPitch.XXL_Pitch_0_0816in Then
                        m_strFlangeCreation = value
                    Else
                        MessageBox.Show("Cast flanges are only valid with MXL and XXL pulleys.")
                        ' An invalid cast choice is replaced by a standard flange instead of
                        ' leaving the old value.
                        m_strFlangeCreation = FlangeCreation.Standard_Flange
                    End If
                Else
                    m_strFlangeCreation = value
                End If
            End If
        End Set
    End Property
    <Category("b Gear Belt Data"), Description("Defines the belt pitch.")> _
    Public Property Belt_Pitch() As BeltPitch
        Get
            Return m_strBeltPitch
        End Get
        Set(ByVal value As BeltPitch)
            If blnLocked = False Then m_strBeltPitch = value
        End Set
    End Property
    <Category("b Gear Belt Data"), Description("Pitch Diameter is a theoretical diameter of the gear.")> _
    Public ReadOnly Property Diameter_Pitch() As String
        Get
            ' Index 44 of the inherited Item list receives a manufacturing note as a side effect
            ' of reading the pitch diameter.
            Const Note As Short = 44
            With m_strBeltPitch
                ' CompareTo on an enum compares underlying values, so these branches split
                ' BeltPitch by declaration order and the first matching branch decides the note.
                If .CompareTo(BeltPitch.XH_Pitch_0_875in) <= 0 Then
                    Me.Item(Note) = ""
                ElseIf .CompareTo(BeltPitch.HTD_8mm) = 0 Then
                    Me.Item(Note) = "Timing belt CAD models of the active component is not suitable for manufacturing.  Please use it for documentation purposes only."
                ElseIf .CompareTo(BeltPitch.HTD_14mm) = 0 Then
                    Me.Item(Note) = "Timing belt CAD models of the active component is not suitable for manufacturing.  Please use it for documentation purposes only."
                ElseIf .CompareTo(BeltPitch.L_Pitch_0_375in) < 0 Then
                    Me.Item(Note) = "Timing belt CAD models of the active component is not suitable for manufacturing.  Please use it for documentation purposes only."
                ElseIf .CompareTo(BeltPitch.HTD_14mm) <= 0 Then
                    Me.Item(Note) = "Timing belt CAD models of the active component is not suitable for manufacturing.  Please use it for documentation purposes only."
                Else : Me.Item(Note) = ""
                End If
            End With
            ' The displayed value comes from dblPitchDiameter, formatted with the inherited
            ' decimals pattern and unit suffix.
            Return Format(dblPitchDiameter, strDecimals & LengthUnits)
        End Get
    End Property
    <Category("b Gear Belt Data"), Description("Outside Diameter is the belt contact diameter near the pitch diameter.")> _
    Public ReadOnly Property Outside_Diameter() As String
        Get
            Return Format(dblBlankOD, strDecimals & LengthUnits)
        End Get
    End Property
    <Category("b Gear Belt Data"), Description("Defines the flange thickness.")> _
    Public ReadOnly Property Flange_Thickness() As String
        Get
            Return Format(dblFlangeThickness, strDecimals & LengthUnits)
        End Get
    End Property
    <Category("b Gear Belt Data"), Description("Defines the flange outside diameter.")> _
    Public ReadOnly Property Flange_OD() As String
        Get
            Return Format(dblFlangeOD, strDecimals & LengthUnits)
        End Get
    End Property
    <Category("b Gear Belt Data"), Description("Defines the flange inside diameter.")> _
    Public ReadOnly Property Flange_ID() As String
        Get
            Return Format(dblFlangeID, strDecimals & LengthUnits)
        End Get
    End Property
    <Category("b Gear Belt Data"), Description("Defines the width of the tooth.")> _
      Public ReadOnly Property Tooth_Width() As String
        Get
            Return Format(dblToothWidth, strDecimals & LengthUnits)
        End Get
    End Property
    <Category("b Gear Belt Data"), Description("Defines the width of the belt."), TypeConverter(GetType(BeltWidthClass))> _
    Public Property Belt_Width() As String
        Get
            Return m_strBeltWidth
        End Get
        Set(ByVal value As String)
            ' Only the display string is stored; dblBeltWidth reads its number back from this
            ' string.
            If blnLocked = False Then m_strBeltWidth = value
        End Set
    End Property
    <Category("b Gear Belt Data"), Description("Defines the width of the pulley.")> _
    Public ReadOnly Property Pulley_Width() As String
        Get
            Return Format(dblPulleyWidth, strDecimals & LengthUnits)
        End Get
    End Property
    <Category("z Hub Data"), Description("Sets the angular position of the keyway relative to the Tooth Center or the Space Center.")> _
    Public Property Keyway_Position() As KeywayPos
        Get
            Return m_KeywayPosition
        End Get
        Set(ByVal value As KeywayPos)
            If blnLocked = False Then m_KeywayPosition = value
        End Set
    End Property
#End Region
#Region "Hidden in the Property Dialog"
    <Browsable(False)> _
    Public ReadOnly Property intTeethToPattern() As Short
        Get
            ' First_10 caps the count at 10, so 28 teeth give 10 and 6 teeth give 6; Maximum gives
            ' all teeth and any other choice gives 0.
            If Teeth_To_Pattern = TeethToPattern.First_10 Then
                If intNumberOfTeeth > 10 Then
                    Return 10
                Else
                    Return CType(intNumberOfTeeth, Short)
                End If
            ElseIf Teeth_To_Pattern = TeethToPattern.Maximum Then
                Return CType(intNumberOfTeeth, Short)
            Else
                Return 0
            End If
        End Get
    End Property

    <Browsable(False)> _
    Public Property intNumberOfTeeth() As Integer
        Get
            Return m_intNumberOfTeeth
        End Get
        Set(ByVal value As Integer)
            ' Same 1 to 999 range as Number_of_Teeth, but this setter does not check blnLocked.
            If value < 1000 And value > 0 Then
                m_intNumberOfTeeth = CType(value, Short)
            End If
        End Set
    End Property
    <Browsable(False)> _
    Public ReadOnly Property GetBeltWidth2() As Double
        Get
            ' Returns the value stored by the dblBeltWidth setter, which the dblBeltWidth getter
            ' never reads.
            Return m_dblBeltWidth
        End Get
    End Property
    <Browsable(False)> _
    Public Property dblBeltWidth() As Double
        Get
            ' The number is taken from the Belt_Width label, not from m_dblBeltWidth, and inch and
            ' mm labels both return the bare number, so "12mm Belt Width" gives 12.0 with no
            ' conversion. A label not listed here gives 0.
            Select Case Belt_Width
                Case "0.125in Belt Width" : Return 0.125
                Case "0.188in Belt Width" : Return 0.1875
                Case "0.250in Belt Width" : Return 0.25
                Case "0.313in Belt Width" : Return 0.3125
                Case "0.375in Belt Width" : Return 0.375
                Case "0.500in Belt Width" : Return 0.5
                Case "0.750in Belt Width" : Return 0.75
                Case "1.000in Belt Width" : Return 1.0
                Case "1.500in Belt Width" : Return 1.5
                Case "2.000in Belt Width" : Return 2.0
                Case "3.000in Belt Width" : Return 3.0
                Case "4.000in Belt Width" : Return 4.0
                Case "4mm Belt Width" : Return 4.0
                Case "6mm Belt Width" : Return 6.0
                Case "9mm Belt Width" : Return 9.0
                Case "10mm Belt Width" : Return 10.0
                Case "12mm Belt Width" : Return 12.0
                Case "15mm Belt Width" : Return 15.0
                Case "16mm Belt Width" : Return 16.0
                Case "20mm Belt Width" : Return 20.0
                Case "21mm Belt Width" : Return 21.0
                Case "25mm Belt Width" : Return 25.0
                Case "30mm Belt Width" : Return 30.0
                Case "32mm Belt Width" : Return 32.0
                Case "36mm Belt Width" : Return 36.0
                Case "37mm Belt Width" : Return 37.0
                Case "40mm Belt Width" : Return 40.0
                Case "50mm Belt Width" : Return 50.0
                Case "55mm Belt Width" : Return 55.0
                Case "62mm Belt Width" : Return 62.0
                Case "68mm Belt Width" : Return 68.0
                Case "75mm Belt Width" : Return 75.0
                Case "85mm Belt Width" : Return 85.0
                Case "90mm Belt Width" : Return 90.0
                Case "100mm Belt Width" : Return 100.0
                Case "115mm Belt Width" : Return 115.0
                Case "125mm Belt Width" : Return 125.0
                Case "170mm Belt Width" : Return 170.0
                Case "230mm Belt Width" : Return 230.0
                Case "290mm Belt Width" : Return 290.0
                Case "340mm Belt Width" : Return 340.0
            End Select

        End Get
        Set(ByVal value As Double)
            If blnLocked = False Then m_dblBeltWidth = value
        End Set
    End Property
    <Browsable(False)> _
    Public ReadOnly Property dblPitch() As Double
        Get
            ' Metric pitches are stored as millimetres over 25.4, e.g. 5 / 25.4 = 0.19685 for a
            ' 5mm pitch, then scaled by Inch like the inch pitches.
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in : Return 0.08 * Inch
                Case BeltPitch.XXL_Pitch_0_0816in : Return 0.0816 * Inch
                Case BeltPitch.XL_Pitch_0_200in : Return 0.2 * Inch
                Case BeltPitch.L_Pitch_0_375in : Return 0.375 * Inch
                Case BeltPitch.H_Pitch_0_500in : Return 0.5 * Inch
                Case BeltPitch.XH_Pitch_0_875in : Return 0.875 * Inch
                Case BeltPitch.HTS_5mm : Return 0.1968503937007874 * Inch
                Case BeltPitch.HTS_8mm : Return 0.31496062992125984 * Inch
                Case BeltPitch.HTS_14mm : Return 0.5511811023622047 * Inch
                Case BeltPitch.HTS_20mm : Return 0.7874015748031497 * Inch
                Case BeltPitch.HTD_3mm : Return 0.11811023622047245 * Inch
                Case BeltPitch.HTD_5mm : Return 0.1968503937007874 * Inch
                Case BeltPitch.HTD_8mm : Return 0.31496062992125984 * Inch
                Case BeltPitch.HTD_14mm : Return 0.5511811023622047 * Inch
                Case BeltPitch.Gates_PolyChain_GT_8mm : Return 0.31496062992125984 * Inch
                Case BeltPitch.Gates_PolyChain_GT_14mm : Return 0.5511811023622047 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_2mm : Return 0.07874015748031496 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_3mm : Return 0.11811023622047245 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_5mm : Return 0.1968503937007874 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_8mm : Return 0.31496062992125984 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_14mm : Return 0.5511811023622047 * Inch

                ' Any pitch not listed falls back to 1.0 times Inch.
                Case Else : Return 1.0F * Inch

            End Select

        End Get

    End Property
    <Browsable(False)> _
    Public ReadOnly Property sHTS_PitchRatio() As Double
        Get

            ' Each ratio is a pitch diameter per tooth in inches, about the pitch in inches
            ' divided by pi: 0.19685 / pi gives 0.0626594 for 5mm. Inch-series pitches return 0.
            Select Case Belt_Pitch

                Case BeltPitch.MXL_Pitch_0_080in, BeltPitch.XXL_Pitch_0_0816in, BeltPitch.XL_Pitch_0_200in, BeltPitch.L_Pitch_0_375in, BeltPitch.H_Pitch_0_500in, BeltPitch.XH_Pitch_0_875in : Return 0.0R

                Case BeltPitch.HTS_5mm : Return 0.0626594R
                Case BeltPitch.HTS_8mm : Return 0.100255R
                Case BeltPitch.HTS_14mm : Return 0.175444444R
                Case BeltPitch.HTS_20mm : Return 0.2506388R


                Case BeltPitch.HTD_3mm : Return 0.037592957R
                Case BeltPitch.HTD_5mm : Return 0.0626594R
                Case BeltPitch.HTD_8mm : Return 0.100255R
                Case BeltPitch.HTD_14mm : Return 0.175444444R
                ' Unlisted pitches use the 5mm ratio.
                Case Else : Return 0.0626594R

            End Select

        End Get

    End Property
    <Browsable(False)> _
    Public ReadOnly Property dblPitchDiameter() As Double
        Get
            ' Pd = N*p/Pi
            If CInt(Belt_Pitch) < 10 Then
                ' The first ten BeltPitch values use N times pitch over pi; for 28 teeth of 0.375
                ' pitch that is 28 * 0.375 / pi, about 3.342, times Inch.
                Return intNumberOfTeeth * dblPitch / PI
            End If
            ' The remaining ranges again depend on BeltPitch declaration order, and the first
            ' matching test wins.
            With Belt_Pitch
                If .CompareTo(BeltPitch.HTS_20mm) <= 0 Then
                    ' For example 28 teeth at HTD 5mm give 28 * 0.0626594 = 1.7545, times Inch.
                    Return intNumberOfTeeth * sHTS_PitchRatio * Inch
                ElseIf .CompareTo(BeltPitch.HTD_14mm) <= 0 Then
                    Return intNumberOfTeeth * sHTS_PitchRatio * Inch
                ElseIf .CompareTo(BeltPitch.T_20_Form_N_DIN_7721) <= 0 Then
                    ' Pitches up to T_20_Form_N_DIN_7721 take their diameter from the DIN 7721
                    ' calculation.
                    Return GetDIN7721PitchDiameter()
                ElseIf .CompareTo(BeltPitch.Gates_PowerGrip_GT_14mm) <= 0 Then
                    ' The Gates pitches go back to pitch times teeth over pi, with dblPitch
                    ' already scaled by Inch.
                    Return dblPitch * intNumberOfTeeth / PI
                ElseIf .CompareTo(BeltPitch.Gates_PolyChain_GT_8mm) = 0 Then
                    Return dblPitch * intNumberOfTeeth / PI
                ElseIf .CompareTo(BeltPitch.Gates_PolyChain_GT_14mm) = 0 Then
                    Return dblPitch * intNumberOfTeeth / PI
                Else
                    MsgBox("Invalid entry, Gear belt pitch diameter.")
                End If
            End With

        End Get

    End Property
    <Browsable(False)> _
    Public ReadOnly Property dblFlangeOD() As Double
        Get
            ' The flange OD is the pitch diameter plus a pitch-to-flange offset, so it grows with
            ' the tooth count.
            Return dblPitchToFlangeOD + dblPitchDiameter
        End Get
    End Property
    <Browsable(False)> _
    Public ReadOnly Property dblFlangeID() As Double
        Get
            ' The flange ID sits below the pitch diameter by dblPitchToFlangeID, four times
            ' dblThk.
            Return dblPitchDiameter - dblPitchToFlangeID
        End Get
    End Property
    <Browsable(False)> _
    Public ReadOnly Property dblFlangeAngle() As Double
        Get
            ' Both branches return pi/8 radians, 22.5 degrees, so the pitch has no effect on the
            ' angle.
            If (CInt(Belt_Pitch) < BeltPitch.L_Pitch_0_375in) Then
                Return 0.3926990816987241 '(22.5 Degrees) [RAD]
            Else
                Return 0.3926990816987241R '(22.5 Degrees) [RAD]
            End If

        End Get
    End Property
    <Browsable(False)> _
    Public ReadOnly Property dblPitchToFlangeID() As Double
        Get
            ' For example a dblThk of 0.05 gives an offset of 0.2, which puts the flange ID 0.2
            ' below the pitch diameter.
            Return dblThk * 4.0F
        End Get
    End Property
#End Region
#End Region
End Class
