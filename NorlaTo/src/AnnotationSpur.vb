Imports NorlaTo.OrderedPropertyGrid
Imports System.ComponentModel

''' <summary>
''' Holds one on/off flag per annotation item shown in a property grid. The letter before each
''' category name sets the category order, because the grid sorts category names alphabetically.
''' PropertyOrder values rank the items within a category.
''' </summary>
<Serializable()> _
<TypeConverter(GetType(PropertySorter))> _
Public Class AnnotationSpur
    ''' <summary>
    ''' The class is Serializable, so formatters that honour that attribute store these fields as
    ''' its state. Renaming a field or changing its type affects data saved that way. Fields
    ''' initialised to True are the items selected on a new instance.
    ''' </summary>
    Private m_blnDiameterPitch As Boolean = True
    ''' <summary>
    ''' Base, form, major and minor diameter and fillet radius start unselected. The explicit False
    ''' is the value a Boolean field gets with no initialiser anyway, so removing it would change
    ''' nothing.
    ''' </summary>
    Private m_blnDiameterBase As Boolean = False
    Private m_blnDiameterForm As Boolean = False
    Private m_blnDiameterMajor As Boolean = False
    Private m_blnDiameterMinor As Boolean = False
    Private m_blnFilletRadius As Boolean = False
    ''' <summary>
    ''' Backs Number_of_Teeth. Because Gear_Standard starts False, "Number of Teeth:" is the first
    ''' line a new instance writes in CreateAnnotationString.
    ''' </summary>
    Private m_blnNumberofTeeth As Boolean = True
    ''' <summary>
    ''' Backs Pitch_Diametral. Counting every field initialised to True, a new instance has eleven
    ''' items selected.
    ''' </summary>
    Private m_blnPitchDiametral As Boolean = True
    ''' <summary>
    ''' Fields with no initialiser start as False.
    ''' </summary>
    Private m_blnPitchDiametralNormal As Boolean
    ''' <summary>
    ''' Backs Module_Transverse, whose output label is the bare "Module:". The next field backs
    ''' Normal_Module.
    ''' </summary>
    Private m_blnModuleTransverse As Boolean
    Private m_blnModuleNormal As Boolean
    ''' <summary>
    ''' Both pressure angle flags start True. A new instance therefore writes "Pressure Angle:" and
    ''' "Normal Pressure Angle:" whatever blnHelical is, since neither line checks it.
    ''' </summary>
    Private m_blnPressureAngle As Boolean = True
    Private m_blnPressureAngleNormal As Boolean = True
    Private m_blnToothThickness As Boolean = True
    ''' <summary>
    ''' Backs Tooth_Thickness_Normal, which writes its line whether or not Tooth_Thickness is set.
    ''' </summary>
    Private m_blnToothThicknessNormal As Boolean
    ''' <summary>
    ''' Backs Circular_Pitch. The grid shows it under "c Pitch", but its output line comes after
    ''' Fillet Radius, away from the other pitch lines near the top.
    ''' </summary>
    Private m_blnPitchCircular As Boolean
    Private m_blnAddendum As Boolean = True
    Private m_blnDedendum As Boolean = True
    Private m_blnWholeDepth As Boolean = True
    ''' <summary>
    ''' The word order is reversed from the property names. m_blnModificationAddendum backs
    ''' Addendum_Modification, and the next field backs Addendum_Modification_Coefficient.
    ''' </summary>
    Private m_blnModificationAddendum As Boolean
    Private m_blnModificationAddendumCoefficient As Boolean
    ''' <summary>
    ''' Backs Backlash, which is selected on a new instance.
    ''' </summary>
    Private m_blnBacklash As Boolean = True
    ''' <summary>
    ''' Backs Measurement_Over_Under_Pins. Starting True means a new instance writes a four-line pin
    ''' or ball group for External and Internal types, and nothing for Rack.
    ''' </summary>
    Private m_blnMeasurementOverUnderPins As Boolean = True
    ''' <summary>
    ''' This field holds the Tooth_Tip_Radius flag.
    ''' </summary>
    Private m_blnRunoutMax As Boolean
    Private m_blnVariationPitch As Boolean
    Private m_blnToleranceToothAlignment As Boolean
    Private m_blnToleranceTotalIndex As Boolean
    Private m_blnToleranceTotalComposite As Boolean
    ''' <summary>
    ''' This field holds the ANSI_AGMA_2015_1_A01_Tolerances flag.
    ''' </summary>
    Private m_blnToleranceToothThickness As Boolean
    ''' <summary>
    ''' This field holds the ANSI_AGMA_2000_A88_Tolerances flag.
    ''' </summary>
    Private m_blnAGMAQualityClass As Boolean
    ''' <summary>
    ''' Backs Topping_Adjustment, which starts False.
    ''' </summary>
    Private m_blnToppingAdjustment As Boolean
    ''' <summary>
    ''' Alpha through Eta each hold a flag whose property has an unrelated name. Alpha is
    ''' Span_Measurement, Beta is Hob_Protuberance, Gamma is Chordal_Tooth_Thickness_Measurement and
    ''' Delta is Profile_Modification. Epsilon is DIN_Tolerances, Zeta is Gear_Standard and Eta is
    ''' Test_Radius. Check the getter before editing one of these fields.
    ''' </summary>
    Private m_blnAlpha As Boolean = False
    Private m_blnBeta As Boolean = False
    Private m_blnGamma As Boolean = False
    Private m_blnDelta As Boolean = False
    Private m_blnEpsilon As Boolean = False
    Private m_blnZeta As Boolean = False
    Private m_blnEta As Boolean = False
    Private m_blnTheta As Boolean = False
    ''' <summary>
    ''' The helix angle, direction and lead flags start False. A new instance writes no helix lines
    ''' even when CreateAnnotationString is called with blnHelical set to True.
    ''' </summary>
    Private m_blnHelixAngle As Boolean = False
    Private m_blnHelixDirection As Boolean = False
    Private m_blnLead As Boolean = False

    ''' <summary>
    ''' The "a" prefix places this category first in the grid. The flag lives in m_blnZeta.
    ''' </summary>
    <Category("a Standard"), PropertyOrder(110), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Gear_Standard() As Boolean
        Get
            Return m_blnZeta
        End Get
        Set(ByVal value As Boolean)
            m_blnZeta = value
        End Set
    End Property
    ''' <summary>
    ''' Order 40 is the lowest in "h Inspection", so this item heads that category. Its one flag can
    ''' produce over-pins, between-pins, over-balls or between-balls lines, or none, depending on
    ''' the blnHelical and myType arguments.
    ''' </summary>
    <Category("h Inspection"), PropertyOrder(40), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Measurement_Over_Under_Pins() As Boolean
        Get
            Return m_blnMeasurementOverUnderPins
        End Get
        Set(ByVal value As Boolean)
            m_blnMeasurementOverUnderPins = value
        End Set
    End Property
    ''' <summary>
    ''' Order 41 places span measurement second in Inspection. Its output group also comes right
    ''' after the pin or ball group.
    ''' </summary>
    <Category("h Inspection"), PropertyOrder(41), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Span_Measurement() As Boolean
        Get
            Return m_blnAlpha
        End Get
        Set(ByVal value As Boolean)
            m_blnAlpha = value
        End Set
    End Property
    ''' <summary>
    ''' The output group this flag controls is headed "Chordal Tooth Thickness:". It is separate
    ''' from the single Tooth_Thickness line in the tooth form run.
    ''' </summary>
    <Category("h Inspection"), PropertyOrder(42), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Chordal_Tooth_Thickness_Measurement() As Boolean
        Get
            Return m_blnGamma
        End Get
        Set(ByVal value As Boolean)
            m_blnGamma = value
        End Set
    End Property
    ''' <summary>
    ''' Order 43 makes this the last Inspection item. Its group includes a sub-item label 38
    ''' characters long, one past the pad width.
    ''' </summary>
    <Category("h Inspection"), PropertyOrder(43), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Test_Radius() As Boolean
        Get
            Return m_blnEta
        End Get
        Set(ByVal value As Boolean)
            m_blnEta = value
        End Set
    End Property
    ''' <summary>
    ''' Order 71 puts hob protuberance between Fillet_Radius (70) and Profile_Modification (72) in
    ''' the grid. The output writes Hob Protuberance before Fillet Radius.
    ''' </summary>
    <Category("g Tooth Form"), PropertyOrder(71), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Hob_Protuberance() As Boolean
        Get
            Return m_blnBeta
        End Get
        Set(ByVal value As Boolean)
            m_blnBeta = value
        End Set
    End Property
    ''' <summary>
    ''' Although the grid shows it under Tooth Form, this flag's ten lines are written last of all,
    ''' after the inspection groups.
    ''' </summary>
    <Category("g Tooth Form"), PropertyOrder(72), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Profile_Modification() As Boolean
        Get
            Return m_blnDelta
        End Get
        Set(ByVal value As Boolean)
            m_blnDelta = value
        End Set
    End Property
    ''' <summary>
    ''' Orders in "e Gear Geometry Data" run from 80 to 94 and leave 81, 88, 91 and 92 unused. A new
    ''' item can take one of those without renumbering the others.
    ''' </summary>
    <Category("e Gear Geometry Data"), PropertyOrder(82), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Diameter_Pitch() As Boolean
        Get
            Return m_blnDiameterPitch
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterPitch = value
        End Set
    End Property
    <Category("e Gear Geometry Data"), PropertyOrder(89), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Diameter_Base() As Boolean
        Get
            Return m_blnDiameterBase
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterBase = value
        End Set
    End Property
    ''' <summary>
    ''' The property name says true involute form, but the output label and the quoted name are both
    ''' "Form Diameter".
    ''' </summary>
    <Category("e Gear Geometry Data"), PropertyOrder(90), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Diameter_True_Involute_Form() As Boolean
        Get
            Return m_blnDiameterForm
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterForm = value
        End Set
    End Property
    ''' <summary>
    ''' Major (83) is listed above Minor (84) in the grid, but the output writes "Minor Diameter:"
    ''' before "Major Diameter:".
    ''' </summary>
    <Category("e Gear Geometry Data"), PropertyOrder(83), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Diameter_Major() As Boolean
        Get
            Return m_blnDiameterMajor
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterMajor = value
        End Set
    End Property
    <Category("e Gear Geometry Data"), PropertyOrder(84), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Diameter_Minor() As Boolean
        Get
            Return m_blnDiameterMinor
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterMinor = value
        End Set
    End Property
    ''' <summary>
    ''' Order 80 is the lowest in its category, so Number of Teeth heads Gear Geometry Data in the
    ''' grid.
    ''' </summary>
    <Category("e Gear Geometry Data"), PropertyOrder(80), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Number_of_Teeth() As Boolean
        Get
            Return m_blnNumberofTeeth
        End Get
        Set(ByVal value As Boolean)
            m_blnNumberofTeeth = value
        End Set
    End Property
    <Category("c Pitch"), PropertyOrder(101), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Pitch_Diametral() As Boolean
        Get
            Return m_blnPitchDiametral
        End Get
        Set(ByVal value As Boolean)
            m_blnPitchDiametral = value
        End Set
    End Property
    ''' <summary>
    ''' Order 100 lists normal diametral pitch above Pitch_Diametral (101) in the grid. The
    ''' annotation text still writes Diametral Pitch first.
    ''' </summary>
    <Category("c Pitch"), PropertyOrder(100), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Pitch_Diametral_Normal() As Boolean
        Get
            Return m_blnPitchDiametralNormal
        End Get
        Set(ByVal value As Boolean)
            m_blnPitchDiametralNormal = value
        End Set
    End Property
    ''' <summary>
    ''' Order 104 is the highest in "c Pitch", so circular pitch is listed last in that category.
    ''' </summary>
    <Category("c Pitch"), PropertyOrder(104), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Circular_Pitch() As Boolean
        Get
            Return m_blnPitchCircular
        End Get
        Set(ByVal value As Boolean)
            m_blnPitchCircular = value
        End Set
    End Property
    <Category("c Pitch"), PropertyOrder(103), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Module_Transverse() As Boolean
        Get
            Return m_blnModuleTransverse
        End Get
        Set(ByVal value As Boolean)
            m_blnModuleTransverse = value
        End Set
    End Property
    ''' <summary>
    ''' Order 102 lists Normal_Module above Module_Transverse (103) in the grid. The output writes
    ''' "Module:" first and "Normal Module:" after it.
    ''' </summary>
    <Category("c Pitch"), PropertyOrder(102), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Normal_Module() As Boolean
        Get
            Return m_blnModuleNormal
        End Get
        Set(ByVal value As Boolean)
            m_blnModuleNormal = value
        End Set
    End Property
    ''' <summary>
    ''' Neither pressure angle property has a PropertyOrder value, so the grid gets no rank for them
    ''' from this class.
    ''' </summary>
    <Category("f Pressure Angles"), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Pressure_Angle() As Boolean
        Get
            Return m_blnPressureAngle
        End Get
        Set(ByVal value As Boolean)
            m_blnPressureAngle = value
        End Set
    End Property
    <Category("f Pressure Angles"), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Pressure_Angle_Normal() As Boolean
        Get
            Return m_blnPressureAngleNormal
        End Get
        Set(ByVal value As Boolean)
            m_blnPressureAngleNormal = value
        End Set
    End Property
    ''' <summary>
    ''' Orders 85 to 87 place the helix items between Diameter_Minor (84) and Diameter_Base (89) in
    ''' the grid. Their output lines come after the addendum modification lines.
    ''' </summary>
    <Category("e Gear Geometry Data"), PropertyOrder(85), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Helix_Angle() As Boolean
        Get
            Return m_blnHelixAngle
        End Get
        Set(ByVal value As Boolean)
            m_blnHelixAngle = value
        End Set
    End Property
    <Category("e Gear Geometry Data"), PropertyOrder(86), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Helix_Direction() As Boolean
        Get
            Return m_blnHelixDirection
        End Get
        Set(ByVal value As Boolean)
            m_blnHelixDirection = value
        End Set
    End Property
    <Category("e Gear Geometry Data"), PropertyOrder(87), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Lead() As Boolean
        Get
            Return m_blnLead
        End Get
        Set(ByVal value As Boolean)
            m_blnLead = value
        End Set
    End Property
    ''' <summary>
    ''' Order 67 follows Backlash (65) and leaves 66 unused. In the output, Tooth Thickness comes
    ''' before Backlash.
    ''' </summary>
    <Category("g Tooth Form"), PropertyOrder(67), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Tooth_Thickness() As Boolean
        Get
            Return m_blnToothThickness
        End Get
        Set(ByVal value As Boolean)
            m_blnToothThickness = value
        End Set
    End Property
    <Category("g Tooth Form"), PropertyOrder(68), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Tooth_Thickness_Normal() As Boolean
        Get
            Return m_blnToothThicknessNormal
        End Get
        Set(ByVal value As Boolean)
            m_blnToothThicknessNormal = value
        End Set
    End Property
    <Category("g Tooth Form"), PropertyOrder(70), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Fillet_Radius() As Boolean
        Get
            Return m_blnFilletRadius
        End Get
        Set(ByVal value As Boolean)
            m_blnFilletRadius = value
        End Set
    End Property
    ''' <summary>
    ''' Order 60 is the lowest in "g Tooth Form". Addendum, Dedendum and Whole Depth keep the same
    ''' relative order in the grid and in the output.
    ''' </summary>
    <Category("g Tooth Form"), PropertyOrder(60), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Addendum() As Boolean
        Get
            Return m_blnAddendum
        End Get
        Set(ByVal value As Boolean)
            m_blnAddendum = value
        End Set
    End Property
    <Category("g Tooth Form"), PropertyOrder(61), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Dedendum() As Boolean
        Get
            Return m_blnDedendum
        End Get
        Set(ByVal value As Boolean)
            m_blnDedendum = value
        End Set
    End Property
    <Category("g Tooth Form"), PropertyOrder(62), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Whole_Depth() As Boolean
        Get
            Return m_blnWholeDepth
        End Get
        Set(ByVal value As Boolean)
            m_blnWholeDepth = value
        End Set
    End Property
    <Category("g Tooth Form"), PropertyOrder(64), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Addendum_Modification() As Boolean
        Get
            Return m_blnModificationAddendum
        End Get
        Set(ByVal value As Boolean)
            m_blnModificationAddendum = value
        End Set
    End Property
    ''' <summary>
    ''' Order 63 lists the coefficient above Addendum_Modification (64). The output writes the
    ''' modification line first and the coefficient line after it.
    ''' </summary>
    <Category("g Tooth Form"), PropertyOrder(63), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Addendum_Modification_Coefficient() As Boolean
        Get
            Return m_blnModificationAddendumCoefficient
        End Get
        Set(ByVal value As Boolean)
            m_blnModificationAddendumCoefficient = value
        End Set
    End Property
    <Category("g Tooth Form"), PropertyOrder(65), Description("Sets which items will be used during annotating a CAD document.")> _
        Public Property Backlash() As Boolean
        Get
            Return m_blnBacklash
        End Get
        Set(ByVal value As Boolean)
            m_blnBacklash = value
        End Set
    End Property
    ''' <summary>
    ''' Orders 93 and 94 put topping adjustment and tooth tip radius at the bottom of Gear Geometry
    ''' Data.
    ''' </summary>
    <Category("e Gear Geometry Data"), PropertyOrder(93), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Topping_Adjustment() As Boolean
        Get
            Return m_blnToppingAdjustment
        End Get
        Set(ByVal value As Boolean)
            m_blnToppingAdjustment = value
        End Set
    End Property
    ''' <summary>
    ''' This property reads and writes m_blnRunoutMax.
    ''' </summary>
    <Category("e Gear Geometry Data"), PropertyOrder(94), Description("Sets which items will be used during annotating a CAD document.")> _
        Public Property Tooth_Tip_Radius() As Boolean
        Get
            Return m_blnRunoutMax
        End Get
        Set(ByVal value As Boolean)
            m_blnRunoutMax = value
        End Set
    End Property
    ''' <summary>
    ''' One flag writes nine lines, from "AGMA Quality Class:" to "Tooth Thickness Tolerance:". The
    ''' getter reads m_blnAGMAQualityClass.
    ''' </summary>
    <Category("j Tolerances"), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property ANSI_AGMA_2000_A88_Tolerances() As Boolean
        Get
            Return m_blnAGMAQualityClass
        End Get
        Set(ByVal value As Boolean)
            m_blnAGMAQualityClass = value
        End Set
    End Property
    ''' <summary>
    ''' One flag writes twelve lines. With the previous flag also set, the two blocks add twenty-one
    ''' lines between them.
    ''' </summary>
    <Category("j Tolerances"), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property ANSI_AGMA_2015_1_A01_Tolerances() As Boolean
        Get
            Return m_blnToleranceToothThickness
        End Get
        Set(ByVal value As Boolean)
            m_blnToleranceToothThickness = value
        End Set
    End Property
    ''' <summary>
    ''' The getter reads m_blnEpsilon. One flag writes five lines, from "Gear Tooth Quality:" to
    ''' "Upper Tooth Thickness Allowance:".
    ''' </summary>
    <Category("j Tolerances"), Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property DIN_Tolerances() As Boolean
        Get
            Return m_blnEpsilon
        End Get
        Set(ByVal value As Boolean)
            m_blnEpsilon = value
        End Set
    End Property
    ''' <summary>
    ''' Builds one CRLF-terminated line per selected item. Each line is a label padded to 37
    ''' characters and passed through CadCase, then strHeader, then the item name in double quotes.
    ''' The label and the quoted name are separate literals, so editing one leaves the other
    ''' unchanged. Lines follow the order of the If blocks below, not PropertyOrder or field order,
    ''' so rearranging the grid does not change the output. With no item selected the result is an
    ''' empty string.
    ''' </summary>
    Public Function CreateAnnotationString(ByVal strHeader As String, ByVal blnHelical As Boolean, _
    ByVal myType As Spur.ExternalInternalRack) As String
        ' Starting from an empty string means a call with every flag False returns "" rather than
        ' Nothing. Each If below only appends to it.
        Dim strReturnValue As String = ""
        Dim strSawValue As String = ""
        ' PadRight only widens and never truncates. "Addendum:" has 9 characters and gains 28
        ' spaces to reach 37. "Single Flank Composite Tolerance Total:" has 39 characters, so it
        ' is left as is and runs two characters past the column where the other lines place
        ' strHeader.
        Dim shtPad As Int16 = 37

        ' Every line is built the same way. Because + binds tighter than &, CadCase(label) +
        ' strHeader + Chr(34) is joined first, then the quoted name and vbCrLf are appended; the
        ' resulting text is the same either way. Gear_Standard starts False, so a new instance
        ' skips this line.
        If Gear_Standard Then strReturnValue += CadCase("Gear Standard:".PadRight(shtPad)) + strHeader + Chr(34) & "Gear Standard" & Chr(34) & vbCrLf
        ' "Number of Teeth:" has 16 characters, so PadRight adds 21 spaces before the label goes
        ' to CadCase.
        If Number_of_Teeth Then strReturnValue += CadCase("Number of Teeth:".PadRight(shtPad)) + strHeader + Chr(34) & "Number of Teeth" & Chr(34) & vbCrLf
        If Pitch_Diametral Then strReturnValue += CadCase("Diametral Pitch:".PadRight(shtPad)) + strHeader + Chr(34) & "Diametral Pitch" & Chr(34) & vbCrLf
        If Pitch_Diametral_Normal Then strReturnValue += CadCase("Normal Diametral Pitch:".PadRight(shtPad)) + strHeader + Chr(34) & "Normal Diametral Pitch" & Chr(34) & vbCrLf
        ' The label here is "Module:" while the property is Module_Transverse, so searching the
        ' output for "Transverse" finds nothing.
        If Module_Transverse Then strReturnValue += CadCase("Module:".PadRight(shtPad)) + strHeader + Chr(34) & "Module" & Chr(34) & vbCrLf
        If Normal_Module Then strReturnValue += CadCase("Normal Module:".PadRight(shtPad)) + strHeader + Chr(34) & "Normal Module" & Chr(34) & vbCrLf
        ' Pressure angle lines sit between the pitch and diameter lines here. In the grid, their
        ' category "f Pressure Angles" sorts after Gear Geometry Data.
        If Pressure_Angle Then strReturnValue += CadCase("Pressure Angle:".PadRight(shtPad)) + strHeader + Chr(34) & "Pressure Angle" & Chr(34) & vbCrLf
        If Pressure_Angle_Normal Then strReturnValue += CadCase("Normal Pressure Angle:".PadRight(shtPad)) + strHeader + Chr(34) & "Normal Pressure Angle" & Chr(34) & vbCrLf
        ' Pitch, base and form diameter lines follow one another in the same relative order as
        ' their grid orders 82, 89 and 90.
        If Diameter_Pitch Then strReturnValue += CadCase("Pitch Diameter:".PadRight(shtPad)) + strHeader + Chr(34) & "Pitch Diameter" & Chr(34) & vbCrLf
        If Diameter_Base Then strReturnValue += CadCase("Base Diameter:".PadRight(shtPad)) + strHeader + Chr(34) & "Base Diameter" & Chr(34) & vbCrLf
        ' "Form Diameter:" has 14 characters and gains 23 spaces.
        If Diameter_True_Involute_Form Then strReturnValue += CadCase("Form Diameter:".PadRight(shtPad)) + strHeader + Chr(34) & "Form Diameter" & Chr(34) & vbCrLf
        ' Minor is written before Major here, the reverse of their PropertyOrder values.
        If Diameter_Minor Then strReturnValue += CadCase("Minor Diameter:".PadRight(shtPad)) + strHeader + Chr(34) & "Minor Diameter" & Chr(34) & vbCrLf
        If Diameter_Major Then strReturnValue += CadCase("Major Diameter:".PadRight(shtPad)) + strHeader + Chr(34) & "Major Diameter" & Chr(34) & vbCrLf
        If Addendum Then strReturnValue += CadCase("Addendum:".PadRight(shtPad)) + strHeader + Chr(34) & "Addendum" & Chr(34) & vbCrLf
        If Dedendum Then strReturnValue += CadCase("Dedendum:".PadRight(shtPad)) + strHeader + Chr(34) & "Dedendum" & Chr(34) & vbCrLf
        ' "Whole Depth:" has 12 characters and gains 25 spaces.
        If Whole_Depth Then strReturnValue += CadCase("Whole Depth:".PadRight(shtPad)) + strHeader + Chr(34) & "Whole Depth" & Chr(34) & vbCrLf
        ' The plain tooth thickness line depends on Tooth_Thickness and the normal line on
        ' Tooth_Thickness_Normal.
        If Tooth_Thickness Then
            strReturnValue += CadCase("Tooth Thickness:".PadRight(shtPad)) + strHeader + Chr(34) & "Tooth Thickness" & Chr(34) & vbCrLf
        End If
        ' "Tooth Thickness Normal:" has 23 characters and gains 14 spaces.
        If Tooth_Thickness_Normal Then strReturnValue += CadCase("Tooth Thickness Normal:".PadRight(shtPad)) + strHeader + Chr(34) & "Tooth Thickness Normal" & Chr(34) & vbCrLf
        ' Hob Protuberance is written before Fillet Radius, the opposite of their grid orders 71
        ' and 70.
        If Hob_Protuberance Then strReturnValue += CadCase("Hob Protuberance:".PadRight(shtPad)) + strHeader + Chr(34) & "Hob Protuberance" & Chr(34) & vbCrLf
        If Fillet_Radius Then strReturnValue += CadCase("Fillet Radius:".PadRight(shtPad)) + strHeader + Chr(34) & "Fillet Radius" & Chr(34) & vbCrLf
        ' Circular pitch comes here, among the tooth form lines, not beside the other "c Pitch"
        ' items written near the top.
        If Circular_Pitch Then strReturnValue += CadCase("Circular Pitch:".PadRight(shtPad)) + strHeader + Chr(34) & "Circular Pitch" & Chr(34) & vbCrLf
        If Backlash Then strReturnValue += CadCase("Backlash:".PadRight(shtPad)) + strHeader + Chr(34) & "Backlash" & Chr(34) & vbCrLf
        ' Addendum Modification comes before its coefficient here, though the grid lists the
        ' coefficient first.
        If Addendum_Modification Then strReturnValue += CadCase("Addendum Modification:".PadRight(shtPad)) + strHeader + Chr(34) & "Addendum Modification" & Chr(34) & vbCrLf
        ' "Addendum Modification Coefficient:" has 34 characters, so only 3 spaces are added. It
        ' is the longest label among the lines that each depend on a single flag.
        If Addendum_Modification_Coefficient Then strReturnValue += CadCase("Addendum Modification Coefficient:".PadRight(shtPad)) + strHeader + Chr(34) & "Addendum Modification Coefficient" & Chr(34) & vbCrLf
        ' The helix angle, direction and lead lines depend only on their own flags, not on
        ' blnHelical. They are written for a non-helical gear too if selected.
        If Helix_Angle Then strReturnValue += CadCase("Helix Angle:".PadRight(shtPad)) + strHeader + Chr(34) & "Helix Angle" & Chr(34) & vbCrLf
        If Helix_Direction Then strReturnValue += CadCase("Helix Direction:".PadRight(shtPad)) + strHeader + Chr(34) & "Helix Direction" & Chr(34) & vbCrLf
        ' "Lead:" has 5 characters and gains 32 spaces, the most padding of any label in this
        ' method.
        If Lead Then strReturnValue += CadCase("Lead:".PadRight(shtPad)) + strHeader + Chr(34) & "Lead" & Chr(34) & vbCrLf

        ' Each AGMA block writes its own "AGMA Quality Class" line. Selecting both tolerance sets
        ' therefore puts that line into the text twice.
        If ANSI_AGMA_2000_A88_Tolerances Then
            ' Once the flag is set, all nine lines in this block are written. No separate flag
            ' controls any one of them.
            strReturnValue += CadCase("AGMA Quality Class:".PadRight(shtPad)) + strHeader + Chr(34) & "AGMA Quality Class" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Code Tooth Thickness:".PadRight(shtPad)) + strHeader + Chr(34) & "Code Tooth Thickness" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Radial Runout:".PadRight(shtPad)) + strHeader + Chr(34) & "Radial Runout" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Pitch Variation:".PadRight(shtPad)) + strHeader + Chr(34) & "Pitch Variation" & Chr(34) & vbCrLf
            ' "Profile:" has 8 characters and gains 29 spaces.
            strReturnValue += CadCase("Profile:".PadRight(shtPad)) + strHeader + Chr(34) & "Profile" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Tooth Alignment:".PadRight(shtPad)) + strHeader + Chr(34) & "Tooth Alignment" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Total Composite:".PadRight(shtPad)) + strHeader + Chr(34) & "Total Composite" & Chr(34) & vbCrLf
            ' "Tooth to Tooth Composite:" has 25 characters and gains 12 spaces.
            strReturnValue += CadCase("Tooth to Tooth Composite:".PadRight(shtPad)) + strHeader + Chr(34) & "Tooth to Tooth Composite" & Chr(34) & vbCrLf
            ' This label matches the one in the DIN block. The quoted name here is "Tolerance
            ' Tooth Thickness", while the DIN block uses "Tooth Thickness Tolerance". The two rows
            ' differ by name even though their labels are the same.
            strReturnValue += CadCase("Tooth Thickness Tolerance:".PadRight(shtPad)) + strHeader + Chr(34) & "Tolerance Tooth Thickness" & Chr(34) & vbCrLf
        End If

        If ANSI_AGMA_2015_1_A01_Tolerances Then
            ' This is the first of twelve lines. It writes the same label and quoted name as the
            ' AGMA 2000 block's first line.
            strReturnValue += CadCase("AGMA Quality Class:".PadRight(shtPad)) + strHeader + Chr(34) & "AGMA Quality Class" & Chr(34) & vbCrLf
            ' "Cumulative Pitch Deviation Tolerance:" has exactly 37 characters, so PadRight adds
            ' nothing and strHeader follows the colon directly.
            strReturnValue += CadCase("Cumulative Pitch Deviation Tolerance:".PadRight(shtPad)) + strHeader + Chr(34) & "Cumulative Pitch Deviation Tolerance" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Diameter Tolerance:".PadRight(shtPad)) + strHeader + Chr(34) & "Diameter Tolerance" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Helix Form Tolerance:".PadRight(shtPad)) + strHeader + Chr(34) & "Helix Form Tolerance" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Helix Slope Tolerance:".PadRight(shtPad)) + strHeader + Chr(34) & "Helix Slope Tolerance" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Helix Tolerance Total:".PadRight(shtPad)) + strHeader + Chr(34) & "Helix Tolerance Total" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Profile Form Tolerance:".PadRight(shtPad)) + strHeader + Chr(34) & "Profile Form Tolerance" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Profile Slope Tolerance:".PadRight(shtPad)) + strHeader + Chr(34) & "Profile Slope Tolerance" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Profile Tolerance Total:".PadRight(shtPad)) + strHeader + Chr(34) & "Profile Tolerance Total" & Chr(34) & vbCrLf
            ' "Single Flank Composite Tolerance T2T:" is also exactly 37 characters and gets no
            ' padding. The label after it is the 39-character one.
            strReturnValue += CadCase("Single Flank Composite Tolerance T2T:".PadRight(shtPad)) + strHeader + Chr(34) & "Single Flank Composite Tolerance T2T" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Single Flank Composite Tolerance Total:".PadRight(shtPad)) + strHeader + Chr(34) & "Single Flank Composite Tolerance Total" & Chr(34) & vbCrLf
            ' "Single Pitch Deviation Tolerance:" has 33 characters and gains 4 spaces.
            strReturnValue += CadCase("Single Pitch Deviation Tolerance:".PadRight(shtPad)) + strHeader + Chr(34) & "Single Pitch Deviation Tolerance" & Chr(34) & vbCrLf
        End If

        If DIN_Tolerances Then
            ' Nothing in the DIN block depends on blnHelical or myType. Its five lines follow
            ' whichever AGMA blocks were written.
            strReturnValue += CadCase("Gear Tooth Quality:".PadRight(shtPad)) + strHeader + Chr(34) & "Gear Tooth Quality" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Series Allowance:".PadRight(shtPad)) + strHeader + Chr(34) & "Series Allowance" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Series Tolerance:".PadRight(shtPad)) + strHeader + Chr(34) & "Series Tolerance" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Tooth Thickness Tolerance:".PadRight(shtPad)) + strHeader + Chr(34) & "Tooth Thickness Tolerance" & Chr(34) & vbCrLf
            ' "Upper Tooth Thickness Allowance:" has 32 characters and gains 5 spaces.
            strReturnValue += CadCase("Upper Tooth Thickness Allowance:".PadRight(shtPad)) + strHeader + Chr(34) & "Upper Tooth Thickness Allowance" & Chr(34) & vbCrLf
        End If

        ' The topping adjustment and tooth tip radius lines come after every tolerance block,
        ' although the grid lists them under Gear Geometry Data.
        If Topping_Adjustment Then strReturnValue += CadCase("Topping Adjustment:".PadRight(shtPad)) + strHeader + Chr(34) & "Topping Adjustment" & Chr(34) & vbCrLf
        ' Both of these lines depend only on their own flags. They are written before the
        ' measurement groups below.
        If Tooth_Tip_Radius Then strReturnValue += CadCase("Tooth Tip Radius:".PadRight(shtPad)) + strHeader + Chr(34) & "Tooth Tip Radius" & Chr(34) & vbCrLf

        ' blnHelical only decides the measurement wording: balls for helical, pins otherwise. For
        ' Rack, or any type other than External or Internal, nothing is written even when
        ' Measurement_Over_Under_Pins is set.
        If blnHelical Then
            ' The flag is checked inside each blnHelical branch. The two branches differ only in
            ' the words Balls or Pins and in the sub-item label "Ball Diameter" or "Pin Diameter".
            If Measurement_Over_Under_Pins Then
                ' myType is compared with External first, then with Internal. External produces
                ' "Over" wording and Internal produces "Between".
                If myType = Spur.ExternalInternalRack.External Then
                    ' Heading rows put nothing between the quotes. This external ball heading is
                    ' the only one that puts a single space there instead.
                    strReturnValue += CadCase("Measurement Over Balls:".PadRight(shtPad)) + strHeader + Chr(34) & " " & Chr(34) & vbCrLf
                    ' Sub-item labels begin with six spaces, which count toward the 37-character
                    ' width. "      Min:" is 10 characters and gains 27 spaces.
                    strReturnValue += CadCase("      Min:".PadRight(shtPad)) + strHeader + Chr(34) & "Measurement Over Balls - Min" & Chr(34) & vbCrLf
                    ' The Min and Max labels are identical across all four groups. Only the quoted
                    ' names tell them apart, such as "Measurement Over Balls - Max".
                    strReturnValue += CadCase("      Max:".PadRight(shtPad)) + strHeader + Chr(34) & "Measurement Over Balls - Max" & Chr(34) & vbCrLf
                    ' "      Ball Diameter:" is 20 characters including the indent and gains 17
                    ' spaces.
                    strReturnValue += CadCase("      Ball Diameter:".PadRight(shtPad)) + strHeader + Chr(34) & "Ball Diameter" & Chr(34) & vbCrLf
                ElseIf myType = Spur.ExternalInternalRack.Internal Then
                    ' The heading puts nothing between the two Chr(34) characters, so the line
                    ' ends with two adjacent quotes before the CRLF.
                    strReturnValue += CadCase("Measurement Between Balls:".PadRight(shtPad)) + strHeader + Chr(34) & Chr(34) & vbCrLf
                    strReturnValue += CadCase("      Min:".PadRight(shtPad)) + strHeader + Chr(34) & "Measurement Between Balls - Min" & Chr(34) & vbCrLf
                    strReturnValue += CadCase("      Max:".PadRight(shtPad)) + strHeader + Chr(34) & "Measurement Between Balls - Max" & Chr(34) & vbCrLf
                    ' Internal and external ball groups share the quoted name "Ball Diameter", so
                    ' the two groups differ only in their heading and Min and Max names.
                    strReturnValue += CadCase("      Ball Diameter:".PadRight(shtPad)) + strHeader + Chr(34) & "Ball Diameter" & Chr(34) & vbCrLf
                ElseIf myType = Spur.ExternalInternalRack.Rack Then
                End If
            End If
        Else
            ' This branch mirrors the helical one line for line, with Pins in place of Balls.
            ' Every heading here has empty quotes.
            If Measurement_Over_Under_Pins Then
                If myType = Spur.ExternalInternalRack.External Then
                    ' "Measurement Over Pins:" has 22 characters and gains 15 spaces.
                    strReturnValue += CadCase("Measurement Over Pins:".PadRight(shtPad)) + strHeader + Chr(34) & Chr(34) & vbCrLf
                    strReturnValue += CadCase("      Min:".PadRight(shtPad)) + strHeader + Chr(34) & "Measurement Over Pins - Min" & Chr(34) & vbCrLf
                    strReturnValue += CadCase("      Max:".PadRight(shtPad)) + strHeader + Chr(34) & "Measurement Over Pins - Max" & Chr(34) & vbCrLf
                    strReturnValue += CadCase("      Pin Diameter:".PadRight(shtPad)) + strHeader + Chr(34) & "Pin Diameter" & Chr(34) & vbCrLf
                ElseIf myType = Spur.ExternalInternalRack.Internal Then
                    ' "Measurement Between Pins:" has 25 characters and gains 12 spaces.
                    strReturnValue += CadCase("Measurement Between Pins:".PadRight(shtPad)) + strHeader + Chr(34) & Chr(34) & vbCrLf
                    strReturnValue += CadCase("      Min:".PadRight(shtPad)) + strHeader + Chr(34) & "Measurement Between Pins - Min" & Chr(34) & vbCrLf
                    strReturnValue += CadCase("      Max:".PadRight(shtPad)) + strHeader + Chr(34) & "Measurement Between Pins - Max" & Chr(34) & vbCrLf
                    ' As with balls, over and between pin groups share the quoted name "Pin
                    ' Diameter".
                    strReturnValue += CadCase("      Pin Diameter:".PadRight(shtPad)) + strHeader + Chr(34) & "Pin Diameter" & Chr(34) & vbCrLf
                ElseIf myType = Spur.ExternalInternalRack.Rack Then
                End If
            End If
        End If

        ' Span measurement writes a heading plus three sub-items, so this flag adds four lines.
        If Span_Measurement Then
            ' The heading line carries empty quotes and the three sub-items carry the names. "
            ' Teeth to Gage Over:" has 25 characters and gains 12 spaces.
            strReturnValue += CadCase("Span Measurement:".PadRight(shtPad)) + strHeader + Chr(34) & Chr(34) & vbCrLf
            strReturnValue += CadCase("      Teeth to Gage Over:".PadRight(shtPad)) + strHeader + Chr(34) & "Span Measurement Teeth to Gage Over" & Chr(34) & vbCrLf
            ' The "Measurement" sub-item is quoted as "Span Measurement", the same words as the
            ' heading label without its colon.
            strReturnValue += CadCase("      Measurement:".PadRight(shtPad)) + strHeader + Chr(34) & "Span Measurement" & Chr(34) & vbCrLf
            strReturnValue += CadCase("      Minimum:".PadRight(shtPad)) + strHeader + Chr(34) & "Span Measurement Minimum" & Chr(34) & vbCrLf
        End If

        ' Groups from here to the end depend only on their own flags, not on blnHelical or myType.
        If Chordal_Tooth_Thickness_Measurement Then
            strReturnValue += CadCase("Chordal Tooth Thickness:".PadRight(shtPad)) + strHeader + Chr(34) & Chr(34) & vbCrLf
            ' Sub-item quoted names use the prefix "Chordal Tooth". The last one, "Chordal Tooth
            ' Thickness", has the same words as the heading label.
            strReturnValue += CadCase("      Reference Circle:".PadRight(shtPad)) + strHeader + Chr(34) & "Chordal Tooth Reference Circle" & Chr(34) & vbCrLf
            strReturnValue += CadCase("      Height:".PadRight(shtPad)) + strHeader + Chr(34) & "Chordal Tooth Height" & Chr(34) & vbCrLf
            strReturnValue += CadCase("      Thickness:".PadRight(shtPad)) + strHeader + Chr(34) & "Chordal Tooth Thickness" & Chr(34) & vbCrLf
        End If

        ' This flag writes three lines: a heading and two sub-items.
        If Test_Radius Then
            strReturnValue += CadCase("Test Radius:".PadRight(shtPad)) + strHeader + Chr(34) & Chr(34) & vbCrLf
            ' With its six-space indent this label has 38 characters, one past the pad width. It
            ' gets no padding, so strHeader lands one column to the right of the padded lines.
            strReturnValue += CadCase("      Test Master Gear Pitch Diameter:".PadRight(shtPad)) + strHeader + Chr(34) & "Test Master Gear Pitch Diameter" & Chr(34) & vbCrLf
            ' "      Test Radius:" has 18 characters and gains 19 spaces.
            strReturnValue += CadCase("      Test Radius:".PadRight(shtPad)) + strHeader + Chr(34) & "Test Radius" & Chr(34) & vbCrLf
        End If

        ' One flag writes two groups, above and below the pitch line. Each group has a heading and
        ' four sub-items, so ten lines in all.
        If Profile_Modification Then
            ' "Profile Modification Above Pitch Line:" has 38 characters, one more than the pad
            ' width, so it is not padded. The Below heading has the same length.
            strReturnValue += CadCase("Profile Modification Above Pitch Line:".PadRight(shtPad)) + strHeader + Chr(34) & Chr(34) & vbCrLf
            ' Sub-item names use APL for the group above the pitch line and BPL for the group
            ' below. Labels such as "      Type:" repeat in both groups, so only the quoted names
            ' differ.
            strReturnValue += CadCase("      Type:".PadRight(shtPad)) + strHeader + Chr(34) & "Modification Profile APL Type" & Chr(34) & vbCrLf
            strReturnValue += CadCase("      Diameter:".PadRight(shtPad)) + strHeader + Chr(34) & "Modification Profile APL Diameter" & Chr(34) & vbCrLf
            strReturnValue += CadCase("      Length:".PadRight(shtPad)) + strHeader + Chr(34) & "Modification Profile APL Length" & Chr(34) & vbCrLf
            strReturnValue += CadCase("      Amount:".PadRight(shtPad)) + strHeader + Chr(34) & "Modification Profile APL Amount" & Chr(34) & vbCrLf
            strReturnValue += CadCase("Profile Modification Below Pitch Line:".PadRight(shtPad)) + strHeader + Chr(34) & Chr(34) & vbCrLf
            strReturnValue += CadCase("      Type:".PadRight(shtPad)) + strHeader + Chr(34) & "Modification Profile BPL Type" & Chr(34) & vbCrLf
            strReturnValue += CadCase("      Diameter:".PadRight(shtPad)) + strHeader + Chr(34) & "Modification Profile BPL Diameter" & Chr(34) & vbCrLf
            strReturnValue += CadCase("      Length:".PadRight(shtPad)) + strHeader + Chr(34) & "Modification Profile BPL Length" & Chr(34) & vbCrLf
            strReturnValue += CadCase("      Amount:".PadRight(shtPad)) + strHeader + Chr(34) & "Modification Profile BPL Amount" & Chr(34) & vbCrLf
        End If

        ' Every appended line ends with vbCrLf, so a non-empty result always ends with CRLF. For a
        ' new instance called with blnHelical False and External, the result has fourteen lines:
        ' Number of Teeth, Diametral Pitch, Pressure Angle, Normal Pressure Angle, Pitch Diameter,
        ' Addendum, Dedendum, Whole Depth, Tooth Thickness, Backlash, then the pins heading and
        ' its three sub-items. With Rack the pin group is skipped, leaving ten lines.
        Return strReturnValue
    End Function

End Class
