''' <summary>
''' Holds on/off switches that choose which belt-pulley items go into a CAD annotation, and builds
''' that annotation text. Every switch starts True, so a new instance selects all items. The five
''' public properties are grouped under "Annotation Selector" so a property grid can toggle them.
''' CreateAnnotationString reads those same properties and emits one text line per enabled item. The
''' class is Serializable, so a chosen selection can be persisted with its owner.
''' </summary>
<Serializable()> Public Class AnnotationBeltPulley
    ''' <summary>
    ''' Backing fields for the five public properties; the constructor sets each to True.
    ''' </summary>
    Private m_blnPitchDiameter, m_blnPulleyOD, m_blnNumberofGrooves, m_blnBeltSection As Boolean
    Private m_blnDeepGroove As Boolean
    Private m_blnAlpha, m_blnBeta, m_blnGamma, m_blnDelta, m_blnEpsilon, m_blnZeta, m_blnEta, m_blnTheta As Boolean

    ''' <summary>
    ''' Enables every item, so an untouched instance annotates all five.
    ''' </summary>
    Public Sub New()
        m_blnPitchDiameter = True
        m_blnPulleyOD = True
        m_blnNumberofGrooves = True
        m_blnBeltSection = True
        m_blnDeepGroove = True
        m_blnAlpha = True
        m_blnBeta = True
        m_blnGamma = True
        m_blnDelta = True
        m_blnEpsilon = True
        m_blnZeta = True
        m_blnEta = True
        m_blnTheta = True
    End Sub

    ''' <summary>
    ''' The Description and Category attributes let a property grid show this switch under the
    ''' "Annotation Selector" group with that tooltip text.
    ''' </summary>
    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document." _
        ), System.ComponentModel.Category("Annotation Selector")> Public Property Number_of_Grooves() As Boolean
        Get
            Return m_blnNumberofGrooves
        End Get
        Set(ByVal Value As Boolean)
            m_blnNumberofGrooves = Value
        End Set
    End Property

    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document." _
        ), System.ComponentModel.Category("Annotation Selector")> Public Property Belt_Section() As Boolean
        Get
            Return m_blnBeltSection
        End Get
        Set(ByVal Value As Boolean)
            m_blnBeltSection = Value
        End Set
    End Property

    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document." _
        ), System.ComponentModel.Category("Annotation Selector")> Public Property Deep_Groove() As Boolean
        Get
            Return m_blnDeepGroove
        End Get
        Set(ByVal Value As Boolean)
            m_blnDeepGroove = Value
        End Set
    End Property

    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document." _
    ), System.ComponentModel.Category("Annotation Selector")> Public Property Pitch_Diameter() As Boolean
        Get
            Return m_blnPitchDiameter
        End Get
        Set(ByVal Value As Boolean)
            m_blnPitchDiameter = Value
        End Set
    End Property

    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document." _
    ), System.ComponentModel.Category("Annotation Selector")> Public Property Pulley_OD() As Boolean
        Get
            Return m_blnPulleyOD
        End Get
        Set(ByVal Value As Boolean)
            m_blnPulleyOD = Value
        End Set
    End Property

    ''' <summary>
    ''' Appends one CRLF-terminated line per enabled switch, always in this fixed order: pitch
    ''' diameter, OD, grooves, belt section, deep groove. Each line is the label padded to intWidth
    ''' and passed through CadCase, then strHeader, then the item name in double quotes. With only
    ''' Pulley_OD on and strHeader "X", "Pulley OD:" (10 chars) gets 10 trailing spaces, giving
    ''' CadCase of that padded label followed by X"Pulley OD" and CRLF.
    ''' </summary>
    Public Function CreateAnnotationString(ByVal strHeader As String) As String
        Dim strAnnotationString As String = ""
        Dim strText As String = ""
        ' PadRight never truncates, so labels stay aligned only while they fit in 20 characters;
        ' the longest, "Number of Grooves:", is 18.
        Dim intWidth As Short = 20
        If Pitch_Diameter = True Then
            ' Chr(34) is the double-quote character and Chr(13)+Chr(10) is CRLF, so even the last
            ' line ends with a line break.
            strAnnotationString = strAnnotationString _
            + CadCase("Pitch Diameter:".PadRight(intWidth)) + strHeader + Chr(34) _
            + "Pitch Diameter" + Chr(34) _
            + Chr(13) + Chr(10)
        End If
        If Pulley_OD = True Then
            strAnnotationString = strAnnotationString _
            + CadCase("Pulley OD:".PadRight(intWidth)) + strHeader + Chr(34) _
            + "Pulley OD" + Chr(34) _
            + Chr(13) + Chr(10)
        End If
        If Number_of_Grooves = True Then
            strAnnotationString = strAnnotationString _
            + CadCase("Number of Grooves:".PadRight(intWidth)) + strHeader + Chr(34) _
            + "Number of Grooves" + Chr(34) _
            + Chr(13) + Chr(10)
        End If
        If Belt_Section = True Then
            strAnnotationString = strAnnotationString _
            + CadCase("Belt Section:".PadRight(intWidth)) + strHeader + Chr(34) _
            + "Belt Section" + Chr(34) _
            + Chr(13) + Chr(10)
        End If
        If Deep_Groove = True Then
            strAnnotationString = strAnnotationString _
            + CadCase("Deep Groove:".PadRight(intWidth)) + strHeader + Chr(34) _
            + "Deep Groove" + Chr(34) _
            + Chr(13) + Chr(10)
        End If
        ' Returns an empty string when every switch is False.
        Return strAnnotationString
    End Function
End Class
