' Holds a set of on/off switches, edited in a property grid, that choose which external-spline
' items go into a CAD annotation, and turns the enabled ones into text. Each public Boolean
' property reads and writes one private field. The Category, PropertyOrder and Description
' attributes only shape how the grid shows these properties. PropertySorter is the type converter
' the grid consults for them. CreateAnnotationStringEXT reads the properties in its own fixed
' sequence and appends one or more lines for each enabled switch, so the grid order and the output
' order do not depend on each other. The caller supplies the header text placed between each
' padded label and its quoted item name.
Imports System.ComponentModel
Imports NorlaTo.OrderedPropertyGrid

''' <summary>
''' Runtime serialization stores the private fields, so these flag values are what a serialized
''' instance carries.
''' </summary>
<Serializable()>
<TypeConverter(GetType(PropertySorter))>
Public Class AnnotationSplineExternal
    Private m_blnDiameterForm As Boolean = True
    Private m_blnDiameterMinor As Boolean = True
    Private m_blnToothThicknessEffectiveMinimum As Boolean = True
    Private m_blnToothThicknessEffectiveMaximum As Boolean = True
    Private m_blnToothThicknessActualMinimum As Boolean = True
    Private m_blnToothThicknessActualMaximum As Boolean = True
    Private m_blnQualityClass As Boolean = True

    ''' <summary>
    ''' Backs the Standard property, whatever its name says. Each field initializer here is the
    ''' default a new instance emits, and this one starts True.
    ''' </summary>
    Private m_blnTypeofFit As Boolean = True
    ''' <summary>
    ''' Each category name starts with a letter (a, c, e, g, h, j), so the grid's alphabetical
    ''' category sort shows the groups in that sequence. The letters never reach the annotation
    ''' text.
    ''' </summary>
    <Category("a Standard")>
    <PropertyOrder(400)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Standard() As Boolean
        Get
            Return m_blnTypeofFit
        End Get
        Set(value As Boolean)
            m_blnTypeofFit = value
        End Set
    End Property


    ''' <summary>
    ''' Starts False, so a new instance leaves out the Manufacturing Method line until this switch
    ''' is turned on.
    ''' </summary>
    Private m_blnDelta As Boolean = False
    <Category("a Standard")>
    <PropertyOrder(402)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Manufacturing_Method_DIN() As Boolean
        Get
            Return m_blnDelta
        End Get
        Set(value As Boolean)
            m_blnDelta = value
        End Set
    End Property


    Private m_blnPitchDiametral As Boolean = True
    <Category("c Pitch")>
    <PropertyOrder(410)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diametral() As Boolean
        Get
            Return m_blnPitchDiametral
        End Get
        Set(value As Boolean)
            m_blnPitchDiametral = value
        End Set
    End Property

    ''' <summary>
    ''' Backs Pitch_Circular. Its PropertyOrder of 413 is above Module_'s 412, so the grid lists
    ''' Module_ first, yet CreateAnnotationStringEXT writes the Pitch Circular line before the
    ''' Module line.
    ''' </summary>
    Private m_blnAlpha As Boolean = True
    <Category("c Pitch")>
    <PropertyOrder(413)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Circular() As Boolean
        Get
            Return m_blnAlpha
        End Get
        Set(value As Boolean)
            m_blnAlpha = value
        End Set
    End Property

    ''' <summary>
    ''' Module is a Visual Basic keyword, so the trailing underscore lets it serve as a property
    ''' name; the grid shows the name with the underscore.
    ''' </summary>
    Private m_blnGamma As Boolean = True
    <Category("c Pitch")>
    <PropertyOrder(412)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Module_() As Boolean
        Get
            Return m_blnGamma
        End Get
        Set(value As Boolean)
            m_blnGamma = value
        End Set
    End Property


    Private m_blnNumberofTeeth As Boolean = True
    <Category("e Spline Geometry Data")>
    <PropertyOrder(420)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Teeth() As Boolean
        Get
            Return m_blnNumberofTeeth
        End Get
        Set(value As Boolean)
            m_blnNumberofTeeth = value
        End Set
    End Property

    Private m_blnPressureAngle As Boolean = True
    <Category("e Spline Geometry Data")>
    <PropertyOrder(421)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pressure_Angle() As Boolean
        Get
            Return m_blnPressureAngle
        End Get
        Set(value As Boolean)
            m_blnPressureAngle = value
        End Set
    End Property

    Private m_blnDiameterPitchRef As Boolean = True
    <Category("e Spline Geometry Data")>
    <PropertyOrder(423)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Diameter_Pitch() As Boolean
        Get
            Return m_blnDiameterPitchRef
        End Get
        Set(value As Boolean)
            m_blnDiameterPitchRef = value
        End Set
    End Property

    ''' <summary>
    ''' Diameter_Base has order 430 and Major_Minor_Diameters has 425, so the grid shows the
    ''' major/minor switch first, while the output writes the base diameter lines first.
    ''' </summary>
    Private m_blnDiameterBaseRef As Boolean = True
    <Category("e Spline Geometry Data")>
    <PropertyOrder(430)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Diameter_Base() As Boolean
        Get
            Return m_blnDiameterBaseRef
        End Get
        Set(value As Boolean)
            m_blnDiameterBaseRef = value
        End Set
    End Property

    ''' <summary>
    ''' This one switch controls all four major and minor diameter lines, maximum and minimum.
    ''' </summary>
    Private m_blnDiameterMajorMaximum As Boolean = True
    <Category("e Spline Geometry Data")>
    <PropertyOrder(425)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Major_Minor_Diameters() As Boolean
        Get
            Return m_blnDiameterMajorMaximum
        End Get
        Set(value As Boolean)
            m_blnDiameterMajorMaximum = value
        End Set
    End Property

    ''' <summary>
    ''' In the grid, Tooth_Thickness (449) comes after Fillet_Radius_Minimum (444). In the output,
    ''' the fillet line comes last of the three and follows the inspection lines.
    ''' </summary>
    Private m_blnBeta As Boolean = True
    <Category("g Tooth Form")>
    <PropertyOrder(449)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Tooth_Thickness() As Boolean
        Get
            Return m_blnBeta
        End Get
        Set(value As Boolean)
            m_blnBeta = value
        End Set
    End Property


    ''' <summary>
    ''' Backs Measurement_Over_Pins, which adds the pin diameter line plus three over-pins lines.
    ''' </summary>
    Private m_blnMeasurementOverPinsMinimum As Boolean = True
    <Category("h Inspection")>
    <PropertyOrder(461)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Measurement_Over_Pins() As Boolean
        Get
            Return m_blnMeasurementOverPinsMinimum
        End Get
        Set(value As Boolean)
            m_blnMeasurementOverPinsMinimum = value
        End Set
    End Property

    Private m_blnMeasurementOverPinsReference As Boolean = True
    <Category("h Inspection")>
    <PropertyOrder(465)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Chordal_Measurement() As Boolean
        Get
            Return m_blnMeasurementOverPinsReference
        End Get
        Set(value As Boolean)
            m_blnMeasurementOverPinsReference = value
        End Set
    End Property

    Private m_blnFilletRadiusMinimum As Boolean = True
    <Category("g Tooth Form")>
    <PropertyOrder(444)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Fillet_Radius_Minimum() As Boolean
        Get
            Return m_blnFilletRadiusMinimum
        End Get
        Set(value As Boolean)
            m_blnFilletRadiusMinimum = value
        End Set
    End Property


    ''' <summary>
    ''' The three tolerance switches (AGMA, DIN, JIS) start False and are separate from each other.
    ''' If several are on, each enabled block is appended, in AGMA, DIN, JIS order.
    ''' </summary>
    Private m_blnEpsilon As Boolean = False
    <Category("j Tolerances")>
    <PropertyOrder(470)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property AGMA_Standard() As Boolean
        Get
            Return m_blnEpsilon
        End Get
        Set(value As Boolean)
            m_blnEpsilon = value
        End Set
    End Property

    Private m_blnZeta As Boolean = False
    <Category("j Tolerances")>
    <PropertyOrder(471)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property DIN_Standard() As Boolean
        Get
            Return m_blnZeta
        End Get
        Set(value As Boolean)
            m_blnZeta = value
        End Set
    End Property

    Private m_blnEta As Boolean = False
    <Category("j Tolerances")>
    <PropertyOrder(472)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property JIS_Standard() As Boolean
        Get
            Return m_blnEta
        End Get
        Set(value As Boolean)
            m_blnEta = value
        End Set
    End Property

    Private m_blnTheta As Boolean = True

    ''' <summary>
    ''' Builds the annotation by checking each switch in a fixed order and appending its lines. The
    ''' order of the If blocks, not PropertyOrder, decides the line order. With the defaults of a
    ''' new instance, 13 switches are on and produce 2+2+1+1+1+1+1+2+4+5+4+2+1 = 27 lines; the
    ''' Manufacturing Method and the three tolerance blocks are absent. If every switch is False,
    ''' the result is an empty string.
    ''' </summary>
    Public Function CreateAnnotationStringEXT(strHeader As String) As String
        ' Grown by repeated concatenation. Each appended line ends in vbCrLf, so the result ends
        ' with a line break whenever at least one switch is on.
        Dim strNewText As String = ""

        Dim strBlank As String = ""

        'Basic Dimensions
        Dim intWidth As Int16 = 37 'AAA!!! Required for External, Internal and AnnotationSettings

        If Standard Then
            ' Every output line has the same shape: CadCase applied to the padded label only, then
            ' strHeader, then the item name in double quotes (each tripled quote in the literal
            ' gives one quote character), then CRLF. The header and the quoted name do not pass
            ' through CadCase.
            strNewText = strNewText & Default1.CadCase("Standard:".PadRight(intWidth)) & strHeader & """Standard""" & vbCrLf                  '400
            strNewText = strNewText & Default1.CadCase("Root and Fit:".PadRight(intWidth)) & strHeader & """Root and Fit""" & vbCrLf            '401
        End If
        ' Single-line form of the same pattern, giving one line when the switch is on.
        If Manufacturing_Method_DIN Then strNewText = strNewText & Default1.CadCase("Manufacturing Method:".PadRight(intWidth)) & strHeader & """Manufacturing Method""" & vbCrLf


        'Pitch
        If Pitch_Diametral Then
            ' Pitch_Diametral gives two lines: the plain diametral pitch and the stub diametral
            ' pitch.
            strNewText = strNewText & Default1.CadCase("Diametral Pitch:".PadRight(intWidth)) & strHeader & """Diametral Pitch""" & vbCrLf '420
            strNewText = strNewText & Default1.CadCase("Diametral Pitch Stub:".PadRight(intWidth)) & strHeader & """Diametral Pitch Stub""" & vbCrLf   '422
        End If

        If Pitch_Circular Then
            strNewText = strNewText & Default1.CadCase("Pitch Circular:".PadRight(intWidth)) & strHeader & """Pitch Circular""" & vbCrLf     '410
        End If


        If Module_ Then
            ' Written after Pitch Circular because of the block order, even though the grid shows
            ' Module_ before Pitch_Circular.
            strNewText = strNewText & Default1.CadCase("Module:".PadRight(intWidth)) & strHeader & """Module""" & vbCrLf                    '411
        End If

        ' Basic Dimensions-------------------------------------------------------------------------
        '   measured variables

        If Number_of_Teeth Then
            strNewText = strNewText & Default1.CadCase("Number of Teeth:".PadRight(intWidth)) & strHeader & """Number of Teeth""" & vbCrLf     '460
        End If

        If Pressure_Angle Then
            strNewText = strNewText & Default1.CadCase("Pressure Angle:".PadRight(intWidth)) & strHeader & """Pressure Angle""" & vbCrLf      '450
        End If

        If Diameter_Pitch Then
            ' The label reads "Pitch Diameter" while the property is Diameter_Pitch. The grid name
            ' and the printed text are set separately.
            strNewText = strNewText & Default1.CadCase("Pitch Diameter:".PadRight(intWidth)) & strHeader & """Pitch Diameter""" & vbCrLf      '455
        End If


        If Diameter_Base Then
            ' Diameter_Base also brings the true involute form diameter line, so this switch gives
            ' two lines.
            strNewText = strNewText & Default1.CadCase("Base Diameter:".PadRight(intWidth)) & strHeader & """Base Diameter""" & vbCrLf        '475
            strNewText = strNewText & Default1.CadCase("Diameter True Involute Form:".PadRight(intWidth)) & strHeader & """Diameter True Involute Form""" & vbCrLf '481
        End If

        If Major_Minor_Diameters Then
            ' The order is major maximum, major minimum, minor maximum, minor minimum. Adding a
            ' line here adds it for every caller that has this switch on.
            strNewText = strNewText & Default1.CadCase("Diameter Major Maximum:".PadRight(intWidth)) & strHeader & """Diameter Major Maximum""" & vbCrLf '520
            strNewText = strNewText & Default1.CadCase("Diameter Major Minimum:".PadRight(intWidth)) & strHeader & """Diameter Major Minimum""" & vbCrLf '530
            strNewText = strNewText & Default1.CadCase("Diameter Minor Maximum:".PadRight(intWidth)) & strHeader & """Diameter Minor Maximum""" & vbCrLf '525
            strNewText = strNewText & Default1.CadCase("Diameter Minor Minimum:".PadRight(intWidth)) & strHeader & """Diameter Minor Minimum""" & vbCrLf '535
        End If

        ' Basic Dimensions-------------------------------------------------------------------------
        '   measured variables


        '   calculated variables
        If Tooth_Thickness Then
            ' Five lines: actual minimum and maximum first, then effective minimum and maximum,
            ' then basic.
            strNewText = strNewText & Default1.CadCase("Tooth Thickness Actual Minimum:".PadRight(intWidth)) & strHeader & """Tooth Thickness Actual Minimum""" & vbCrLf '560
            strNewText = strNewText & Default1.CadCase("Tooth Thickness Actual Maximum:".PadRight(intWidth)) & strHeader & """Tooth Thickness Actual Maximum""" & vbCrLf  '565
            strNewText = strNewText & Default1.CadCase("Tooth Thickness Effective Minimum:".PadRight(intWidth)) & strHeader & """Tooth Thickness Effective Minimum""" & vbCrLf  '561
            strNewText = strNewText & Default1.CadCase("Tooth Thickness Effective Maximum:".PadRight(intWidth)) & strHeader & """Tooth Thickness Effective Maximum""" & vbCrLf '566
            strNewText = strNewText & Default1.CadCase("Tooth Thickness Basic:".PadRight(intWidth)) & strHeader & """Tooth Thickness Basic""" & vbCrLf        '481
        End If

        '   measured variables

        If Measurement_Over_Pins Then
            ' The pin diameter line comes first, followed by three over-pins measurement lines.
            strNewText = strNewText & Default1.CadCase("Pin Diameter:".PadRight(intWidth)) & strHeader & """Pin Diameter""" & vbCrLf '588
            strNewText = strNewText & Default1.CadCase("Measurement Over Pins Act Max:".PadRight(intWidth)) & strHeader & """Measurement Over Pins Act Max""" & vbCrLf        '590
            strNewText = strNewText & Default1.CadCase("Measurement Over Pins Act Min:".PadRight(intWidth)) & strHeader & """Measurement Over Pins Act Min""" & vbCrLf        '595
            strNewText = strNewText & Default1.CadCase("Measurement Over Pins Eff Max:".PadRight(intWidth)) & strHeader & """Measurement Over Pins Eff Max""" & vbCrLf        '591
        End If

        If Chordal_Measurement Then
            strNewText = strNewText & Default1.CadCase("Chordal Measurement:".PadRight(intWidth)) & strHeader & """Chordal Measurement""" & vbCrLf '596
            ' "Chordal Measurement Teeth to Gage Over:" is 39 characters, longer than intWidth.
            ' PadRight returns it unchanged, so strHeader follows it with no padding and sits two
            ' columns further right than on the other lines.
            strNewText = strNewText & Default1.CadCase("Chordal Measurement Teeth to Gage Over:".PadRight(intWidth)) & strHeader & """Chordal Measurement Teeth to Gage Over""" & vbCrLf  '597
        End If

        ' Written after the inspection lines, even though the grid places this switch in the Tooth
        ' Form group.
        If Fillet_Radius_Minimum Then strNewText = strNewText & Default1.CadCase("Fillet Radius Minimum:".PadRight(intWidth)) & strHeader & """Fillet Radius Minimum""" & vbCrLf '690

        If AGMA_Standard Then
            ' The AGMA block gives three lines: tolerance class, fit class and form clearance.
            strNewText = strNewText & Default1.CadCase("Tolerance Class:".PadRight(intWidth)) & strHeader & """Tolerance Class""" & vbCrLf     '540
            strNewText = strNewText & Default1.CadCase("Spline Fit Class:".PadRight(intWidth)) & strHeader & """Spline Fit Class""" & vbCrLf        '545
            strNewText = strNewText & Default1.CadCase("Form Clearance:".PadRight(intWidth)) & strHeader & """Form Clearance""" & vbCrLf        '550
        End If
        If DIN_Standard Then
            ' The DIN block gives six lines. Short labels are still padded: "As:" is 3 characters
            ' plus 34 spaces.
            strNewText = strNewText & Default1.CadCase("Tolerance Grade:".PadRight(intWidth)) & strHeader & """Tolerance Grade""" & vbCrLf     '560
            strNewText = strNewText & Default1.CadCase("Deviation:".PadRight(intWidth)) & strHeader & """Deviation""" & vbCrLf     '560
            strNewText = strNewText & Default1.CadCase("As:".PadRight(intWidth)) & strHeader & """As""" & vbCrLf     '560
            strNewText = strNewText & Default1.CadCase("Tact:".PadRight(intWidth)) & strHeader & """Tact""" & vbCrLf     '560
            strNewText = strNewText & Default1.CadCase("Teff:".PadRight(intWidth)) & strHeader & """Teff""" & vbCrLf     '560
            strNewText = strNewText & Default1.CadCase("TG:".PadRight(intWidth)) & strHeader & """TG""" & vbCrLf     '560
        End If

        If JIS_Standard Then
            ' The JIS labels end in "JIS", so when both AGMA and JIS are on, their class lines
            ' stay distinguishable.
            strNewText = strNewText & Default1.CadCase("Tolerance Class JIS:".PadRight(intWidth)) & strHeader & """Tolerance Class JIS""" & vbCrLf     '540
            strNewText = strNewText & Default1.CadCase("Spline Fit Class JIS:".PadRight(intWidth)) & strHeader & """Spline Fit Class JIS""" & vbCrLf        '545

        End If

        ' When the caller passes Nothing as strHeader, the & operator treats it as an empty
        ' string, so each line goes straight from the padded label to the quoted name.
        Return strNewText
    End Function

End Class
