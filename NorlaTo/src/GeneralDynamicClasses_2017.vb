' Holds worm-gear annotation choices and turns them into label text for a CAD document, and
' declares enumerations shared across the program. Each Boolean property of AnnotationWorm reads
' or writes one private field. Category and PropertyOrder attributes on the property arrange it in
' a property grid. CreateAnnotationString reads these properties in its own fixed order, which
' differs from the PropertyOrder numbers. It appends one or two text lines for each enabled item.
' The enumerations give explicit integer values, so reordering members never changes a stored
' number.
Imports System.Environment
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Reflection
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Collections.Hashtable
Imports System.Math
Imports NorlaTo.OrderedPropertyGrid


''' <summary>
''' Serializable allows runtime serializers that copy fields to persist an instance, including every
''' private flag below, so renaming or removing a field can change what such a serializer reads
''' back.
''' </summary>
<Serializable()>
<TypeConverter(GetType(NorlaTo.OrderedPropertyGrid.PropertySorter))>
Public Class AnnotationWorm
    ''' <summary>
    ''' The initializers set the starting choices for a new instance. Fields without an initializer,
    ''' such as m_blnModule and m_blnCenterDistance, start as False, so those items stay out of the
    ''' annotation until the user switches them on.
    ''' </summary>
    Private m_blnDiameterPitchGear As Boolean = True
    Private m_blnDiameterPitchWorm As Boolean = True
    Private m_blnDiameterODGear As Boolean = False
    Private m_blnNumberofTeethGear As Boolean = True
    Private m_blnNumberofThreads As Boolean = True
    Private m_blnPitchDiametral As Boolean = True
    Private m_blnModule As Boolean
    Private m_blnPressureAngle As Boolean = True
    Private m_blnPitchCircular As Boolean
    Private m_blnAddendum As Boolean = True
    Private m_blnDedendum As Boolean = True
    Private m_blnDirection As Boolean = True
    Private m_blnFaceWidthGear As Boolean
    Private m_blnCenterDistance As Boolean
    Private m_blnFilletRadius As Boolean
    Private m_blnWormLength As Boolean
    Private m_blnWormOD As Boolean = True
    Private m_blnWormLeadAngle As Boolean = True
    Private m_blnWormLead As Boolean = True
    Private m_blnWormGearLead As Boolean = True
    ''' <summary>
    ''' Several properties store their value in a field whose name does not match the property:
    ''' Whole_Depth uses m_blnAlpha, Addendum_Modification m_blnBeta, Backlash m_blnGamma,
    ''' Crowning_Drop m_blnDelta, Tooth_Thickness m_blnEpsilon and Contact_Ratio m_blnZeta. Check
    ''' the getter before assuming which field a property owns.
    ''' </summary>
    Private m_blnAlpha As Boolean = True
    Private m_blnBeta As Boolean = True
    Private m_blnGamma As Boolean = True
    Private m_blnDelta As Boolean = True
    Private m_blnEpsilon As Boolean = True
    Private m_blnZeta As Boolean = True
    Private m_blnEta As Boolean = True
    Private m_blnTheta As Boolean = True

    ''' <summary>
    ''' The leading letter in each category name ("c", "e", "f", "g") decides where the category
    ''' falls when the grid sorts categories alphabetically. Renaming a category without its prefix
    ''' moves it in the list.
    ''' </summary>
    <System.ComponentModel.Category("e Gear Data")>
    <PropertyOrder(330)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Teeth() As Boolean
        Get
            Return m_blnNumberofTeethGear
        End Get
        Set(ByVal value As Boolean)
            m_blnNumberofTeethGear = value
        End Set
    End Property

    <System.ComponentModel.Category("e Gear Data")>
    <PropertyOrder(331)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Threads() As Boolean
        Get
            Return m_blnNumberofThreads
        End Get
        Set(ByVal value As Boolean)
            m_blnNumberofThreads = value
        End Set
    End Property

    ''' <summary>
    ''' The PropertyOrder numbers in this category (320 to 326) come before those of "e Gear Data"
    ''' (330 to 340) and "g Tooth Form" (351 to 362).
    ''' </summary>
    <System.ComponentModel.Category("c Pitch & Lead")>
    <PropertyOrder(320)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Diametral_Pitch() As Boolean
        Get
            Return m_blnPitchDiametral
        End Get
        Set(ByVal value As Boolean)
            m_blnPitchDiametral = value
        End Set
    End Property

    <System.ComponentModel.Category("c Pitch & Lead")>
    <PropertyOrder(322)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Modular() As Boolean
        Get
            Return m_blnModule
        End Get
        Set(ByVal value As Boolean)
            m_blnModule = value
        End Set
    End Property

    <System.ComponentModel.Category("c Pitch & Lead")>
    <PropertyOrder(324)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Lead_Gear() As Boolean
        Get
            Return m_blnWormGearLead
        End Get
        Set(ByVal value As Boolean)
            m_blnWormGearLead = value
        End Set
    End Property

    <System.ComponentModel.Category("c Pitch & Lead")>
    <PropertyOrder(325)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Lead_Worm() As Boolean
        Get
            Return m_blnWormLead
        End Get
        Set(ByVal value As Boolean)
            m_blnWormLead = value
        End Set
    End Property

    <System.ComponentModel.Category("c Pitch & Lead")>
    <PropertyOrder(326)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Lead_Worm_Angle() As Boolean
        Get
            Return m_blnWormLeadAngle
        End Get
        Set(ByVal value As Boolean)
            m_blnWormLeadAngle = value
        End Set
    End Property

    <System.ComponentModel.Category("e Gear Data")>
    <PropertyOrder(332)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Diameter_Pitch_Gear() As Boolean
        Get
            Return m_blnDiameterPitchGear
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterPitchGear = value
        End Set
    End Property

    <System.ComponentModel.Category("e Gear Data")>
    <PropertyOrder(333)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Diameter_Pitch_Worm() As Boolean
        Get
            Return m_blnDiameterPitchWorm
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterPitchWorm = value
        End Set
    End Property

    <System.ComponentModel.Category("e Gear Data")>
    <PropertyOrder(334)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Worm_Outside_Diameter() As Boolean
        Get
            Return m_blnWormOD
        End Get
        Set(ByVal value As Boolean)
            m_blnWormOD = value
        End Set
    End Property

    <System.ComponentModel.Category("e Gear Data")>
    <PropertyOrder(335)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Center_Distance() As Boolean
        Get
            Return m_blnCenterDistance
        End Get
        Set(ByVal value As Boolean)
            m_blnCenterDistance = value
        End Set
    End Property

    <System.ComponentModel.Category("e Gear Data")>
    <PropertyOrder(336)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Face_Width_Gear() As Boolean
        Get
            Return m_blnFaceWidthGear
        End Get
        Set(ByVal value As Boolean)
            m_blnFaceWidthGear = value
        End Set
    End Property

    <System.ComponentModel.Category("e Gear Data")>
    <PropertyOrder(337)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Length_Worm() As Boolean
        Get
            Return m_blnWormLength
        End Get
        Set(ByVal value As Boolean)
            m_blnWormLength = value
        End Set
    End Property

    <System.ComponentModel.Category("e Gear Data")>
    <PropertyOrder(338)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Direction_Gear() As Boolean
        Get
            Return m_blnDirection
        End Get
        Set(ByVal value As Boolean)
            m_blnDirection = value
        End Set
    End Property

    <System.ComponentModel.Category("e Gear Data")>
    <PropertyOrder(339)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Gear_Outside_Diameter() As Boolean
        Get
            Return m_blnDiameterODGear
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterODGear = value
        End Set
    End Property

    ''' <summary>
    ''' Contact_Ratio is stored in m_blnZeta, which starts as True.
    ''' </summary>
    <System.ComponentModel.Category("e Gear Data")>
    <PropertyOrder(340)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Contact_Ratio() As Boolean
        Get
            Return m_blnZeta
        End Get
        Set(ByVal value As Boolean)
            m_blnZeta = value
        End Set
    End Property

    ''' <summary>
    ''' Pressure_Angle is the only property here with no PropertyOrder attribute. When it is True,
    ''' CreateAnnotationString writes two lines, one for the angle and one for the normal angle.
    ''' </summary>
    <System.ComponentModel.Category("f Pressure Angles")>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pressure_Angle() As Boolean
        Get
            Return m_blnPressureAngle
        End Get
        Set(ByVal value As Boolean)
            m_blnPressureAngle = value
        End Set
    End Property

    <System.ComponentModel.Category("g Tooth Form")>
    <PropertyOrder(351)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Addendum_Modification() As Boolean
        Get
            Return m_blnBeta
        End Get
        Set(ByVal value As Boolean)
            m_blnBeta = value
        End Set
    End Property

    <System.ComponentModel.Category("g Tooth Form")>
    <PropertyOrder(352)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Backlash() As Boolean
        Get
            Return m_blnGamma
        End Get
        Set(ByVal value As Boolean)
            m_blnGamma = value
        End Set
    End Property

    ''' <summary>
    ''' Crowning_Drop has the same PropertyOrder value, 352, as Backlash.
    ''' </summary>
    <System.ComponentModel.Category("g Tooth Form")>
    <PropertyOrder(352)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Crowning_Drop() As Boolean
        Get
            Return m_blnDelta
        End Get
        Set(ByVal value As Boolean)
            m_blnDelta = value
        End Set
    End Property

    <System.ComponentModel.Category("g Tooth Form")>
    <PropertyOrder(355)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Addendum() As Boolean
        Get
            Return m_blnAddendum
        End Get
        Set(ByVal value As Boolean)
            m_blnAddendum = value
        End Set
    End Property

    <System.ComponentModel.Category("g Tooth Form")>
    <PropertyOrder(357)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Dedendum() As Boolean
        Get
            Return m_blnDedendum
        End Get
        Set(ByVal value As Boolean)
            m_blnDedendum = value
        End Set
    End Property

    <System.ComponentModel.Category("g Tooth Form")>
    <PropertyOrder(359)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Tooth_Thickness() As Boolean
        Get
            Return m_blnEpsilon
        End Get
        Set(ByVal value As Boolean)
            m_blnEpsilon = value
        End Set
    End Property

    <System.ComponentModel.Category("g Tooth Form")>
    <PropertyOrder(361)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Fillet_Radius() As Boolean
        Get
            Return m_blnFilletRadius
        End Get
        Set(ByVal value As Boolean)
            m_blnFilletRadius = value
        End Set
    End Property

    <System.ComponentModel.Category("g Tooth Form")>
    <PropertyOrder(362)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Whole_Depth() As Boolean
        Get
            Return m_blnAlpha
        End Get
        Set(ByVal value As Boolean)
            m_blnAlpha = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the annotation text one line at a time. Each line is a label padded to intLength
    ''' characters and passed through CadCase, then strHeader inserted as given, then the item name
    ''' in double quotes, then CR LF. Some flags write two lines, such as gear and worm, or value
    ''' and normal. With the default field values, 26 lines come out. If every flag is False, the
    ''' result is an empty string.
    ''' </summary>
    Public Function CreateAnnotationString(ByVal strHeader As String) As String
        Dim strOut As String = ""
        Dim strDescriptionIn As String = ""
        ' Every label is at most 23 characters, for example "Diametral Pitch Normal:". Padding to
        ' 24 therefore always leaves at least one space before strHeader. PadRight never
        ' truncates, so a longer label would push its line out of alignment.
        Dim intLength As Short = 24

        ' Example: "Number of Teeth:" has 16 characters, so PadRight adds 8 spaces to make 24.
        ' strHeader and the quoted text "Number of Teeth" follow.
        If Number_of_Teeth Then strOut = strOut & CadCase("Number of Teeth:".PadRight(intLength)) & strHeader & """Number of Teeth""" & vbCrLf
        If Number_of_Threads Then strOut = strOut & CadCase("Number of Threads:".PadRight(intLength)) & strHeader & """Number of Threads""" & vbCrLf
        ' The lines come out in the order of these If statements, not in PropertyOrder order.
        ' Moving a block changes where its lines appear in the output.
        If Diametral_Pitch Then
            strOut = strOut & CadCase("Diametral Pitch:".PadRight(intLength)) & strHeader & """Diametral Pitch""" & vbCrLf
            strOut = strOut & CadCase("Diametral Pitch Normal:".PadRight(intLength)) & strHeader & """Diametral Pitch Normal""" & vbCrLf
        End If
        If Modular Then
            strOut = strOut & CadCase("Module:".PadRight(intLength)) & strHeader & """Module""" & vbCrLf
            strOut = strOut & CadCase("Module Normal:".PadRight(intLength)) & strHeader & """Module Normal""" & vbCrLf
        End If

        ' The quoted name after strHeader is written separately from the label, so the label can
        ' differ from it. "Add. Mod. Coefficient:" is paired with "Addendum Modification
        ' Coefficient".
        If Pressure_Angle Then
            strOut = strOut & CadCase("Pressure Angle:".PadRight(intLength)) & strHeader & """Pressure Angle""" & vbCrLf
            strOut = strOut & CadCase("Pressure Angle Normal:".PadRight(intLength)) & strHeader & """Pressure Angle Normal""" & vbCrLf
        End If

        If Diameter_Pitch_Gear Then strOut = strOut & CadCase("Pitch Diameter, Gear:".PadRight(intLength)) & strHeader & """Pitch Diameter Gear""" & vbCrLf
        If Diameter_Pitch_Worm Then strOut = strOut & CadCase("Pitch Diameter, Worm:".PadRight(intLength)) & strHeader & """Pitch Diameter Worm""" & vbCrLf
        If Lead_Gear Then strOut = strOut & CadCase("Lead Gear:".PadRight(intLength)) & strHeader & """Lead Gear""" & vbCrLf
        If Lead_Worm Then strOut = strOut & CadCase("Lead Worm:".PadRight(intLength)) & strHeader & """Lead Worm""" & vbCrLf
        If Lead_Worm_Angle Then strOut = strOut & CadCase("Lead Worm Angle:".PadRight(intLength)) & strHeader & """Lead Worm Angle""" & vbCrLf
        ' The quoted names "Addendum Gear" and "Addendum Worm" are plain text, so changing one
        ' changes the output text it writes.
        If Addendum Then
            strOut = strOut & CadCase("Addendum Gear:".PadRight(intLength)) & strHeader & """Addendum Gear""" & vbCrLf
            strOut = strOut & CadCase("Addendum Worm:".PadRight(intLength)) & strHeader & """Addendum Worm""" & vbCrLf
        End If
        If Dedendum Then
            strOut = strOut & CadCase("Dedendum Gear:".PadRight(intLength)) & strHeader & """Dedendum Gear""" & vbCrLf
            strOut = strOut & CadCase("Dedendum Worm:".PadRight(intLength)) & strHeader & """Dedendum Worm""" & vbCrLf
        End If
        If Fillet_Radius Then strOut = strOut & CadCase("Fillet Radius:".PadRight(intLength)) & strHeader & """Fillet Radius""" & vbCrLf
        If Whole_Depth Then strOut = strOut & CadCase("Whole Depth:".PadRight(intLength)) & strHeader & """Whole Depth""" & vbCrLf
        If Addendum_Modification Then
            strOut = strOut & CadCase("Addendum Modification:".PadRight(intLength)) & strHeader & """Addendum Modification""" & vbCrLf
            strOut = strOut & CadCase("Add. Mod. Coefficient:".PadRight(intLength)) & strHeader & """Addendum Modification Coefficient""" & vbCrLf
        End If
        If Direction_Gear Then strOut = strOut & CadCase("Direction Gear:".PadRight(intLength)) & strHeader & """Direction Gear""" & vbCrLf
        If Worm_Outside_Diameter Then strOut = strOut & CadCase("Worm Outside Diameter:".PadRight(intLength)) & strHeader & """Worm Outside Diameter""" & vbCrLf
        If Gear_Outside_Diameter Then strOut = strOut & CadCase("Gear Outside Diameter:".PadRight(intLength)) & strHeader & """Gear Outside Diameter""" & vbCrLf
        If Contact_Ratio Then strOut = strOut & CadCase("Contact Ratio:".PadRight(intLength)) & strHeader & """Contact Ratio""" & vbCrLf
        If Length_Worm Then strOut = strOut & CadCase("Length Worm:".PadRight(intLength)) & strHeader & """Length Worm""" & vbCrLf
        If Face_Width_Gear Then strOut = strOut & CadCase("Face Width Gear:".PadRight(intLength)) & strHeader & """Face Width Gear""" & vbCrLf
        If Backlash Then
            strOut = strOut & CadCase("Backlash Gear:".PadRight(intLength)) & strHeader & """Backlash Gear""" & vbCrLf
            strOut = strOut & CadCase("Backlash Worm:".PadRight(intLength)) & strHeader & """Backlash Worm""" & vbCrLf
        End If
        If Crowning_Drop Then strOut = strOut & CadCase("Crowning Drop:".PadRight(intLength)) & strHeader & """Crowning Drop""" & vbCrLf
        If Tooth_Thickness Then
            strOut = strOut & CadCase("Tooth Thickness Gear:".PadRight(intLength)) & strHeader & """Tooth Thickness Gear""" & vbCrLf
            strOut = strOut & CadCase("Tooth Thickness Worm:".PadRight(intLength)) & strHeader & """Tooth Thickness Worm""" & vbCrLf
        End If
        ' Center_Distance is written last, although the grid places it at PropertyOrder 335. Its
        ' flag starts as False, so by default no line is written.
        If Center_Distance Then strOut = strOut & CadCase("Center Distance:".PadRight(intLength)) & strHeader & """Center Distance""" & vbCrLf

        ' The text ends with a trailing CR LF whenever at least one flag is set.
        Return strOut
    End Function

