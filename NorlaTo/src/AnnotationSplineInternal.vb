' Holds Boolean switches, edited in a property grid, that choose which spline data items go into a
' CAD annotation, and turns them into text. Each public property reads and writes one private
' field. CreateAnnotationStringINT reads only those properties and appends a fixed group of one to
' six lines for each switch that is on. The output order is fixed inside that function and does
' not follow the PropertyOrder numbers, so reordering the grid leaves the text unchanged. No state
' is kept between calls, so the function can be called again after any switch changes.
Imports System.ComponentModel

''' <summary>
''' Binary serialization stores the private fields by name, not the properties, so renaming a field
''' changes the serialized shape even if the property names stay the same.
''' </summary>
<Serializable()>
<TypeConverter(GetType(OrderedPropertyGrid.PropertySorter))>
Public Class AnnotationSplineInternal

    ''' <summary>
    ''' Field names do not always match the properties that expose them; for example m_blnTypeofFit
    ''' backs Standard. Check the getter before changing a field. Every field here starts True
    ''' except m_blnDelta through m_blnEta.
    ''' </summary>
    Private m_blnTypeofFit As Boolean = True
    Private m_blnNumberofTeeth As Boolean = True
    Private m_blnPressureAngle As Boolean = True
    Private m_blnDiameterBaseRef As Boolean = True
    Private m_blnDiameterMajorMaximum As Boolean = True
    Private m_blnDiameterForm As Boolean = True
    Private m_blnDiameterMinor As Boolean = True
    Private m_blnSpaceWidthEffectiveMinimum As Boolean = True
    Private m_blnSpaceWidthEffectiveMaximum As Boolean = True
    Private m_blnMeasurementBetweenPinsMinimum As Boolean = True
    Private m_blnMeasurementBetweenPinsReference As Boolean = True
    Private m_blnSpaceWidthActualMinimum As Boolean = True
    Private m_blnSpaceWidthActualMaximum As Boolean = True
    Private m_blnDiameterPitchRef As Boolean = True
    Private m_blnPitchDiametral As Boolean = True
    Private m_blnFilletRadiusMinimum As Boolean = True
    Private m_blnQualityClass As Boolean = True

    ''' <summary>
    ''' The Greek-letter fields back Pitch_Circular (Alpha), Tooth_Thickness (Beta), Module_
    ''' (Gamma), Manufacturing_Method_DIN (Delta), AGMA_Standard (Epsilon), DIN_Standard (Zeta) and
    ''' JIS_Standard (Eta). Delta through Eta start False, so the manufacturing method line and all
    ''' three tolerance groups are off until set.
    ''' </summary>
    Private m_blnAlpha As Boolean = True
    Private m_blnBeta As Boolean = True
    Private m_blnGamma As Boolean = True
    Private m_blnDelta As Boolean = False
    Private m_blnEpsilon As Boolean = False
    Private m_blnZeta As Boolean = False
    Private m_blnEta As Boolean = False
    Private m_blnTheta As Boolean = True

    ''' <summary>
    ''' A PropertyGrid sorts categories by name, so the leading letter ("a", "c", "e", "g", "h",
    ''' "j") fixes the order of the category headings.
    ''' </summary>
    <Category("a Standard")>
    <OrderedPropertyGrid.PropertyOrder(400)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Standard() As Boolean
        Get
            ' Backed by m_blnTypeofFit; when true, the function emits both the Standard and the
            ' Root and Fit lines.
            Return m_blnTypeofFit
        End Get
        Set(ByVal value As Boolean)
            m_blnTypeofFit = value
        End Set
    End Property

    <Category("a Standard")>
    <OrderedPropertyGrid.PropertyOrder(402)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Manufacturing_Method_DIN() As Boolean
        Get
            ' Backed by m_blnDelta, which starts False, so the Manufacturing Method line is left
            ' out by default.
            Return m_blnDelta
        End Get
        Set(ByVal value As Boolean)
            m_blnDelta = value
        End Set
    End Property

    <Category("c Pitch")>
    <OrderedPropertyGrid.PropertyOrder(410)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diametral() As Boolean
        Get
            Return m_blnPitchDiametral
        End Get
        Set(ByVal value As Boolean)
            m_blnPitchDiametral = value
        End Set
    End Property

    <Category("c Pitch")>
    <OrderedPropertyGrid.PropertyOrder(412)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Module_() As Boolean
        Get
            ' Backed by m_blnGamma; the trailing underscore in Module_ keeps the property name
            ' clear of the Module keyword.
            Return m_blnGamma
        End Get
        Set(ByVal value As Boolean)
            m_blnGamma = value
        End Set
    End Property

    <Category("c Pitch")>
    <OrderedPropertyGrid.PropertyOrder(413)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Circular() As Boolean
        Get
            ' Backed by m_blnAlpha; it controls only the Pitch Circular line, separately from
            ' Pitch_Diametral.
            Return m_blnAlpha
        End Get
        Set(ByVal value As Boolean)
            m_blnAlpha = value
        End Set
    End Property

    <Category("e Spline Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(420)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Teeth() As Boolean
        Get
            Return m_blnNumberofTeeth
        End Get
        Set(ByVal value As Boolean)
            m_blnNumberofTeeth = value
        End Set
    End Property

    <Category("e Spline Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(421)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pressure_Angle() As Boolean
        Get
            Return m_blnPressureAngle
        End Get
        Set(ByVal value As Boolean)
            m_blnPressureAngle = value
        End Set
    End Property

    <Category("e Spline Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(423)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Diameter_Pitch() As Boolean
        Get
            Return m_blnDiameterPitchRef
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterPitchRef = value
        End Set
    End Property

    <Category("e Spline Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(425)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Major_Minor_Diameters() As Boolean
        Get
            ' Backed by m_blnDiameterMajorMaximum, but this one switch controls all four major and
            ' minor diameter limit lines.
            Return m_blnDiameterMajorMaximum
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterMajorMaximum = value
        End Set
    End Property

    <Category("e Spline Geometry Data")>
    <OrderedPropertyGrid.PropertyOrder(430)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Diameter_Base() As Boolean
        Get
            Return m_blnDiameterBaseRef
        End Get
        Set(ByVal value As Boolean)
            m_blnDiameterBaseRef = value
        End Set
    End Property

    <Category("g Tooth Form")>
    <OrderedPropertyGrid.PropertyOrder(444)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Fillet_Radius_Minimum() As Boolean
        Get
            Return m_blnFilletRadiusMinimum
        End Get
        Set(ByVal value As Boolean)
            m_blnFilletRadiusMinimum = value
        End Set
    End Property

    <Category("g Tooth Form")>
    <OrderedPropertyGrid.PropertyOrder(449)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Tooth_Thickness() As Boolean
        Get
            ' Backed by m_blnBeta; when true, the function emits the five Space Width lines rather
            ' than any line labelled as tooth thickness.
            Return m_blnBeta
        End Get
        Set(ByVal value As Boolean)
            m_blnBeta = value
        End Set
    End Property

    <Category("h Inspection")>
    <OrderedPropertyGrid.PropertyOrder(461)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Measurement_Between_Pins() As Boolean
        Get
            ' Backed by m_blnMeasurementBetweenPinsMinimum; it controls the pin diameter line and
            ' the three pin measurement lines together.
            Return m_blnMeasurementBetweenPinsMinimum
        End Get
        Set(ByVal value As Boolean)
            m_blnMeasurementBetweenPinsMinimum = value
        End Set
    End Property

    <Category("h Inspection")>
    <OrderedPropertyGrid.PropertyOrder(465)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Chordal_Measurement() As Boolean
        Get
            ' Backed by m_blnMeasurementBetweenPinsReference despite its chordal name, and it
            ' controls both chordal lines.
            Return m_blnMeasurementBetweenPinsReference
        End Get
        Set(ByVal value As Boolean)
            m_blnMeasurementBetweenPinsReference = value
        End Set
    End Property

    <Category("j Tolerances")>
    <OrderedPropertyGrid.PropertyOrder(470)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property AGMA_Standard() As Boolean
        Get
            ' Backed by m_blnEpsilon, which starts False, like the DIN and JIS switches below.
            Return m_blnEpsilon
        End Get
        Set(ByVal value As Boolean)
            m_blnEpsilon = value
        End Set
    End Property

    <Category("j Tolerances")>
    <OrderedPropertyGrid.PropertyOrder(471)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property DIN_Standard() As Boolean
        Get
            Return m_blnZeta
        End Get
        Set(ByVal value As Boolean)
            m_blnZeta = value
        End Set
    End Property

    <Category("j Tolerances")>
    <OrderedPropertyGrid.PropertyOrder(472)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property JIS_Standard() As Boolean
        Get
            Return m_blnEta
        End Get
        Set(ByVal value As Boolean)
            m_blnEta = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the annotation text by checking each switch in a fixed order. For each switch that is
    ''' on, it appends lines made of the padded label passed through CadCase, then strHeader
    ''' inserted verbatim, then the quoted item name, then CRLF. With every switch off it returns
    ''' "". Otherwise the result always ends with CRLF. For example, with only Module_ on and
    ''' strHeader "X", the result is CadCase of "Module:" padded to 37 characters, then X"Module",
    ''' then CRLF.
    ''' </summary>
    Public Function CreateAnnotationStringINT(ByVal strHeader As String) As String
        Dim strAnnotations As String = ""
        Dim strLookUp As String = ""
        ' Width of the label column. "Module:" is 7 characters, so PadRight adds 30 spaces.
        ' "Chordal Measurement Teeth to Gage Over:" is 39 characters, so it is returned unpadded
        ' and runs straight into strHeader.
        Dim intSpacingLeft As Int16 = 37

        ' The Standard switch covers two items, so turning it off drops both lines.
        If Standard Then
            strAnnotations &= CadCase("Standard:".PadRight(intSpacingLeft)) & strHeader & """Standard""" & vbCrLf
            strAnnotations &= CadCase("Root and Fit:".PadRight(intSpacingLeft)) & strHeader & """Root and Fit""" & vbCrLf
        End If

        If Manufacturing_Method_DIN Then strAnnotations &= CadCase("Manufacturing Method:".PadRight(intSpacingLeft)) & strHeader & """Manufacturing Method""" & vbCrLf

        ' Pitch_Diametral emits the stub diametral pitch line as well as the plain one.
        If Pitch_Diametral Then
            strAnnotations &= CadCase("Diametral Pitch:".PadRight(intSpacingLeft)) & strHeader & """Diametral Pitch""" & vbCrLf
            strAnnotations &= CadCase("Diametral Pitch Stub:".PadRight(intSpacingLeft)) & strHeader & """Diametral Pitch Stub""" & vbCrLf
        End If

        ' These five switches each emit exactly one line, in this order, whatever their
        ' PropertyOrder values in the grid.
        If Pitch_Circular Then strAnnotations &= CadCase("Pitch Circular:".PadRight(intSpacingLeft)) & strHeader & """Pitch Circular""" & vbCrLf
        If Module_ Then strAnnotations &= CadCase("Module:".PadRight(intSpacingLeft)) & strHeader & """Module""" & vbCrLf
        If Number_of_Teeth Then strAnnotations &= CadCase("Number of Teeth:".PadRight(intSpacingLeft)) & strHeader & """Number of Teeth""" & vbCrLf
        If Pressure_Angle Then strAnnotations &= CadCase("Pressure Angle:".PadRight(intSpacingLeft)) & strHeader & """Pressure Angle""" & vbCrLf
        If Diameter_Pitch Then strAnnotations &= CadCase("Pitch Diameter:".PadRight(intSpacingLeft)) & strHeader & """Pitch Diameter""" & vbCrLf

        ' Diameter_Base also emits the true involute form diameter line.
        If Diameter_Base Then
            strAnnotations &= CadCase("Base Diameter:".PadRight(intSpacingLeft)) & strHeader & """Base Diameter""" & vbCrLf
            strAnnotations &= CadCase("Diameter True Involute Form:".PadRight(intSpacingLeft)) & strHeader & """Diameter True Involute Form""" & vbCrLf
        End If

        ' All four major and minor limit lines appear together; none can be turned on alone.
        If Major_Minor_Diameters Then
            strAnnotations &= CadCase("Diameter Major Maximum:".PadRight(intSpacingLeft)) & strHeader & """Diameter Major Maximum""" & vbCrLf
            strAnnotations &= CadCase("Diameter Major Minimum:".PadRight(intSpacingLeft)) & strHeader & """Diameter Major Minimum""" & vbCrLf
            strAnnotations &= CadCase("Diameter Minor Maximum:".PadRight(intSpacingLeft)) & strHeader & """Diameter Minor Maximum""" & vbCrLf
            strAnnotations &= CadCase("Diameter Minor Minimum:".PadRight(intSpacingLeft)) & strHeader & """Diameter Minor Minimum""" & vbCrLf
        End If

        ' The five space width lines, actual and effective limits plus basic, all depend on
        ' Tooth_Thickness.
        If Tooth_Thickness Then
            strAnnotations &= CadCase("Space Width Actual Minimum:".PadRight(intSpacingLeft)) & strHeader & """Space Width Actual Minimum""" & vbCrLf
            strAnnotations &= CadCase("Space Width Actual Maximum:".PadRight(intSpacingLeft)) & strHeader & """Space Width Actual Maximum""" & vbCrLf
            strAnnotations &= CadCase("Space Width Effective Minimum:".PadRight(intSpacingLeft)) & strHeader & """Space Width Effective Minimum""" & vbCrLf
            strAnnotations &= CadCase("Space Width Effective Maximum:".PadRight(intSpacingLeft)) & strHeader & """Space Width Effective Maximum""" & vbCrLf
            strAnnotations &= CadCase("Space Width Basic:".PadRight(intSpacingLeft)) & strHeader & """Space Width Basic""" & vbCrLf
        End If

        ' The pin diameter line comes before the three measurement limits.
        If Measurement_Between_Pins Then
            strAnnotations &= CadCase("Pin Diameter:".PadRight(intSpacingLeft)) & strHeader & """Pin Diameter""" & vbCrLf
            strAnnotations &= CadCase("Measurement Between Pins Act Max:".PadRight(intSpacingLeft)) & strHeader & """Measurement Between Pins Act Max""" & vbCrLf
            strAnnotations &= CadCase("Measurement Between Pins Act Min:".PadRight(intSpacingLeft)) & strHeader & """Measurement Between Pins Act Min""" & vbCrLf
            strAnnotations &= CadCase("Measurement Between Pins Eff Max:".PadRight(intSpacingLeft)) & strHeader & """Measurement Between Pins Eff Max""" & vbCrLf
        End If

        ' The second chordal line's label is longer than the 37-character column, so it gets no
        ' padding.
        If Chordal_Measurement Then
            strAnnotations &= CadCase("Chordal Measurement:".PadRight(intSpacingLeft)) & strHeader & """Chordal Measurement""" & vbCrLf
            strAnnotations &= CadCase("Chordal Measurement Teeth to Gage Over:".PadRight(intSpacingLeft)) & strHeader & """Chordal Measurement Teeth to Gage Over""" & vbCrLf
        End If

        ' Emitted after the inspection lines even though its grid order (444) comes before theirs
        ' (461 and 465).
        If Fillet_Radius_Minimum Then strAnnotations &= CadCase("Fillet Radius Minimum:".PadRight(intSpacingLeft)) & strHeader & """Fillet Radius Minimum""" & vbCrLf

        ' The three tolerance groups are independent, so turning on several emits each group in
        ' AGMA, DIN, JIS order.
        If AGMA_Standard Then
            strAnnotations &= CadCase("Tolerance Class:".PadRight(intSpacingLeft)) & strHeader & """Tolerance Class""" & vbCrLf
            strAnnotations &= CadCase("Spline Fit Class:".PadRight(intSpacingLeft)) & strHeader & """Spline Fit Class""" & vbCrLf
            strAnnotations &= CadCase("Form Clearance:".PadRight(intSpacingLeft)) & strHeader & """Form Clearance""" & vbCrLf

        End If

        ' The DIN group is the largest, with six lines, the last four using short labels.
        If DIN_Standard Then
            strAnnotations &= CadCase("Tolerance Grade:".PadRight(intSpacingLeft)) & strHeader & """Tolerance Grade""" & vbCrLf
            strAnnotations &= CadCase("Deviation:".PadRight(intSpacingLeft)) & strHeader & """Deviation""" & vbCrLf
            strAnnotations &= CadCase("As:".PadRight(intSpacingLeft)) & strHeader & """As""" & vbCrLf
            strAnnotations &= CadCase("Tact:".PadRight(intSpacingLeft)) & strHeader & """Tact""" & vbCrLf
            strAnnotations &= CadCase("Teff:".PadRight(intSpacingLeft)) & strHeader & """Teff""" & vbCrLf
            strAnnotations &= CadCase("TG:".PadRight(intSpacingLeft)) & strHeader & """TG""" & vbCrLf
        End If


        ' The JIS labels carry a "JIS" suffix, so their lines stay distinct from the AGMA
        ' tolerance and fit class lines.
        If JIS_Standard Then
            strAnnotations &= CadCase("Tolerance Class JIS:".PadRight(intSpacingLeft)) & strHeader & """Tolerance Class JIS""" & vbCrLf
            strAnnotations &= CadCase("Spline Fit Class JIS:".PadRight(intSpacingLeft)) & strHeader & """Spline Fit Class JIS""" & vbCrLf
        End If

        ' The string is built by repeated concatenation; with at most 35 lines, the cost of
        ' copying on each append stays small.
        Return strAnnotations


    End Function
End Class
