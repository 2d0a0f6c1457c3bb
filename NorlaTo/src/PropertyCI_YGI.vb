''' <summary>
''' Layout settings for one input field: label, box, fonts, and positions for up to ten slots.
''' </summary>
<Serializable()> Public Class PropertyCI_YGI

#Region "Variable Declarations"
    Private m_Property As String
    Private m_strLabelPosition As String = "Left"
    Private m_strLabelText As String
    Private m_strToolTipText As String
    Private m_blnSingleLabel As Boolean = True
    Private m_blnLabelVisible As Boolean = True
    Private m_blnCommonValue As Boolean = False
    Private m_myPropType As frmYourGear.myType = frmYourGear.myType.Component
    ''' <summary>
    ''' Per-slot arrays hold indexes 0 to 9. Combo items hold 0 to 40. An index outside these ranges
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Private m_PointHorz(9) As System.Drawing.Point
    ''' <summary>
    ''' LocationFree may overwrite an entry here with the horizontal point or with clamped
    ''' coordinates, so reading can change what is later serialized.
    ''' </summary>
    Private m_PointFree(9) As System.Drawing.Point
    ''' <summary>
    ''' All ten slots start False, so a slot stays hidden until Visible is set for it.
    ''' </summary>
    Private m_blnVisible(9) As Boolean
    ''' <summary>
    ''' Left unset, this is TextBox, the enum's first member, with value 0.
    ''' </summary>
    Private m_BoxType As eBoxType
    Private m_CBOItem(40) As String
    ''' <summary>
    ''' Entries start at 0 and read back as 100 through BoxWidth.
    ''' </summary>
    Private m_intBoxWidth(9) As Short
    Private m_LabelFont As New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Private m_BoxFont As New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Private m_intStream(9) As Integer
    Private m_dblStream(9) As Double
    Private m_blnStream(9) As Double
    Private m_strStream(9) As String
#End Region

    ''' <summary>
    ''' Stores the reference as given. Fonts are not copied.
    ''' </summary>
    Public Property LabelFont() As System.Drawing.Font
        Get
            LabelFont = m_LabelFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            m_LabelFont = Value
        End Set
    End Property
    Public Property BoxFont() As System.Drawing.Font
        Get
            BoxFont = m_BoxFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            m_BoxFont = Value
        End Set
    End Property
    ''' <summary>
    ''' A stored width below 40, including the unset 0, is replaced by 100 and written back. So
    ''' setting 30 reads back as 100.
    ''' </summary>
    Default Public Property BoxWidth(ByVal index As Short) As Short
        Get
            ' Because the getter writes the fallback back, a width below 40 becomes 100 for good
            ' once it is read. Default makes item(3) on an instance the same as BoxWidth(3).
            If m_intBoxWidth(index) < 40 Then m_intBoxWidth(index) = 100
            BoxWidth = m_intBoxWidth(index)
        End Get
        Set(ByVal Value As Short)
            m_intBoxWidth(index) = Value
        End Set
    End Property
    Public Property Visible(ByVal Index As Short) As Boolean
        Get
            ' Index must be 0 to 9, the bounds of m_blnVisible.
            Visible = m_blnVisible(Index)
        End Get
        Set(ByVal Value As Boolean)
            m_blnVisible(Index) = Value
        End Set
    End Property
    Public Property BoxType() As PropertyCI_YGI.eBoxType
        Get
            BoxType = m_BoxType
        End Get
        Set(ByVal Value As PropertyCI_YGI.eBoxType)
            m_BoxType = Value
        End Set
    End Property
    Public Property CBOItem(ByVal index As Short) As String
        Get
            ' An item that was never set reads as Nothing. The index must be 0 to 40.
            CBOItem = m_CBOItem(index)
        End Get
        Set(ByVal Value As String)
            m_CBOItem(index) = Value
        End Set
    End Property
    Public Property LocationHorz(ByVal index As Short) As System.Drawing.Point
        Get
            LocationHorz = m_PointHorz(index)
        End Get
        Set(ByVal Value As System.Drawing.Point)
            m_PointHorz(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' A free position with X or Y at 0 counts as unset and falls back to the horizontal position.
    ''' Negative coordinates are clamped to 10. The corrected point is stored. Example: free (0, 50)
    ''' with horizontal (120, 40) reads as (120, 40).
    ''' </summary>
    Public Property LocationFree(ByVal index As Short) As System.Drawing.Point
        'the format is (x,y)=Value 
        Get
            ' The fallback runs before the clamps, so a negative coordinate copied from the
            ' horizontal point is still raised to 10. Example: free (-5, 30) is kept by this test
            ' because neither part is 0, and it then reads as (10, 30).
            If m_PointFree(index).X = 0 Or m_PointFree(index).Y = 0 Then m_PointFree(index) = m_PointHorz(index)
            ' Assigning X directly works because an array element of the Point structure is
            ' changed in place, not through a copy.
            If m_PointFree(index).X < 0 Then m_PointFree(index).X = 10
            If m_PointFree(index).Y < 0 Then m_PointFree(index).Y = 10
            ' Point is a value type, so a caller who edits the returned point does not change the
            ' stored slot.
            LocationFree = m_PointFree(index)
        End Get
        Set(ByVal Value As System.Drawing.Point)
            m_PointFree(index) = Value
        End Set
    End Property
    Public Property strToolTipText() As String
        Get
            strToolTipText = m_strToolTipText
        End Get
        Set(ByVal Value As String)
            m_strToolTipText = Value
        End Set
    End Property
    Public Property strLabelDisplayText() As String
        Get
            ' Backed by m_strLabelText; the property name and the field name differ.
            strLabelDisplayText = m_strLabelText
        End Get
        Set(ByVal Value As String)
            m_strLabelText = Value
        End Set
    End Property
    Public Property LabelVisible() As Boolean
        Get
            LabelVisible = m_blnLabelVisible
        End Get
        Set(ByVal Value As Boolean)
            m_blnLabelVisible = Value
        End Set
    End Property
    Public Property myPropType() As frmYourGear.myType
        Get
            myPropType = m_myPropType
        End Get
        Set(ByVal Value As frmYourGear.myType)
            m_myPropType = Value
        End Set
    End Property
    Public Property PropertyName() As String
        Get
            PropertyName = m_Property
        End Get
        Set(ByVal Value As String)
            m_Property = Value
        End Set
    End Property
    Public Property strLabelPosition() As String
        Get
            strLabelPosition = m_strLabelPosition
        End Get
        Set(ByVal Value As String)
            ' Any string is stored as given. The field defaults to "Left".
            m_strLabelPosition = Value
        End Set
    End Property
    Public Property SingleLabel() As Boolean
        Get
            SingleLabel = m_blnSingleLabel
        End Get
        Set(ByVal Value As Boolean)
            m_blnSingleLabel = Value
        End Set
    End Property
    Public Property CommonValue() As Boolean
        Get
            CommonValue = m_blnCommonValue
        End Get
        Set(ByVal Value As Boolean)
            m_blnCommonValue = Value
        End Set
    End Property

    ''' <summary>
    ''' TextBox has value 0, so a BoxType that was never assigned reads as TextBox.
    ''' </summary>
    Enum eBoxType
        TextBox
        ComboBox
    End Enum

End Class