End Class

#Region "Enumerations"

''' <summary>
''' Component to be made active in Inventor after running.
''' </summary>
Public Enum ComponentActiveType
    ''' <summary>
    ''' Other is declared last but has the value 0. A ComponentActiveType variable that was never
    ''' assigned therefore holds Other.
    ''' </summary>
    ComponentActive = 1
    AnnotationSelectorActive = 2
    Options = 3
    Registration = 4
    PlanetCarrier = 5
    Position = 6
    AssyPosition = 7
    Assembly = 8
    Other = 0
End Enum

''' <summary>
''' An unassigned CadUnits variable holds 0, which is ciMM. ciFtIn (5) is a separate member from
''' ciIN (3) and ciFT (4).
''' </summary>
Public Enum CadUnits
    ciMM = 0
    ciCM = 1
    ciM = 2
    ciIN = 3
    ciFT = 4
    ciFtIn = 5
End Enum

''' <summary>
'''  Enumerate all possible mate type types.
''' </summary>
Public Enum MateType
    ''' <summary>
    ''' None is 0, so an unassigned MateType is None. The joined-part sides jump to 11 and 12,
    ''' leaving 5 to 10 unused, so code comparing raw numbers must not assume the values run in
    ''' sequence.
    ''' </summary>
    None = 0
    Gear = 1
    Shaft = 2
    Belt_or_Chain = 3
    Bore = 4
    Joined_Part_Side_1 = 11
    Joined_Part_Side_2 = 12
End Enum

Public Enum KeywayPos
    ''' <summary>
    ''' Undefined is 2 rather than 0, so an unassigned KeywayPos reads as On_Tooth_Center, not
    ''' Undefined.
    ''' </summary>
    On_Tooth_Center = 0
    On_Space_Center = 1
    Undefined = 2
End Enum

Public Enum HelixDirection
    ''' <summary>
    ''' An unassigned HelixDirection is Right_Hand (0).
    ''' </summary>
    Right_Hand = 0
    Left_hand = 1
