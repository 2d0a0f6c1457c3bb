Imports System.ComponentModel
Imports System.Drawing.Design


''' <summary>
''' Serializable with only Boolean fields. The runtime formatters that honour this attribute store
''' fields by name, so renaming a field breaks reading data saved before the rename.
''' </summary>
<Serializable(), TypeConverter(GetType(OrderedPropertyGrid.PropertySorter))>
Public Class AnnotationBevel
    ''' <summary>
    ''' Every item defaults to True, so a new instance annotates everything until the user clears
    ''' items.
    ''' </summary>
    Private m_blnDiameterPitch As Boolean = True
    ''' <summary>
    ''' Each field from here through m_blnAngleShaft backs exactly one public property, and each of
    ''' those properties switches exactly one line of CreateAnnotationString's output, so changing a
    ''' field adds or drops one line.
    ''' </summary>
    Private m_blnNumberofTeeth As Boolean = True
    ''' <summary>
    ''' Backs Diametral_Pitch, which carries order 200, the lowest order value in the class.
    ''' </summary>
    Private m_blnPitchDiametral As Boolean = True
    ''' <summary>
    ''' Backs Modular, whose emitted label and quoted name are both "Module".
    ''' </summary>
    Private m_blnModuleTransverse As Boolean = True
    ''' <summary>
    ''' Backs Pressure_Angle, one of two properties with no PropertyOrder attribute; AGMA_Class is
    ''' the other.
    ''' </summary>
    Private m_blnPressureAngle As Boolean = True
    Private m_blnToothThickness As Boolean = True
    Private m_blnPitchCircular As Boolean = True
    Private m_blnAddendum As Boolean = True
    Private m_blnDedendum As Boolean = True
    Private m_blnWholeDepth As Boolean = True
    ''' <summary>
    ''' Backs Addendum_Modification. Its line is written before the coefficient line even though its
    ''' order value, 235, is higher than the coefficient's 234.
    ''' </summary>
    Private m_blnModificationAddendum As Boolean = True
    Private m_blnModificationAddendumCoefficient As Boolean = True
    Private m_blnBacklash As Boolean = True
    ''' <summary>
    ''' Backs AGMA_Class, the only property in category j.
    ''' </summary>
    Private m_blnAGMAQualityClass As Boolean = True
    ''' <summary>
    ''' The three angle fields back Angle_Face, Angle_Root and Angle_Shaft, which carry orders 216,
    ''' 217 and 224 in category e.
    ''' </summary>
    Private m_blnAngleFace As Boolean = True
    Private m_blnAngleRoot As Boolean = True
    Private m_blnAngleShaft As Boolean = True

    ''' <summary>
    ''' These fields are reached only through the properties that use them: Alpha backs
    ''' Lead_Crowning, Beta backs K_Factor, Epsilon backs Outer_Cone_Distance, Zeta backs
    ''' Mounting_Distance and Eta backs Pitch_Apex_to_Crown.
    ''' </summary>
    Private m_blnAlpha As Boolean = True
    ''' <summary>
    ''' Backs K_Factor, which emits a single "K Factor" line, unlike Alpha, whose one toggle emits
    ''' three lines.
    ''' </summary>
    Private m_blnBeta As Boolean = True
    Private m_blnGamma As Boolean = True
    Private m_blnDelta As Boolean = True
    ''' <summary>
    ''' Epsilon, Zeta and Eta back three category e properties that all carry order 225, so their
    ''' order attribute does not separate them from one another.
    ''' </summary>
    Private m_blnEpsilon As Boolean = True
    Private m_blnZeta As Boolean = True
    Private m_blnEta As Boolean = True
    Private m_blnTheta As Boolean = True


    ''' <summary>
    ''' Each category title starts with a letter so that the grid's alphabetical category sort shows
    ''' c, e, f, g and j in that sequence, whatever title follows the letter.
    ''' </summary>
    <Category("c Pitch")>
    <OrderedPropertyGrid.PropertyOrder(200)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Diametral_Pitch As Boolean
        Get
            ' Reads the field directly with no side effects, so CreateAnnotationString sees the
            ' last value that was set.
            Return m_blnPitchDiametral
        End Get
        Set(ByVal Value As Boolean)
            ' Any Boolean is stored as given, and no change notification is raised.
            m_blnPitchDiametral = Value
        End Set
    End Property
    ''' <summary>
    ''' Modular has order 201, between Diametral_Pitch and Circular_Pitch.
    ''' </summary>
    <Category("c Pitch")>
    <OrderedPropertyGrid.PropertyOrder(201)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Modular As Boolean
        Get
            Return m_blnModuleTransverse
        End Get
        Set(ByVal Value As Boolean)
            m_blnModuleTransverse = Value
        End Set
    End Property
    ''' <summary>
    ''' Order 202 is the last in category c, and the Circular Pitch line follows the Module line in
    ''' the output as well.
    ''' </summary>
    <Category("c Pitch")>
    <OrderedPropertyGrid.PropertyOrder(202)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Circular_Pitch As Boolean
        Get
            Return m_blnPitchCircular
        End Get
        Set(ByVal Value As Boolean)
            m_blnPitchCircular = Value
        End Set
    End Property


    ''' <summary>
    ''' Number_of_Teeth opens category e at order 210, and its line is the first one written after
    ''' the three pitch lines.
    ''' </summary>
    <Category("e Gear Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(210)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Teeth As Boolean
        Get
            Return m_blnNumberofTeeth
        End Get
        Set(ByVal Value As Boolean)
            m_blnNumberofTeeth = Value
        End Set
    End Property
    ''' <summary>
    ''' The property is named Diameter_Pitch, but the label and quoted name it switches both read
    ''' "Pitch Diameter", with the words reversed.
    ''' </summary>
    <Category("e Gear Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(211)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Diameter_Pitch As Boolean
        Get
            Return m_blnDiameterPitch
        End Get
        Set(ByVal Value As Boolean)
            m_blnDiameterPitch = Value
        End Set
    End Property
    ''' <summary>
    ''' Order values need not be consecutive: 211 is followed here by 216.
    ''' </summary>
    <Category("e Gear Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(216)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Angle_Face As Boolean
        Get
            Return m_blnAngleFace
        End Get
        Set(ByVal Value As Boolean)
            m_blnAngleFace = Value
        End Set
    End Property
    <Category("e Gear Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(217)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Angle_Root As Boolean
        Get
            Return m_blnAngleRoot
        End Get
        Set(ByVal Value As Boolean)
            m_blnAngleRoot = Value
        End Set
    End Property
    ''' <summary>
    ''' Angle_Shaft carries order 224, directly below the three properties that share 225.
    ''' </summary>
    <Category("e Gear Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(224)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Angle_Shaft As Boolean
        Get
            Return m_blnAngleShaft
        End Get
        Set(ByVal Value As Boolean)
            m_blnAngleShaft = Value
        End Set
    End Property

    ''' <summary>
    ''' Mounting_Distance, Outer_Cone_Distance and Pitch_Apex_to_Crown all carry order 225. In the
    ''' output their sequence is fixed by the If blocks instead: mounting, then outer cone, then
    ''' pitch apex to crown.
    ''' </summary>
    <Category("e Gear Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(225)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Mounting_Distance As Boolean
        Get
            Return m_blnZeta
        End Get
        Set(ByVal Value As Boolean)
            m_blnZeta = Value
        End Set
    End Property
    <Category("e Gear Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(225)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Outer_Cone_Distance As Boolean
        Get
            Return m_blnEpsilon
        End Get
        Set(ByVal Value As Boolean)
            m_blnEpsilon = Value
        End Set
    End Property
    <Category("e Gear Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(225)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Apex_to_Crown As Boolean
        Get
            Return m_blnEta
        End Get
        Set(ByVal Value As Boolean)
            m_blnEta = Value
        End Set
    End Property


    ''' <summary>
    ''' Category f holds only this property, and it carries no PropertyOrder value.
    ''' </summary>
    <Category("f Pressure Angles")>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pressure_Angle As Boolean
        Get
            Return m_blnPressureAngle
        End Get
        Set(ByVal Value As Boolean)
            m_blnPressureAngle = Value
        End Set
    End Property


    ''' <summary>
    ''' Tooth form orders run from 230 to 240 and skip 233 and 238.
    ''' </summary>
    <Category("g Tooth Form")>
    <OrderedPropertyGrid.PropertyOrder(230)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Addendum As Boolean
        Get
            Return m_blnAddendum
        End Get
        Set(ByVal Value As Boolean)
            m_blnAddendum = Value
        End Set
    End Property
    <Category("g Tooth Form")>
    <OrderedPropertyGrid.PropertyOrder(231)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Dedendum As Boolean
        Get
            Return m_blnDedendum
        End Get
        Set(ByVal Value As Boolean)
            m_blnDedendum = Value
        End Set
    End Property
    <Category("g Tooth Form")>
    <OrderedPropertyGrid.PropertyOrder(232)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Whole_Depth As Boolean
        Get
            Return m_blnWholeDepth
        End Get
        Set(ByVal Value As Boolean)
            m_blnWholeDepth = Value
        End Set
    End Property
    ''' <summary>
    ''' Order 234 puts the coefficient before Addendum_Modification in this attribute order,
    ''' although its output line comes after.
    ''' </summary>
    <Category("g Tooth Form")>
    <OrderedPropertyGrid.PropertyOrder(234)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Addendum_Modification_Coefficient As Boolean
        Get
            Return m_blnModificationAddendumCoefficient
        End Get
        Set(ByVal Value As Boolean)
            m_blnModificationAddendumCoefficient = Value
        End Set
    End Property
    ''' <summary>
    ''' Order 235 comes after the coefficient, but the If blocks write this line first.
    ''' </summary>
    <Category("g Tooth Form")>
    <OrderedPropertyGrid.PropertyOrder(235)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Addendum_Modification As Boolean
        Get
            Return m_blnModificationAddendum
        End Get
        Set(ByVal Value As Boolean)
            m_blnModificationAddendum = Value
        End Set
    End Property
    <Category("g Tooth Form")>
    <OrderedPropertyGrid.PropertyOrder(236)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Backlash As Boolean
        Get
            Return m_blnBacklash
        End Get
        Set(ByVal Value As Boolean)
            m_blnBacklash = Value
        End Set
    End Property
    ''' <summary>
    ''' K_Factor is backed by m_blnBeta at order 237, and its line sits between Backlash and Tooth
    ''' Thickness in the output.
    ''' </summary>
    <Category("g Tooth Form")>
    <OrderedPropertyGrid.PropertyOrder(237)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property K_Factor As Boolean
        Get
            Return m_blnBeta
        End Get
        Set(ByVal Value As Boolean)
            m_blnBeta = Value
        End Set
    End Property
    <Category("g Tooth Form")>
    <OrderedPropertyGrid.PropertyOrder(239)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Tooth_Thickness As Boolean
        Get
            Return m_blnToothThickness
        End Get
        Set(ByVal Value As Boolean)
            m_blnToothThickness = Value
        End Set
    End Property
    ''' <summary>
    ''' Lead_Crowning is backed by m_blnAlpha and carries order 240, the highest order value in the
    ''' class.
    ''' </summary>
    <Category("g Tooth Form")>
    <OrderedPropertyGrid.PropertyOrder(240)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Lead_Crowning As Boolean
        Get
            Return m_blnAlpha
        End Get
        Set(ByVal Value As Boolean)
            m_blnAlpha = Value
        End Set
    End Property


    ''' <summary>
    ''' AGMA_Class has no PropertyOrder value and is the only property in category j.
    ''' </summary>
    <Category("j Tolerances")>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property AGMA_Class As Boolean
        Get
            Return m_blnAGMAQualityClass
        End Get
        Set(ByVal Value As Boolean)
            m_blnAGMAQualityClass = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds one line per enabled item. Lines follow the order of the If blocks below, not the
    ''' grid order. Returns an empty string when every item is off.
    ''' </summary>
    Public Function CreateAnnotationString(ByVal strHeader As String) As String

        ' Output is built up by repeated concatenation. With every toggle left at its default
        ' True, the 22 properties produce 24 lines, because Lead_Crowning contributes three.
        Dim strAnnotation As String = ""
        Dim strSheetMetal As String = ""


        ' Labels are left-aligned in a 37-character column. For example, "Module:" is 7 characters
        ' and gets 30 trailing spaces. PadRight never truncates, so a label longer than 37
        ' characters would push the rest of its line to the right. The longest label here,
        ' "Addendum Modification Coefficient:", is 34 characters.
        Dim lngPadCount As Short = 37

        ' Each line is built as the padded label passed through CadCase, then strHeader verbatim,
        ' then the item name in double quotes, then vbNewLine. With strHeader "X", the Module line
        ' is CadCase of "Module:" plus 30 spaces, followed by X and "Module" in quotes. A
        ' strHeader of Nothing concatenates as an empty string.
        If (Diametral_Pitch) Then
            ' "Diametral Pitch:" is 16 characters, so PadRight adds 21 spaces before CadCase
            ' receives the label. The label and the quoted name are separate literals, so editing
            ' one leaves the other unchanged.
            strAnnotation = strAnnotation & CadCase(("Diametral Pitch:").PadRight(CInt(lngPadCount))) & strHeader & """Diametral Pitch""" & vbNewLine
        End If
        If (Modular) Then
            strAnnotation = strAnnotation & CadCase(("Module:").PadRight(CInt(lngPadCount))) & strHeader & """Module""" & vbNewLine
        End If
        If (Circular_Pitch) Then
            strAnnotation = strAnnotation & CadCase(("Circular Pitch:").PadRight(CInt(lngPadCount))) & strHeader & """Circular Pitch""" & vbNewLine
        End If
        If (Number_of_Teeth) Then
            strAnnotation = strAnnotation & CadCase(("Number of Teeth:").PadRight(CInt(lngPadCount))) & strHeader & """Number of Teeth""" & vbNewLine
        End If
        If (Diameter_Pitch) Then
            ' The flag is Diameter_Pitch, but both the label and the quoted name use "Pitch
            ' Diameter".
            strAnnotation = strAnnotation & CadCase(("Pitch Diameter:").PadRight(CInt(lngPadCount))) & strHeader & """Pitch Diameter""" & vbNewLine
        End If
        If (Angle_Face) Then
            strAnnotation = strAnnotation & CadCase(("Face Angle:").PadRight(CInt(lngPadCount))) & strHeader & """Face Angle""" & vbNewLine
        End If
        If (Angle_Root) Then
            strAnnotation = strAnnotation & CadCase(("Root Angle:").PadRight(CInt(lngPadCount))) & strHeader & """Root Angle""" & vbNewLine
        End If
        If (Angle_Shaft) Then
            strAnnotation = strAnnotation & CadCase(("Shaft Angle:").PadRight(CInt(lngPadCount))) & strHeader & """Shaft Angle""" & vbNewLine
        End If
        If (Mounting_Distance) Then
            ' Mounting distance comes first among the three order-225 items only because of where
            ' this If block sits.
            strAnnotation = strAnnotation & CadCase(("Mounting Distance:").PadRight(CInt(lngPadCount))) & strHeader & """Mounting Distance""" & vbNewLine
        End If
        If (Outer_Cone_Distance) Then
            strAnnotation = strAnnotation & CadCase(("Outer Cone Distance:").PadRight(CInt(lngPadCount))) & strHeader & """Outer Cone Distance""" & vbNewLine
        End If
        If (Pitch_Apex_to_Crown) Then
            ' "Pitch Apex to Crown:" is 20 characters, so it is padded with 17 spaces.
            strAnnotation = strAnnotation & CadCase(("Pitch Apex to Crown:").PadRight(CInt(lngPadCount))) & strHeader & """Pitch Apex to Crown""" & vbNewLine
        End If

        If (Pressure_Angle) Then
            ' Pressure angle is written right after the geometry lines and before the tooth form
            ' lines.
            strAnnotation = strAnnotation & CadCase(("Pressure Angle:").PadRight(CInt(lngPadCount))) & strHeader & """Pressure Angle""" & vbNewLine
        End If
        If (Addendum) Then
            strAnnotation = strAnnotation & CadCase(("Addendum:").PadRight(CInt(lngPadCount))) & strHeader & """Addendum""" & vbNewLine
        End If
        If (Dedendum) Then
            strAnnotation = strAnnotation & CadCase(("Dedendum:").PadRight(CInt(lngPadCount))) & strHeader & """Dedendum""" & vbNewLine
        End If
        If (Whole_Depth) Then
            strAnnotation = strAnnotation & CadCase(("Whole Depth:").PadRight(CInt(lngPadCount))) & strHeader & """Whole Depth""" & vbNewLine
        End If
        ' The modification line is written before its coefficient line. This is the reverse of
        ' their grid order, where the coefficient is 234 and the modification is 235.
        If (Addendum_Modification) Then
            strAnnotation = strAnnotation & CadCase(("Addendum Modification:").PadRight(CInt(lngPadCount))) & strHeader & """Addendum Modification""" & vbNewLine
        End If
        If (Addendum_Modification_Coefficient) Then
            ' Padding here is only 3 spaces, the smallest in the output, so any label longer than
            ' this one would overrun the column.
            strAnnotation = strAnnotation & CadCase(("Addendum Modification Coefficient:").PadRight(CInt(lngPadCount))) & strHeader & """Addendum Modification Coefficient""" & vbNewLine
        End If
        If (Backlash) Then
            strAnnotation = strAnnotation & CadCase(("Backlash:").PadRight(CInt(lngPadCount))) & strHeader & """Backlash""" & vbNewLine
        End If
        If (K_Factor) Then
            ' "K Factor:" is 9 characters and receives 28 spaces of padding.
            strAnnotation = strAnnotation & CadCase(("K Factor:").PadRight(CInt(lngPadCount))) & strHeader & """K Factor""" & vbNewLine
        End If
        If (Tooth_Thickness) Then
            ' Tooth Thickness follows K Factor in the output, matching their orders 239 and 237.
            strAnnotation = strAnnotation & CadCase(("Tooth Thickness:").PadRight(CInt(lngPadCount))) & strHeader & """Tooth Thickness""" & vbNewLine
        End If
        ' This one toggle emits three lines: crowning type, drop and radius.
        If (Lead_Crowning) Then
            strAnnotation = strAnnotation & CadCase(("Lead Crowning Type:").PadRight(CInt(lngPadCount))) & strHeader & """Lead Crowning Type""" & vbNewLine
            strAnnotation = strAnnotation & CadCase(("Lead Crowning Drop:").PadRight(CInt(lngPadCount))) & strHeader & """Lead Crowning Drop""" & vbNewLine
            ' "Lead Crowning Radius:" is 21 characters and is padded with 16 spaces. All three
            ' crowning lines depend on the same flag, so they cannot be chosen separately.
            strAnnotation = strAnnotation & CadCase(("Lead Crowning Radius:").PadRight(CInt(lngPadCount))) & strHeader & """Lead Crowning Radius""" & vbNewLine
        End If

        ' When enabled, the quality class is always the last line.
        If (AGMA_Class) Then
            ' "AGMA Quality Class:" is 19 characters and is padded with 18 spaces.
            strAnnotation = strAnnotation & CadCase(("AGMA Quality Class:").PadRight(CInt(lngPadCount))) & strHeader & """AGMA Quality Class""" & vbNewLine
        End If


        ' Every emitted line, including the last one, ends with vbNewLine.
        Return strAnnotation
    End Function

End Class
