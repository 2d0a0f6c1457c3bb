' Holds the gear-design side of the Spur class and exposes its inputs to a property grid. Text
' properties parse what the user types through the Extract helpers and write the numeric backing
' values. Most setters do nothing while blnLocked is set. Gear_Standard decides which coefficient
' setters accept input. SwitchUnits rescales every stored length when the unit system changes, and
' several setters mark IsDirty when a value actually changes.
Imports System.ComponentModel
Imports System.IO
Imports System.Math
Imports NorlaTo.Default1
Imports NorlaTo.OrderedPropertyGrid

<Serializable()>
<TypeConverter(GetType(PropertySorter))>
<DefaultProperty("Gear_Standard")>
Partial Public Class Spur
    Inherits NorlaTo.Materials

    ''' <summary>
    ''' Pin diameter is a length, so SwitchUnits rescales it by 25.4 with the other linear fields.
    ''' </summary>
    Private m_dblPinDiameter As Double

    ''' <summary>
    ''' Backlash is stored in the current length unit; SwitchUnits converts it together with face
    ''' width and the tooth modifications.
    ''' </summary>
    Private m_dblBacklash As Double

#Region "class Properties"
    ''' <summary>
    ''' Shared, so one value covers every Spur instance rather than each gear.
    ''' </summary>
    Private Shared m_intPlanets As Short

    Private Shared m_intRingPlus As Short 'Changed from Boolean to Short.  This will separate the Ring types of gears  0 = regular, 1 = Plus, 2 = Inverted.
    ''' <summary>
    ''' Backing field for External_Internal_Rack; its getter also reads it to decide whether to post
    ''' the rack message.
    ''' </summary>
    Private m_intInternalGear As ExternalInternalRack
    ''' <summary>
    ''' Keeps the helix hand as the text of the HelixDirection enum's integer value; Helix_Direction
    ''' converts it in both directions.
    ''' </summary>
    Private m_strHandOfHelix As String
    Private m_dblAddModCoef As Double
    Private m_dblAddendum As Double
    Private m_dblDedendum As Double
    Private m_dblFilletRadius As Double
    Private m_dblToothThickness As Double

    ''' <summary>
    ''' Backing field for Manufacturing_Method, written only while the component is unlocked.
    ''' </summary>
    Private m_strManufacturingMethod As ManufacturingMethod

    Private m_PlanetMode As Options.PlanetMode
    Private m_TeethToPattern As TeethToPattern 'selection for choosing the teeth to pattern for creating the final model in CAD
#End Region

    'Calculation outputs from AGMA pages
    Private m_dblHPa As Double
    Private m_dblHPac As Double
    Private m_dblHPacu As Double
    Private m_dblHPat As Double
    Private m_dblHPatu As Double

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

    ''' <summary>
    ''' Fields marked NonSerialized are left out when the object is serialized and come back at
    ''' their default value (zero, False or Nothing) after deserialization, so code using them must
    ''' refill them.
    ''' </summary>
    <NonSerialized()> Private m_dblhF As Double
    <NonSerialized()> Private m_dblY As Double
    <NonSerialized()> Private m_dblCustomRollDiameter As Double
    <NonSerialized()> Private m_blnUpdatingCenterDistance As Boolean

    ''' <summary>
    ''' Add variables to manage over pins and fillets  
    ''' </summary>
    <NonSerialized()> Private m_dblOverUnderPins As Double
    ''' <summary>
    ''' Holding copy for the over-pins value, kept apart from m_dblOverUnderPins.
    ''' </summary>
    <NonSerialized()> Private m_dblOverUnderPinsHold As Double

    <NonSerialized()> Private m_intStep As Integer 'changed type from Short to Integer
    <NonSerialized()> Private m_intTrochoidPoint As Integer 'changed type from Short to Integer

    <NonSerialized()> Private m_dblGearRatio As Double
    <NonSerialized()> Private m_intDiametralPitch As Short
    <NonSerialized()> Private m_strRackToothName As String
    <NonSerialized()> Private m_strToothName As String
    <NonSerialized()> Private m_defaultfilename As String

    ''' <summary>
    ''' These collections are NonSerialized, so they are Nothing after deserialization until
    ''' something recreates them.
    ''' </summary>
    <NonSerialized()> Private m_colToothEntities As Collection
    <NonSerialized()> Private m_colRevolveEntities As Collection
    <NonSerialized()> Private m_colRackBaseEntities As Collection
    <NonSerialized()> Private m_colAuxiliarySketch As Collection
    <NonSerialized()> Private m_colKeyway As Collection
    <NonSerialized()> Private m_blnLockCenterDistance As Boolean 'add locking center distance to prevent user overrides when changing center distance

    ''' <summary>
    ''' Hidden from the property grid with Browsable(False); the grid edits torque through the text
    ''' property Transmitted_Pinion_Torque_T instead.
    ''' </summary>
    <Browsable(False)>
    Public Property dblTorque() As Double
        Get
            Return m_dblT
        End Get
        Set(ByVal value As Double)
            m_dblT = value
        End Set
    End Property

    <Category("o Gear Sizing")>
    <Description("Transmitted Pinion Torque, lb*in")>
    Public Property Transmitted_Pinion_Torque_T() As String
        Get
            ' Shown with one decimal place, so 125.46 appears as "125.5" even though the stored
            ' value keeps full precision.
            Return Format(dblTorque, "0.0")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            ' dblValue and blnValid are filled by the call, and the torque is updated only when
            ' blnValid comes back True, so unparseable text leaves the old value in place.
            ExtractSimpleValue(value, dblValue, 6, blnValid)
            If blnValid Then
                ' IsDirty is raised only when the parsed value differs, so re-entering the same
                ' torque does not flag the design as changed.
                If Not dblTorque = dblValue Then IsDirty = True
                dblTorque = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' This group of Browsable(False) properties passes the rating factors straight through to
    ''' their fields with no checks, for code that reads or writes them directly instead of through
    ''' the grid.
    ''' </summary>
    <Browsable(False)>
    Public Property dblCp() As Double
        Get
            Return m_dblCp
        End Get
        Set(ByVal value As Double)
            m_dblCp = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblWt() As Double
        Get
            Return m_dblWt
        End Get
        Set(ByVal value As Double)
            m_dblWt = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblKo() As Double
        Get
            Return m_dblKo
        End Get
        Set(ByVal value As Double)
            m_dblKo = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblKv() As Double
        Get
            Return m_dblKv
        End Get
        Set(ByVal value As Double)
            m_dblKv = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblKs() As Double
        Get
            Return m_dblKs
        End Get
        Set(ByVal value As Double)
            m_dblKs = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblKm() As Double
        Get
            Return m_dblKm
        End Get
        Set(ByVal value As Double)
            m_dblKm = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblCf() As Double
        Get
            Return m_dblCf
        End Get
        Set(ByVal value As Double)
            m_dblCf = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblSac() As Double
        Get
            Return m_dblSac
        End Get
        Set(ByVal value As Double)
            m_dblSac = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblZN() As Double
        Get
            Return m_dblZn
        End Get
        Set(ByVal value As Double)
            m_dblZn = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblCH() As Double
        Get
            Return m_dblCh
        End Get
        Set(ByVal value As Double)
            m_dblCh = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblSH() As Double
        Get
            Return m_dblSh
        End Get
        Set(ByVal value As Double)
            m_dblSh = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblKT() As Double
        Get
            Return m_dblKt
        End Get
        Set(ByVal value As Double)
            m_dblKt = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblKR() As Double
        Get
            Return m_dblKr
        End Get
        Set(ByVal value As Double)
            m_dblKr = value
        End Set
    End Property

    ''' <summary>
    ''' The leading letters in category names ("a Standard", "b Part Modeling", and so on) make the
    ''' property grid's alphabetical category sort show them in that order, while PropertyOrder sets
    ''' the order inside a category.
    ''' </summary>
    <Category("a Standard")>
    <PropertyOrder(110)>
    <Description("Set the AGMA, DIN, JIS, PGT or other standards for the component.")>
    Public Property Gear_Standard() As Standards
        Get
            Return m_GearStandard
        End Get
        Set(ByVal value As Standards)
            ' While locked the standard cannot change at all, and the whole assignment is skipped.
            If Not blnLocked Then
                ' Before entering Free_Form, the addendum, dedendum, fillet radius and tooth
                ' thickness currently reported by the dbl properties are copied into the backing
                ' fields, so free-form editing starts from the present tooth shape.
                If value = Standards.Free_Form Then
                    m_dblAddendum = dblAddendum
                    m_dblDedendum = dblDedendum
                    m_dblFilletRadius = dblFilletRadius
                    m_dblToothThickness = dblToothThickness
                End If
                ' DIN_867 forces metric by going through the Units setter, so SwitchUnits runs and
                ' rescales all lengths. This happens before m_GearStandard changes, so SwitchUnits
                ' still sees the old standard when deciding whether to convert the free-form
                ' fields.
                If value = Standards.DIN_867 Then
                    If Units = ciUnits.Inches Then Units = ciUnits.Metric
                End If
                m_GearStandard = value
            End If
        End Set
    End Property

    <Category("a Standard")>
    <PropertyOrder(113)>
    <Description("Addendum Coefficient is a constant that is divided by the diametral pitch to determine the length of the addendum before any modification.")>
    Public Property Coefficient_Addendum() As String
        Get
            ' Select Case on GetHashCode uses the enum's underlying integer; for underlying value
            ' 2 the grid shows the text "Free Form Mode" instead of a number.
            Select Case Gear_Standard.GetHashCode()
                Case 2
                    Return "Free Form Mode"
            End Select
            Return Format(dblAddendumCoef, "0.00000")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            If Not blnLocked Then
                ' Only underlying value 1 accepts edits; every other standard gets the message and
                ' the coefficient is left alone.
                Select Case Gear_Standard.GetHashCode()
                    Case 1
                        ExtractSimpleValue(value, dblValue, 6, blnValid)
                        If blnValid Then
                            ' IsDirty is set from the raw parsed value before the range check, so
                            ' an out-of-range entry still marks the design dirty even though it is
                            ' replaced below.
                            If Not m_dblAddendumCoef = dblValue Then IsDirty = True
                            ' The bounds are exclusive: 0 and 2 themselves are rejected, while
                            ' 1.25 is stored as given.
                            If dblValue > 0 And dblValue < 2 Then
                                dblAddendumCoef = dblValue
                            Else
                                MessageBox.Show("The value must be between 0 and 2", "NorlaTo", MessageBoxButtons.OK)
                                ' A rejected entry is not left unchanged; after the message it is
                                ' reset to 1.
                                dblAddendumCoef = 1
                            End If
                        End If
                    Case Else
                        MessageBox.Show("To change this value the Standard must be set to 'Custom_Coefficients'.", "NorlaTo", MessageBoxButtons.OK)
                End Select
            End If
        End Set
    End Property

    <Category("a Standard")>
    <PropertyOrder(114)>
    <Description("Clearance Coefficient is a constant that is divided by the diametral pitch to determine the clearance in the root of the gear tooth. ")>
    Public Property Coefficient_Clearance() As String
        Get
            ' Same display rule as the addendum coefficient: underlying value 2 shows "Free Form
            ' Mode".
            Select Case Gear_Standard.GetHashCode()
                Case 2
                    Return "Free Form Mode"
            End Select
            Return Format(dblClearanceCoef, "0.00000")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            Dim dblClearance As Double
            Dim blnClearanceValid As Boolean
            If Not blnLocked Then
                Select Case Gear_Standard.GetHashCode()
                    Case 1
                        ExtractSimpleValue(value, dblValue, 6, blnValid)
                        If blnValid Then
                            ' Unlike the addendum coefficient, the valid range here is inclusive,
                            ' so 0 and 1 are both accepted. Rejected values fall back to 0.3.
                            If Not m_dblClearanceCoef = dblValue Then IsDirty = True
                            If dblValue >= 0 And dblValue <= 1 Then
                                m_dblClearanceCoef = dblValue
                            Else
                                MessageBox.Show("The value must be between 0 and 1", "NorlaTo", MessageBoxButtons.OK)
                                m_dblClearanceCoef = 0.3
                            End If
                        End If
                    ' For underlying value 8 only the two exact values 0.25 and 0.167 are
                    ' accepted. Any other entry shows the message and keeps the previous
                    ' coefficient rather than resetting it.
                    Case 8
                        ExtractSimpleValue(value, dblClearance, 6, blnClearanceValid)
                        If blnClearanceValid Then
                            If Not m_dblClearanceCoef = dblClearance Then IsDirty = True
                            ' This is an exact Double comparison, so the text must parse to
                            ' exactly 0.25 or 0.167; 0.1670001 is refused.
                            If dblClearance = 0.25 Or dblClearance = 0.167 Then
                                dblClearanceCoef = dblClearance
                            Else
                                MessageBox.Show("The value must be 0.167 or 0.250", "NorlaTo", MessageBoxButtons.OK)
                            End If
                        End If
                    Case Else
                        MessageBox.Show("To change this value the Standard must be set to 'Custom_Coefficients'.", "NorlaTo", MessageBoxButtons.OK)
                End Select
            End If
        End Set
    End Property

    <Category("a Standard")>
    <PropertyOrder(115)>
    <Description("Clearance Addition is a value added to fine pitch gearing (AGMA). ")>
    Public Property Coefficient_Clearance_Additional() As String
        Get
            ' The getter has no free-form branch; it always shows the length with LengthUnits
            ' appended.
            Return Format(dblDedendumAdder, "0.0000") & LengthUnits
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            If Not blnLocked Then
                Select Case Gear_Standard.GetHashCode()
                    Case 1
                        ExtractSimpleValue(value, dblValue, 6, blnValid)
                        If blnValid Then
                            ' Accepted range is 0 up to but not including 0.1, in whatever length
                            ' unit is current.
                            If Not m_dblClearanceAdditional = dblValue Then IsDirty = True
                            If dblValue >= 0 And dblValue < 0.1 Then
                                dblClearanceAdditional = dblValue
                            Else
                                MessageBox.Show("The value must be between 0 and 0.1", "NorlaTo", MessageBoxButtons.OK)
                                ' The fallback is 0.002 scaled by Inch, written to the field
                                ' directly rather than through dblClearanceAdditional.
                                m_dblClearanceAdditional = 0.002 * Inch
                            End If
                        End If
                    Case Else
                        MessageBox.Show("To change this value the Standard must be set to 'Custom_Coefficients'.", "NorlaTo", MessageBoxButtons.OK)
                End Select
            End If
        End Set
    End Property

    <Category("a Standard")>
    <PropertyOrder(116)>
    <Description("Fillet Coefficient is a constant that is divided by the diametral pitch to determine the radius of the hob tip that creates gear tooth root.")>
    Public Property Coefficient_Fillet() As String
        Get
            ' Getter matches on the integer like the others, while the setter below compares
            ' against Standards.Custom_Coefficients by name.
            Select Case Gear_Standard.GetHashCode()
                Case 2
                    Return "Free Form Mode"
            End Select
            Return Format(dblFilletCoef, "0.00000")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            If Not blnLocked Then
                Select Case Gear_Standard
                    Case Standards.Custom_Coefficients
                        ExtractSimpleValue(value, dblValue, 6, blnValid)
                        If blnValid Then
                            If Not m_dblFilletCoef = dblValue Then IsDirty = True
                            ' Exclusive bounds: 0 and 1 are rejected, and a rejected value resets
                            ' the field to 0.3.
                            If dblValue > 0 And dblValue < 1 Then
                                m_dblFilletCoef = dblValue
                            Else
                                MessageBox.Show("The value must be between 0 and 1", "NorlaTo", MessageBoxButtons.OK)
                                m_dblFilletCoef = 0.3
                            End If
                        End If
                    Case Else
                        MessageBox.Show("To change this value the Standard must be set to 'Custom_Coefficients'.", "NorlaTo", MessageBoxButtons.OK)
                End Select
            End If
        End Set
    End Property

    <Category("a Standard")>
    <PropertyOrder(117)>
    <Description("Tooth Thickness Coefficient is a constant that is divided by the diametral pitch to determine the tooth thickness.  In most cases this 1.5708")>
    Public Property Coefficient_Tooth_Thickness() As String
        Get
            ' Shows "Free Form Mode" for underlying value 2, as the other coefficient getters do.
            Select Case Gear_Standard.GetHashCode()
                Case 2
                    Return "Free Form Mode"
            End Select
            Return Format(dblToothThicknessCoef, "0.00000")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            If Not blnLocked Then
                Select Case Gear_Standard
                    Case Standards.Custom_Coefficients
                        ExtractSimpleValue(value, dblValue, 6, blnValid)
                        If blnValid Then
                            If Not dblToothThicknessCoef = dblValue Then IsDirty = True
                            ' Accepted values lie strictly between 0.5 and 3. For example, 1.6 is
                            ' kept, while 3 triggers the message.
                            If dblValue > 0.5 And dblValue < 3 Then
                                dblToothThicknessCoef = dblValue
                            Else
                                MessageBox.Show("The value must be between 0.5 and 3.0", "NorlaTo", MessageBoxButtons.OK)
                                ' The reset value is π/2, which gives the usual half-pitch tooth
                                ' thickness when divided by the diametral pitch.
                                dblToothThicknessCoef = 1.5707963267948966
                            End If
                        End If
                    Case Else
                        MessageBox.Show("To change this value the Standard must be set to 'Custom_Coefficients'.", "NorlaTo", MessageBoxButtons.OK)
                End Select
            End If
        End Set
    End Property

    <Category("a Standard")>
    <PropertyOrder(111)>
    <Description("Sets the component type; external gear, internal gear or a rack.")>
    Public Property External_Internal_Rack() As ExternalInternalRack
        Get
            ' Reading this property has a side effect. Item slot 46 is cleared on every read and
            ' then set to the rack notice only when the component is a rack and Gear_Standard's
            ' integer value lies from 9 to 12. This keeps the notice in step with whatever the
            ' grid last displayed.
            Dim intIndex As Short = 46
            Me.Item(intIndex) = ""
            If m_intInternalGear = ExternalInternalRack.Rack Then
                If Gear_Standard >= 9 And Gear_Standard <= 12 Then Me.Item(intIndex) = "The rack will not created with the basic PGT rack radius ('sled runner' effect) added to the outer half of the addendum."
            End If
            Return m_intInternalGear
        End Get
        Set(ByVal value As ExternalInternalRack)
            If Not blnLocked Then
                ' The dirty flag follows only a real change of component type; the assignment
                ' itself happens either way while unlocked.
                If Not m_intInternalGear = value Then IsDirty = True
                m_intInternalGear = value
            End If
        End Set
    End Property

    <Category("a Standard")>
    <PropertyOrder(112)>
    <Description("Sets the manufacturing method for the component.")>
    Public Property Manufacturing_Method() As ManufacturingMethod
        Get
            Return m_strManufacturingMethod
        End Get
        Set(ByVal value As ManufacturingMethod)
            ' No dirty flag is raised here, and a locked component keeps its method.
            If Not blnLocked Then m_strManufacturingMethod = value
        End Set
    End Property

    <Category("b Part Modeling")>
    <Description("Sets the number of teeth to pattern when creating the model in CAD.  The default is the number of teeth.  Set this to a lower number to speed up the model creation if the number of teeth in the component is large.")>
    Public Property Teeth_To_Pattern() As TeethToPattern
        Get
            Return m_TeethToPattern
        End Get
        Set(ByVal value As TeethToPattern)
            ' Not guarded by blnLocked, so the pattern count can change even on a locked
            ' component.
            m_TeethToPattern = value
        End Set
    End Property

    <Category("b Part Modeling")>
    <Description("Sets the measurement units for the component, select inches or millimeters.")>
    Public Overrides Property Units() As ciUnits
        Get
            Return m_intUnits
        End Get
        Set(ByVal value As ciUnits)
            ' All unit changes go through SwitchUnits so that stored lengths are rescaled together
            ' with the unit flag.
            SwitchUnits(value)
        End Set
    End Property

    ''' <summary>
    ''' Converts each stored linear quantity by 25.4 to match the new unit. Going to inches divides
    ''' (25.4 mm face width becomes 1.0) and going to metric multiplies. Values that are not
    ''' lengths, such as coefficients and angles, are not touched.
    ''' </summary>
    Public Sub SwitchUnits(ByVal Value As ciUnits)
        ' Setting the same unit again returns at once; without this the values would be scaled a
        ' second time.
        If Value = Units Then Return
        If Not blnLocked Then
            m_intUnits = Value
            ' m_intUnits has already been updated, so Units now reports the target unit and
            ' selects the divide branch for inches.
            If Units = ciUnits.Inches Then
                ' The free-form tooth dimensions are absolute lengths only in Free_Form; otherwise
                ' they are derived from coefficients and need no conversion.
                If Gear_Standard = Standards.Free_Form Then
                    m_dblAddendum /= 25.4
                    m_dblToothThickness /= 25.4
                    m_dblDedendum /= 25.4
                    m_dblFilletRadius /= 25.4
                End If
                m_dblClearanceAdditional /= 25.4
                m_dblPitchDepthRack /= 25.4
                m_dblFaceWidth /= 25.4
                m_dblBacklash /= 25.4
                m_dblToothModification(0) = m_dblToothModification(0) / 25.4
                m_dblToothModification(1) = m_dblToothModification(1) / 25.4
                m_dblPinDiameter /= 25.4
                ' Only elements 2, 9 and 10 of m_dblStream hold lengths that follow the unit
                ' change.
                m_dblStream(2) = m_dblStream(2) / 25.4
                m_dblStream(9) = m_dblStream(9) / 25.4
                m_dblStream(10) = m_dblStream(10) / 25.4
                dblCrowningDrop /= 25.4
                dblModificationProfileAmountAPL /= 25.4
                dblModificationProfileAmountBPL /= 25.4
                dblModificationProfileLengthAPL /= 25.4
                dblModificationProfileLengthBPL /= 25.4
                dblToppingAdjustment /= 25.4
                dblToothTipRadius /= 25.4
            Else
                If Gear_Standard = Standards.Free_Form Then
                    m_dblAddendum *= 25.4
                    m_dblToothThickness *= 25.4
                    m_dblDedendum *= 25.4
                    m_dblFilletRadius *= 25.4
                End If
                m_dblClearanceAdditional *= 25.4
                m_dblPitchDepthRack *= 25.4
                m_dblFaceWidth *= 25.4
                m_dblBacklash *= 25.4
                m_dblToothModification(0) = m_dblToothModification(0) * 25.4
                m_dblToothModification(1) = m_dblToothModification(1) * 25.4
                m_dblPinDiameter *= 25.4
                m_dblStream(2) = m_dblStream(2) * 25.4
                m_dblStream(9) = m_dblStream(9) * 25.4
                m_dblStream(10) = m_dblStream(10) * 25.4
                dblCrowningDrop *= 25.4
                dblModificationProfileAmountAPL *= 25.4
                dblModificationProfileAmountBPL *= 25.4
                dblModificationProfileLengthAPL *= 25.4
                dblModificationProfileLengthBPL *= 25.4
                dblToppingAdjustment *= 25.4
                dblToothTipRadius *= 25.4
            End If
            ' The bore, chamfer and hub dimensions are rescaled with a Single factor chosen from
            ' Inch. When Inch equals 1 the factor is 0.03937008, about 1/25.4; otherwise it is
            ' 25.4.
            Dim sngFactor As Single
            ' This branch reads Inch after m_intUnits was changed above, so it follows whatever
            ' Inch reports for the new unit.
            If Inch = 1 Then
                sngFactor = 0.03937008F
            Else
                sngFactor = 25.4F
            End If
            ' Both hub sides, indexes 1 and 2, are scaled the same way as the bore.
            dblBore(Me) = dblBore(Me) * sngFactor
            dblBoreChamfer *= sngFactor
            dblHubDiameterSide(1) = dblHubDiameterSide(1) * sngFactor
            dblHubFilletSide(1) = dblHubFilletSide(1) * sngFactor
            dblHubProjectionSide(1) = dblHubProjectionSide(1) * sngFactor
            dblHubDiameterSide(2) = dblHubDiameterSide(2) * sngFactor
            dblHubFilletSide(2) = dblHubFilletSide(2) * sngFactor
            dblHubProjectionSide(2) = dblHubProjectionSide(2) * sngFactor
        End If
    End Sub

    <Category("c Pitch")>
    <PropertyOrder(103)>
    <Description("Module (transverse) is used in metric system gears.  Module equals the normal module divided by the cosine of the helical angle.")>
    Public Property Modular() As String
        Get
            ' strDecimals supplies the leading part of the format, and the trailing "0" makes sure
            ' at least one digit is shown.
            Return Format(dblModule, strDecimals & "0")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            ' A "DP" suffix (any case) means the entry is a diametral pitch to convert. For
            ' example, "10DP" gives 25.4 / 10 = 2.54 module.
            If UCase(Right(value, 2)) = "DP" Then
                Dim strValue As String = Left(value, value.Length - 2)
                ExtractSimpleValue(strValue, dblValue, 4, blnValid)
                If blnValid Then
                    blnValid = False
                    ' After a successful DP conversion the setter returns and the plain parse
                    ' below is skipped. If the number before "DP" does not parse, control falls
                    ' through and the whole text, suffix included, is parsed as a module.
                    dblModule = 25.4 / dblValue
                    Return
                End If
            End If
            ' Plain module entries are parsed with a different precision argument (5) from the DP
            ' branch (4).
            ExtractSimpleValue(value, dblValue, 5, blnValid)
            If blnValid Then dblModule = dblValue
        End Set
    End Property

    <Category("c Pitch")>
    <PropertyOrder(102)>
    <Description("Module Normal is used in metric system gears and is normal to the cutter.  Module = 25.4 / diametral pitch.")>
    Public Property Normal_Module() As String
        Get
            Return Format(dblNormalModule, strDecimals & "0")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            If UCase(Right(value, 2)) = "DP" Then
                Dim strValue As String = Left(value, value.Length - 2)
                ExtractSimpleValue(strValue, dblValue, 4, blnValid)
                If blnValid Then
                    blnValid = False
                    dblNormalModule = 25.4 / dblValue
                    Return
                End If
            End If
            ExtractSimpleValue(value, dblValue, 5, blnValid)
            If blnValid Then dblNormalModule = dblValue
        End Set
    End Property

    <Category("c Pitch")>
    <PropertyOrder(101)>
    <Description("Diametral Pitch is the ratio of the number of teeth to the number of inches in the pitch diameter. There is a fixed relation between Diametral pitch (DP) and Circular pitch (CP), namely CP = n/DP.")>
    Public Property Pitch_Diametral() As String
        Get
            Return Format(dblDiametralPitch, strDecimals & "0")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            ' An "M" suffix (any case) means the entry is a module. For example, "2.5M" gives 25.4
            ' / 2.5 = 10.16 diametral pitch.
            If UCase(Right(value, 1)) = "M" Then
                Dim strValue As String = Left(value, value.Length - 1)
                ExtractSimpleValue(strValue, dblValue, 4, blnValid)
                If blnValid Then
                    blnValid = False
                    ' Converted module entries skip the Try block below, so exceptions raised by
                    ' this assignment are not caught here.
                    dblDiametralPitch = 25.4 / dblValue
                    Return
                End If
            End If
            ' Any exception from parsing or from setting dblDiametralPitch is shown to the user in
            ' a message box instead of leaving the grid edit with an error.
            Try
                ExtractSimpleValue(value, dblValue, 4, blnValid)
                If blnValid Then dblDiametralPitch = dblValue
            Catch ex As Exception
                MessageBox.Show(ex.Message, "NorlaTo")
            End Try
        End Set
    End Property

    <Category("c Pitch")>
    <PropertyOrder(100)>
    <Description("Diametral Pitch, Normal is used in imperial system gears and is normal to the cutter")>
    Public Property Pitch_Diametral_Normal() As String
        Get
            Return Format(dblNormalPitch, strDecimals & "0")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            If UCase(Right(value, 1)) = "M" Then
                Dim strValue As String = Left(value, value.Length - 1)
                ExtractSimpleValue(strValue, dblValue, 4, blnValid)
                If blnValid Then
                    blnValid = False
                    dblNormalPitch = 25.4 / dblValue
                    Return
                End If
            End If
            ExtractSimpleValue(value, dblValue, 4, blnValid)
            If blnValid Then dblNormalPitch = dblValue
        End Set
    End Property

    <Category("c Pitch")>
    <PropertyOrder(104)>
    <Description("Circular Pitch is the arc length of a single pitch at the pitch diameter.")>
    Public Property Circular_Pitch() As String
        Get
            ' The circular pitch is shown with two more fixed decimals than strDecimals supplies,
            ' followed by the length unit text.
            Return Format(dblCirclePitch, strDecimals & "00" & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            ' The linear parse takes LengthUnits so that typed unit text can be read against the
            ' current unit.
            ExtractLinearValue(value, dblValue, 6, LengthUnits, blnValid)
            If blnValid Then dblCirclePitch = dblValue
        End Set
    End Property

    <Category("c Pitch")>
    <PropertyOrder(105)>
    <Description("Fellows Stub Tooth denominator.  Set the nominator (Pitch Diametral) before setting this value.")>
    Public Property Fellows_Stub_Denominator() As String
        Get
            If Gear_Standard = Standards.Fellows_Stub Then
                ' The denominator is the diametral pitch divided by the addendum coefficient. With
                ' DP 8 and a coefficient of 0.8 it is 10, displayed as the number followed by
                ' "(8/10)".
                Dim sngDenominator As Single = CSng(dblDiametralPitch / m_dblAddendumCoef)
                Return Format(sngDenominator, strDecimals) & "   (" & Format(dblDiametralPitch, "#.####") & "/" & Format(sngDenominator, "#.####)")
            Else
                Return "Fellows stub standard is not selected"
            End If
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            If Gear_Standard = Standards.Fellows_Stub Then
                Dim strValue As String = ""
                Dim intChar As Short
                ' Characters are copied until the first space or "(", so the displayed form "10
                ' (8/10)" can be typed back and only "10" is parsed.
                For intChar = 1 To CShort(value.Length)
                    If Mid(value, intChar, 1) <> " " And Mid(value, intChar, 1) <> "(" Then
                        strValue &= Mid(value, intChar, 1)
                    Else
                        Exit For
                    End If
                Next
                ExtractSimpleValue(strValue, dblValue, 4, blnValid)
                If blnValid Then
                    ' Only denominators at least as large as the diametral pitch are used, which
                    ' keeps the addendum coefficient at 1 or below; smaller entries are ignored
                    ' without a message.
                    If dblValue >= dblDiametralPitch Then
                        m_dblAddendumCoef = dblDiametralPitch / dblValue
                        ' The clearance coefficient is set to a quarter of the new addendum
                        ' coefficient. For example, "10" with DP 8 gives 0.8 and 0.2.
                        m_dblClearanceCoef = m_dblAddendumCoef / 4
                    End If
                End If
            End If
        End Set
    End Property

    <Category("e Gear Geometry Data")>
    <PropertyOrder(85)>
    <Description("Helix Angle is the angle of the tooth from the shaft.  A zero angle would be parallel to the shaft and would define a spur gear. An angle other than zero would define a helical gear.")>
    Public Property Helix_Angle() As String
        Get
            Return Format(dblHelicalAngle, "0.0000" & Angle_Units)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            ExtractDegreeValue(value, dblValue, 3, blnValid)
            If blnValid Then
                ' The angle is stored first, then the same value is passed to
                ' SetAllMateHelixAngles, so mating parts receive the angle this gear now holds.
                dblHelicalAngle = dblValue
                SetAllMateHelixAngles(dblValue)
            End If
        End Set
    End Property

    <Category("e Gear Geometry Data")>
    <PropertyOrder(86)>
    <Description("Helix Direction defines the direction of the teeth.  The teeth on a left hand helical gear on a horizontal surface lean to the left.")>
    Public Property Helix_Direction() As HelixDirection
        Get
            ' The stored string is converted to an integer and cast to the enum, so it must always
            ' hold the digits of a HelixDirection value.
            Return CType(CInt(m_strHandOfHelix), HelixDirection)
        End Get
        Set(ByVal value As HelixDirection)
            ' The enum is saved as its integer text, for example "1", not as its name.
            m_strHandOfHelix = CStr(CInt(value))
        End Set
    End Property

    <Category("e Gear Geometry Data")>
    <PropertyOrder(87)>
    <Description("Lead of the Tooth Helix.  Lead is the pitch diameter multiplied by PI times the Cotangent of the helix angle.")>
    Public ReadOnly Property Lead() As String
        Get
            ' Read-only display of dblLead in the current length unit, with five decimals.
            Return Format(dblLead, "0.00000" & LengthUnits)
        End Get
    End Property

    <Category("e Gear Geometry Data")>
    <PropertyOrder(80)>
    <Description("Defines the number of teeth for this component.")>
    Public Property Number_of_teeth() As Integer
        Get
            Return intNumberOfTeeth
        End Get
        Set(ByVal value As Integer)
            ' Values of 2100 or more are dropped without a message and the old tooth count stays.
            ' There is no lower bound here.
            If value < 2100 Then intNumberOfTeeth = value
        End Set
    End Property

    <Category("e Gear Geometry Face Gear")>
    <Description("Defines the number of teeth for the face gear mate.")>
    Public Property Number_of_teeth_Face_gear_mate() As String
        Get
            If External_Internal_Rack = ExternalInternalRack.Face Then
                ' Reading the property replaces a mate count below 4 with 12, so the getter can
                ' change state. Other component types show "n/a".
                If intFaceGearMateTeeth < 4 Then intFaceGearMateTeeth = 12
                Return intFaceGearMateTeeth.ToString()
            Else
                Return "n/a"
            End If
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            ExtractSimpleValue(value, dblValue, 4, blnValid)
            ' CInt rounds to the nearest integer with halves going to the even number, so 12.5
            ' becomes 12 and 13.5 becomes 14. Counts of 2100 or more are ignored.
            If blnValid And dblValue < 2100 Then intFaceGearMateTeeth = CInt(dblValue)
        End Set
    End Property

End Class