End Enum

Public Enum ciUnits
    Inches = 0
    Metric = 1
End Enum

Public Enum enmMaterial
    ''' <summary>
    ''' Each value is written as 1 plus an offset. For example, Aluminum_6061 is 1, Bronze_Ampco18
    ''' is 10, Steel_1045 is 51 and Other is 101. No member is 0, so an unassigned enmMaterial
    ''' variable holds a value that matches no name.
    ''' </summary>
    Aluminum_6061 = 1 + 0
    Bronze_Ampco18 = 1 + 9
    Cast_Iron = 1 + 19
    Nylon_66_20pgff = 1 + 29
    Phenolic = 1 + 39
    ''' <summary>
    ''' From Steel_1045 (51) to Stainless_17_4_PH (61), the values rise by one for each member,
    ''' while the earlier members are spaced ten apart.
    ''' </summary>
    Steel_1045 = 1 + 50
    Steel_1141 = 1 + 51
    Steel_1141_Hard_Teeth = 1 + 52
    Steel_1141_Pre_HT = 1 + 53
    Steel_4140 = 1 + 54
    Steel_8620 = 1 + 55
    Steel_8620_Case_Hardened = 1 + 56
    Stainless_303 = 1 + 57
    Stainless_304 = 1 + 58
    Stainless_316 = 1 + 59
    Stainless_17_4_PH = 1 + 60
    Other = 1 + 100
End Enum

Public Enum LoadingType
    Loading_at_Tip = 0
    Loading_at_HPSTC = 1
End Enum

''' <summary>
''' Message slots (Mating.Item) of the component cautions.
''' </summary>
Public Class ciErrorsWarningsAndMessages
    ''' <summary>
    ''' The Short values 60 and 61 continue into ciProperty.Caution_Using_Manual_Pin_Diameter at 62,
    ''' so the three numbers stay distinct across both enumerations.
    ''' </summary>
    Public Enum ciMessage As Short
        Caution_Rack_Addendum_Modification_Doesnt_Equal_Mating_Gear = 60
        Caution_Tooth_Thickness_Doesnt_Comply_With_PGT_Standard = 61
    End Enum
