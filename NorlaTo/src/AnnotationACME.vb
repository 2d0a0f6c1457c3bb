''' <summary>
''' Every selection flag starts True, so a new instance annotates every item. The class is
''' Serializable, so saved selections are restored by field name. Renaming or removing a field
''' changes what saved data it reads back.
''' </summary>
<Serializable()>
Public Class AnnotationACME

    ''' <summary>
    ''' Each field from here through m_blnMinor_Diameter_Max_Int backs the property whose name drops
    ''' the m_bln prefix. They are declared in the same order in which CreateAnnotationString tests
    ''' them. Deserialization does not run these initializers, so a restored instance holds the
    ''' saved values, False ones included.
    ''' </summary>
    Private m_blnACME_Standard As Boolean = True
    Private m_blnCoefficient_Addendum As Boolean = True
    Private m_blnACME_Class As Boolean = True
    Private m_blnHand_Direction As Boolean = True
    Private m_blnPitch As Boolean = True
    ''' <summary>
    ''' This name's words, including the lowercase "of", match the label "Number of Starts:" in the
    ''' output. That label is a literal string in CreateAnnotationString and is not built from this
    ''' name, so renaming the field or property leaves the output text unchanged.
    ''' </summary>
    Private m_blnNumber_of_Starts As Boolean = True
    Private m_blnLength_Screw As Boolean = True
    Private m_blnPitch_Diameter As Boolean = True
    Private m_blnScrew_Outside_Diameter As Boolean = True
    Private m_blnBasic_Thread_Height As Boolean = True
    Private m_blnBasic_Thread_Thickness As Boolean = True
    Private m_blnNut_Inside_Diameter As Boolean = True
    Private m_blnLength_Nut As Boolean = True
    Private m_blnDiameter_Nut_Blank As Boolean = True
    Private m_blnAngle_of_Thread As Boolean = True
    Private m_blnAllowance_on_Pitch_Diameter As Boolean = True
    Private m_blnAllowance_on_Minor_Diameter As Boolean = True
    Private m_blnAllowance_on_Major_Diameter As Boolean = True
    Private m_blnAddendum As Boolean = True
    Private m_blnDedendum As Boolean = True
    Private m_blnBasic_Tooth_Height As Boolean = True
    ''' <summary>
    ''' The external diameter fields run Max then Min, and the internal ones below run Min then Max,
    ''' mirroring the output. The output order comes only from the If statements in
    ''' CreateAnnotationString, so reordering fields here changes nothing in the result.
    ''' </summary>
    Private m_blnMajor_Diameter_Max_Ext As Boolean = True
    Private m_blnMajor_Diameter_Min_Ext As Boolean = True
    Private m_blnPitch_Diameter_Max_Ext As Boolean = True
    Private m_blnPitch_Diameter_Min_Ext As Boolean = True
    Private m_blnMinor_Diameter_Max_Ext As Boolean = True
    Private m_blnMinor_Diameter_Min_Ext As Boolean = True
    Private m_blnMajor_Diameter_Min_Int As Boolean = True
    Private m_blnMajor_Diameter_Max_Int As Boolean = True
    Private m_blnPitch_Diameter_Min_Int As Boolean = True
    Private m_blnPitch_Diameter_Max_Int As Boolean = True
    Private m_blnMinor_Diameter_Min_Int As Boolean = True
    Private m_blnMinor_Diameter_Max_Int As Boolean = True
    Private m_blnAlpha As Boolean = True
    Private m_blnBeta As Boolean = True
    Private m_blnGamma As Boolean = True
    Private m_blnDelta As Boolean = True
    Private m_blnEpsilon As Boolean = True
    Private m_blnZeta As Boolean = True
    Private m_blnEta As Boolean = True
    Private m_blnTheta As Boolean = True

    ''' <summary>
    ''' Each property here is a plain flag with no validation or change notice. The category and
    ''' description group and label it in a PropertyGrid. A change only shows in the output the next
    ''' time CreateAnnotationString runs, because that method reads the flags through these
    ''' properties.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property ACME_Standard() As Boolean
        Get
            ' The getter returns the stored flag as it is. CreateAnnotationString calls it once
            ' per run to decide whether the ACME Standard line, which is the first line of any
            ' result that includes it, is written.
            Return m_blnACME_Standard
        End Get
        Set(ByVal Value As Boolean)
            ' Any Boolean is accepted. Setting False only stops the ACME Standard line from being
            ' added; every other line is built by its own statement, so the others keep their
            ' order and padding.
            m_blnACME_Standard = Value
        End Set
    End Property

    ''' <summary>
    ''' Every property repeats the same category and description text. A PropertyGrid therefore
    ''' shows all items in one group with one shared help sentence, and only the property name tells
    ''' them apart, shown with its underscores since no display name is given.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Coefficient_Addendum() As Boolean
        Get
            Return m_blnCoefficient_Addendum
        End Get
        Set(ByVal Value As Boolean)
            ' Clearing this flag removes only the Coefficient Addendum line. Each remaining line
            ' is still padded on its own to 36 characters before CadCase, exactly as when this
            ' flag is True.
            m_blnCoefficient_Addendum = Value
        End Set
    End Property

    ''' <summary>
    ''' ACME_Class and ACME_Standard are independent flags. Either one's line can appear without the
    ''' other, and when both appear the ACME Standard line comes first.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property ACME_Class() As Boolean
        Get
            Return m_blnACME_Class
        End Get
        Set(ByVal Value As Boolean)
            m_blnACME_Class = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Hand_Direction() As Boolean
        Get
            Return m_blnHand_Direction
        End Get
        Set(ByVal Value As Boolean)
            m_blnHand_Direction = Value
        End Set
    End Property

    ''' <summary>
    ''' This is only a selection flag. The class holds no pitch value, only whether the Pitch line
    ''' is written.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch() As Boolean
        Get
            Return m_blnPitch
        End Get
        Set(ByVal Value As Boolean)
            m_blnPitch = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Starts() As Boolean
        Get
            Return m_blnNumber_of_Starts
        End Get
        Set(ByVal Value As Boolean)
            m_blnNumber_of_Starts = Value
        End Set
    End Property

    ''' <summary>
    ''' Length_Screw and Length_Nut are separate flags, so a caller may annotate the screw length
    ''' without the nut length, or the reverse.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Length_Screw() As Boolean
        Get
            Return m_blnLength_Screw
        End Get
        Set(ByVal Value As Boolean)
            m_blnLength_Screw = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diameter() As Boolean
        Get
            Return m_blnPitch_Diameter
        End Get
        Set(ByVal Value As Boolean)
            m_blnPitch_Diameter = Value
        End Set
    End Property

    ''' <summary>
    ''' Screw_Outside_Diameter does not select any of the Major_Diameter Max or Min items. Each flag
    ''' controls exactly one line, and no flag implies another.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Screw_Outside_Diameter() As Boolean
        Get
            Return m_blnScrew_Outside_Diameter
        End Get
        Set(ByVal Value As Boolean)
            m_blnScrew_Outside_Diameter = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Basic_Thread_Height() As Boolean
        Get
            Return m_blnBasic_Thread_Height
        End Get
        Set(ByVal Value As Boolean)
            m_blnBasic_Thread_Height = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Basic_Thread_Thickness() As Boolean
        Get
            Return m_blnBasic_Thread_Thickness
        End Get
        Set(ByVal Value As Boolean)
            m_blnBasic_Thread_Thickness = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Nut_Inside_Diameter() As Boolean
        Get
            Return m_blnNut_Inside_Diameter
        End Get
        Set(ByVal Value As Boolean)
            m_blnNut_Inside_Diameter = Value
        End Set
    End Property

    ''' <summary>
    ''' Clearing Length_Nut removes its line, and the Diameter Nut Blank line, if selected, then
    ''' directly follows Nut Inside Diameter or whichever earlier line is selected.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Length_Nut() As Boolean
        Get
            Return m_blnLength_Nut
        End Get
        Set(ByVal Value As Boolean)
            m_blnLength_Nut = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Diameter_Nut_Blank() As Boolean
        Get
            Return m_blnDiameter_Nut_Blank
        End Get
        Set(ByVal Value As Boolean)
            m_blnDiameter_Nut_Blank = Value
        End Set
    End Property

    ''' <summary>
    ''' True here writes the label "Angle of Thread:", which is 16 characters and so gets 20 spaces
    ''' of padding.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Angle_of_Thread() As Boolean
        Get
            Return m_blnAngle_of_Thread
        End Get
        Set(ByVal Value As Boolean)
            m_blnAngle_of_Thread = Value
        End Set
    End Property

    ''' <summary>
    ''' This flag is separate from Pitch_Diameter and from the Pitch_Diameter Max and Min flags.
    ''' Selecting one of them does not select the others.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Allowance_on_Pitch_Diameter() As Boolean
        Get
            Return m_blnAllowance_on_Pitch_Diameter
        End Get
        Set(ByVal Value As Boolean)
            m_blnAllowance_on_Pitch_Diameter = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Allowance_on_Minor_Diameter() As Boolean
        Get
            Return m_blnAllowance_on_Minor_Diameter
        End Get
        Set(ByVal Value As Boolean)
            m_blnAllowance_on_Minor_Diameter = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Allowance_on_Major_Diameter() As Boolean
        Get
            Return m_blnAllowance_on_Major_Diameter
        End Get
        Set(ByVal Value As Boolean)
            m_blnAllowance_on_Major_Diameter = Value
        End Set
    End Property

    ''' <summary>
    ''' Addendum and Dedendum are independent of Coefficient_Addendum and Basic_Tooth_Height, so any
    ''' combination of these four lines can be produced.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Addendum() As Boolean
        Get
            Return m_blnAddendum
        End Get
        Set(ByVal Value As Boolean)
            m_blnAddendum = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Dedendum() As Boolean
        Get
            Return m_blnDedendum
        End Get
        Set(ByVal Value As Boolean)
            m_blnDedendum = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Basic_Tooth_Height() As Boolean
        Get
            Return m_blnBasic_Tooth_Height
        End Get
        Set(ByVal Value As Boolean)
            m_blnBasic_Tooth_Height = Value
        End Set
    End Property

    ''' <summary>
    ''' The external and internal diameter flags are all independent. A caller can select, for
    ''' example, a Max value without its matching Min.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Major_Diameter_Max_Ext() As Boolean
        Get
            Return m_blnMajor_Diameter_Max_Ext
        End Get
        Set(ByVal Value As Boolean)
            m_blnMajor_Diameter_Max_Ext = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Major_Diameter_Min_Ext() As Boolean
        Get
            Return m_blnMajor_Diameter_Min_Ext
        End Get
        Set(ByVal Value As Boolean)
            m_blnMajor_Diameter_Min_Ext = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diameter_Max_Ext() As Boolean
        Get
            Return m_blnPitch_Diameter_Max_Ext
        End Get
        Set(ByVal Value As Boolean)
            m_blnPitch_Diameter_Max_Ext = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diameter_Min_Ext() As Boolean
        Get
            Return m_blnPitch_Diameter_Min_Ext
        End Get
        Set(ByVal Value As Boolean)
            m_blnPitch_Diameter_Min_Ext = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Minor_Diameter_Max_Ext() As Boolean
        Get
            Return m_blnMinor_Diameter_Max_Ext
        End Get
        Set(ByVal Value As Boolean)
            m_blnMinor_Diameter_Max_Ext = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Minor_Diameter_Min_Ext() As Boolean
        Get
            Return m_blnMinor_Diameter_Min_Ext
        End Get
        Set(ByVal Value As Boolean)
            m_blnMinor_Diameter_Min_Ext = Value
        End Set
    End Property

    ''' <summary>
    ''' The internal properties are declared Min before Max, the same order in which the method
    ''' writes their lines.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Major_Diameter_Min_Int() As Boolean
        Get
            Return m_blnMajor_Diameter_Min_Int
        End Get
        Set(ByVal Value As Boolean)
            m_blnMajor_Diameter_Min_Int = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Major_Diameter_Max_Int() As Boolean
        Get
            Return m_blnMajor_Diameter_Max_Int
        End Get
        Set(ByVal Value As Boolean)
            m_blnMajor_Diameter_Max_Int = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diameter_Min_Int() As Boolean
        Get
            Return m_blnPitch_Diameter_Min_Int
        End Get
        Set(ByVal Value As Boolean)
            m_blnPitch_Diameter_Min_Int = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diameter_Max_Int() As Boolean
        Get
            Return m_blnPitch_Diameter_Max_Int
        End Get
        Set(ByVal Value As Boolean)
            m_blnPitch_Diameter_Max_Int = Value
        End Set
    End Property

    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Minor_Diameter_Min_Int() As Boolean
        Get
            Return m_blnMinor_Diameter_Min_Int
        End Get
        Set(ByVal Value As Boolean)
            m_blnMinor_Diameter_Min_Int = Value
        End Set
    End Property

    ''' <summary>
    ''' Minor_Diameter_Max_Int is the last flag tested, so when it is True its line ends the result.
    ''' </summary>
    <ComponentModel.Category("Annotation Selector"), ComponentModel.DescriptionAttribute("Sets which items will be used during annotating a CAD document.")>
    Public Property Minor_Diameter_Max_Int() As Boolean
        Get
            Return m_blnMinor_Diameter_Max_Int
        End Get
        Set(ByVal Value As Boolean)
            m_blnMinor_Diameter_Max_Int = Value
        End Set
    End Property

    ''' <summary>
    ''' Create Annotation String It includes the carriage return at the end of each answer.
    ''' </summary>
    ''' <param name="strHeader">This is the encoded letter plus equal for option in the part.</param>
    ''' <returns>returns the part with carriage returns in place</returns>
    Public Function CreateAnnotationString(ByVal strHeader As String) As String
        ' The result starts empty, so with every flag False the method returns "".
        Dim answer As String = ""
        Dim padString As String = ""
        ' This is the width every label is padded to, despite the name. The longest labels are 28
        ' characters, so each gets at least 8 spaces and strHeader starts in the same column on
        ' every line.
        Dim num32 As Int16 = 36

        ' Each selected item adds one line. The line is the padded label passed through CadCase,
        ' then strHeader, then the item name in double quotes, then vbNewLine. "Pitch:" is 6
        ' characters, so it gets 30 spaces of padding before CadCase. With header "A=" the text
        ' after the label is A="Pitch". Only the label goes through CadCase; strHeader and the
        ' quoted name are appended after it unchanged.
        If Me.ACME_Standard = True Then answer &= CadCase("ACME Standard:".PadRight(num32)) & strHeader & """ACME Standard""" & vbNewLine
        ' "Coefficient Addendum:" is 21 characters, so PadRight adds 15 spaces to bring it to 36
        ' before CadCase sees it.
        If Me.Coefficient_Addendum = True Then answer &= CadCase("Coefficient Addendum:".PadRight(num32)) & strHeader & """Coefficient Addendum""" & vbNewLine
        ' Padding happens before CadCase is called, so CadCase receives the 25 trailing spaces of
        ' "ACME Class:" as part of its input.
        If Me.ACME_Class = True Then answer &= CadCase("ACME Class:".PadRight(num32)) & strHeader & """ACME Class""" & vbNewLine
        ' vbNewLine is a carriage return followed by a line feed, so each line ends in two
        ' characters. Splitting the result on only one of them leaves the other attached to each
        ' piece.
        If Me.Hand_Direction = True Then answer &= CadCase("Hand Direction:".PadRight(num32)) & strHeader & """Hand Direction""" & vbNewLine
        ' The quoted name is the label without its colon, written with spaces rather than the
        ' property's underscores. Keep label and quoted name in step when adding or renaming an
        ' item.
        If Me.Pitch = True Then answer &= CadCase("Pitch:".PadRight(num32)) & strHeader & """Pitch""" & vbNewLine
        ' In a VB literal a doubled quote stands for one quote mark, so """Number of Starts"""
        ' puts the name between single double-quote characters in the output.
        If Me.Number_of_Starts = True Then answer &= CadCase("Number of Starts:".PadRight(num32)) & strHeader & """Number of Starts""" & vbNewLine
        ' VB string concatenation treats Nothing as an empty string. A Nothing strHeader therefore
        ' gives each line the padded label followed directly by the quoted name, without raising
        ' an error.
        If Me.Length_Screw = True Then answer &= CadCase("Length Screw:".PadRight(num32)) & strHeader & """Length Screw""" & vbNewLine
        If Me.Pitch_Diameter = True Then answer &= CadCase("Pitch Diameter:".PadRight(num32)) & strHeader & """Pitch Diameter""" & vbNewLine
        ' "Screw Outside Diameter:" is 23 characters, so it gets 13 spaces, the same as the
        ' diameter Max and Min labels further down.
        If Me.Screw_Outside_Diameter = True Then answer &= CadCase("Screw Outside Diameter:".PadRight(num32)) & strHeader & """Screw Outside Diameter""" & vbNewLine
        If Me.Basic_Thread_Height = True Then answer &= CadCase("Basic Thread Height:".PadRight(num32)) & strHeader & """Basic Thread Height""" & vbNewLine
        If Me.Basic_Thread_Thickness = True Then answer &= CadCase("Basic Thread Thickness:".PadRight(num32)) & strHeader & """Basic Thread Thickness""" & vbNewLine
        ' strHeader is inserted verbatim on every selected line, so with all flags True it appears
        ' 33 times in the result.
        If Me.Nut_Inside_Diameter = True Then answer &= CadCase("Nut Inside Diameter:".PadRight(num32)) & strHeader & """Nut Inside Diameter""" & vbNewLine
        If Me.Length_Nut = True Then answer &= CadCase("Length Nut:".PadRight(num32)) & strHeader & """Length Nut""" & vbNewLine
        ' "Diameter Nut Blank:" has 19 characters and is padded with 17 spaces.
        If Me.Diameter_Nut_Blank = True Then answer &= CadCase("Diameter Nut Blank:".PadRight(num32)) & strHeader & """Diameter Nut Blank""" & vbNewLine
        If Me.Angle_of_Thread = True Then answer &= CadCase("Angle of Thread:".PadRight(num32)) & strHeader & """Angle of Thread""" & vbNewLine
        ' This is one of the three longest labels at 28 characters. PadRight never truncates, so a
        ' label longer than 36 would push the header out of column instead of being cut.
        If Me.Allowance_on_Pitch_Diameter = True Then answer &= CadCase("Allowance on Pitch Diameter:".PadRight(num32)) & strHeader & """Allowance on Pitch Diameter""" & vbNewLine
        ' The three Allowance labels are the same length, so each gets exactly the 8 spaces that
        ' the width of 36 leaves.
        If Me.Allowance_on_Minor_Diameter = True Then answer &= CadCase("Allowance on Minor Diameter:".PadRight(num32)) & strHeader & """Allowance on Minor Diameter""" & vbNewLine
        If Me.Allowance_on_Major_Diameter = True Then answer &= CadCase("Allowance on Major Diameter:".PadRight(num32)) & strHeader & """Allowance on Major Diameter""" & vbNewLine
        ' "Addendum:" and the Dedendum label on the next line are both 9 characters, so each gets
        ' 27 spaces.
        If Me.Addendum = True Then answer &= CadCase("Addendum:".PadRight(num32)) & strHeader & """Addendum""" & vbNewLine
        If Me.Dedendum = True Then answer &= CadCase("Dedendum:".PadRight(num32)) & strHeader & """Dedendum""" & vbNewLine
        ' Each If checks only its own flag, so any mix of flags is allowed, and a skipped item
        ' leaves no blank line behind.
        If Me.Basic_Tooth_Height = True Then answer &= CadCase("Basic Tooth Height:".PadRight(num32)) & strHeader & """Basic Tooth Height""" & vbNewLine
        ' The order of these statements sets the order of lines in the result. The external
        ' diameters list Max before Min.
        If Me.Major_Diameter_Max_Ext = True Then answer &= CadCase("Major Diameter Max Ext:".PadRight(num32)) & strHeader & """Major Diameter Max Ext""" & vbNewLine
        ' Every diameter Max and Min label, external or internal, is 23 characters, so each gets
        ' 13 spaces of padding.
        If Me.Major_Diameter_Min_Ext = True Then answer &= CadCase("Major Diameter Min Ext:".PadRight(num32)) & strHeader & """Major Diameter Min Ext""" & vbNewLine
        If Me.Pitch_Diameter_Max_Ext = True Then answer &= CadCase("Pitch Diameter Max Ext:".PadRight(num32)) & strHeader & """Pitch Diameter Max Ext""" & vbNewLine
        If Me.Pitch_Diameter_Min_Ext = True Then answer &= CadCase("Pitch Diameter Min Ext:".PadRight(num32)) & strHeader & """Pitch Diameter Min Ext""" & vbNewLine
        If Me.Minor_Diameter_Max_Ext = True Then answer &= CadCase("Minor Diameter Max Ext:".PadRight(num32)) & strHeader & """Minor Diameter Max Ext""" & vbNewLine
        ' This is the last external line. When it is True and every internal flag is False, it
        ' ends the result.
        If Me.Minor_Diameter_Min_Ext = True Then answer &= CadCase("Minor Diameter Min Ext:".PadRight(num32)) & strHeader & """Minor Diameter Min Ext""" & vbNewLine
        ' The internal diameters list Min before Max, the reverse of the external ones above.
        If Me.Major_Diameter_Min_Int = True Then answer &= CadCase("Major Diameter Min Int:".PadRight(num32)) & strHeader & """Major Diameter Min Int""" & vbNewLine
        ' If Major_Diameter_Min_Int is False, this becomes the first internal line. Nothing in the
        ' output marks which items were skipped.
        If Me.Major_Diameter_Max_Int = True Then answer &= CadCase("Major Diameter Max Int:".PadRight(num32)) & strHeader & """Major Diameter Max Int""" & vbNewLine
        If Me.Pitch_Diameter_Min_Int = True Then answer &= CadCase("Pitch Diameter Min Int:".PadRight(num32)) & strHeader & """Pitch Diameter Min Int""" & vbNewLine
        If Me.Pitch_Diameter_Max_Int = True Then answer &= CadCase("Pitch Diameter Max Int:".PadRight(num32)) & strHeader & """Pitch Diameter Max Int""" & vbNewLine
        ' The quoted name repeats the label without its colon, so a caller parsing a line can take
        ' either part to identify the item.
        If Me.Minor_Diameter_Min_Int = True Then answer &= CadCase("Minor Diameter Min Int:".PadRight(num32)) & strHeader & """Minor Diameter Min Int""" & vbNewLine
        ' The final line also ends with vbNewLine, so a non-empty result always ends with a line
        ' break.
        If Me.Minor_Diameter_Max_Int = True Then answer &= CadCase("Minor Diameter Max Int:".PadRight(num32)) & strHeader & """Minor Diameter Max Int""" & vbNewLine

        ' With every flag at its default True there are 33 selected items, so the result has 33
        ' lines. The method only reads the flags and builds the local string, changing no field,
        ' so calling it again with other headers leaves the instance as it was.
        Return answer
    End Function

End Class