End Class

Public Enum ciProperty As Short
    ''' <summary>
    ''' Value 62 follows the two ciMessage values, 60 and 61.
    ''' </summary>
    Caution_Using_Manual_Pin_Diameter = 62
End Enum

Public Enum ToothProfileModification
    None = 0
    Linear = 1
    Parabolic = 2
End Enum

Public Enum DataFileType
    ''' <summary>
    ''' DataFileType and the FileType enumeration below share member names with different numbers:
    ''' Excel is 0 here and 1 in FileType, and CSV is 2 here and 3 there. Casting a number from one
    ''' enumeration to the other changes which file type it names.
    ''' </summary>
    Excel = 0
    Text = 1
    CSV = 2
End Enum

Public Enum FileType
    ''' <summary>
    ''' FileType adds DXF at 2, which DataFileType does not have.
    ''' </summary>
    Text = 0
    Excel = 1
    DXF = 2
    CSV = 3
End Enum

Public Enum MathType
    ''' <summary>
    ''' An unassigned MathType is Plus (0).
    ''' </summary>
    Plus = 0
    Minus = 1
    Multiply = 2
    Divide = 3
End Enum

Public Enum Part
    ''' <summary>
    ''' The values run from 0 to 8 with no gaps, and an unassigned Part is Spur.
    ''' </summary>
    Spur = 0
    Bevel = 1
    Sprocket = 2
    GearBelt = 3
    VBelt = 4
    Worm = 5
    SplineExternal = 6
    SplineInternal = 7
    PlanetCarrier = 8
End Enum

#End Region
