' Holds the settings of a generated input form: form and control sizes and margins, fonts, label
' color, background image, layout style, and screen positions for up to ten components and their
' assembly offsets in a horizontal and a free-form layout. Indexed properties read and write fixed
' ten-slot arrays. The free-form getters fall back to the horizontal positions until a free
' position is set. The stored file path is split into a display name and a folder.
Imports System.Drawing
Imports System.Drawing.Drawing2D

''' <summary>
''' Marked for .NET serialization, so every field below, including the arrays and the Collection,
''' belongs to the serialized form of an instance.
''' </summary>
<Serializable()> _
Public Class YourGearInterface
    ''' <summary>
    ''' The colProperties setter replaces this collection outright rather than copying its items, so
    ''' callers holding the old collection no longer see later changes.
    ''' </summary>
    Protected m_colProperties As New Collection
    Public Enum enmLayoutStyle
        Horizontal
        FreeForm
    End Enum

    Private m_intFormWidth As Int16
    Private m_intFormHeight As Int16
    Private m_strFullPathName As String = "notsaved.ygi" ' full path name of Your Gear Interface (with spaces concatenating words)
    Private m_intTextBoxWidth As Int16 = 100
    Private m_intTextBoxMargin As Int16 = 3
    Private m_intLabelWidth As Int16 = 75
    Private m_intLabelMargin As Int16 = 3
    Private m_FontTB As Font
    Private m_FontLBL As Font
    Private m_BackGroundImage As Image

    Private m_LabelColor As Color

    ''' <summary>
    ''' Each array has ten slots, indexes 0 to 9, one per component; the indexed properties below
    ''' throw IndexOutOfRangeException for any other index.
    ''' </summary>
    Private m_LocationComponentHorz(9) As Point
    Private m_LocationAssemblyHorz(9) As Point
    Private m_LocationComponentFree(9) As Point
    Private m_LocationAssemblyFree(9) As Point
    Private m_intWidthComboBoxFree(9) As Int16

    ''' <summary>
    ''' Starts at 1, and NumberComponents only ever sets it to a value from 1 to 9.
    ''' </summary>
    Private m_intNumberComponents As Int16 = 1

    Private m_blnIncludeAssemblyPositions As Boolean = True
    ' do we want component assembly offsets included in exported file?
    Private m_LayoutStyle As enmLayoutStyle = enmLayoutStyle.Horizontal
    ' we have 10 historical slots
    ' 10 integers
    ' 10 floating point numbers

    ' ** Implementations consists ONLY of VALUE TYPES !!
    private m_intStream(9) as integer
    private m_dblStream(9) as double
    private m_blnStream(9) as double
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
    ''' Kept in slot 0 of the integer array rather than in a field of its own; the Short widens on
    ''' set and is narrowed back with CShort on get.
    ''' </summary>
    Public Property BackGroundImageLayout() As Short
        Get
            Return CShort(m_intStream(0))
        End Get
        Set(ByVal value As Short)
            m_intStream(0) = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the file name with its folder and its last four characters removed, which assumes a
    ''' four-character extension such as .ygi.
    ''' </summary>
    Public ReadOnly Property Get_YGI_Name() As String
        Get
            If strFullPathName > "" Then
                Dim b As Integer = InStrRev(strFullPathName, "\")
                If b > 1 Then
                    ' For C:\gears\set.ygi the last backslash is at 9 and the length is 16, so Mid
                    ' starts at 10 and takes 16 - 9 - 4 = 3 characters, giving set.
                    Return Mid(strFullPathName, b + 1, strFullPathName.Length - b - 4)
                Else
                    ' With no backslash, as for the default notsaved.ygi, InStrRev gives 0 and
                    ' only the extension is dropped, giving notsaved.
                    Return Left(strFullPathName, strFullPathName.Length - 4)
                End If
            Else
                Return ""
            End If
        End Get
    End Property

    Public Property colProperties() As Collection
        Get
            Return m_colProperties
        End Get
        Set(ByVal value As Collection)
            m_colProperties = value
        End Set
    End Property

    ''' <summary>
    ''' Default property, so indexing an instance directly, as in obj(i), reads or writes the
    ''' horizontal component location.
    ''' </summary>
    Default Public Property LocationComponentHorz(ByVal Index As Short) As Point
        Get
            Return m_LocationComponentHorz(Index)
        End Get
        Set(ByVal value As Point)
            m_LocationComponentHorz(Index) = value
        End Set
    End Property

    Public Property LocationAssemblyHorz(ByVal Index As Short) As Point
        Get
            Return m_LocationAssemblyHorz(Index)
        End Get
        Set(ByVal value As Point)
            m_LocationAssemblyHorz(Index) = value
        End Set
    End Property

    Public Property LocationComponentFree(ByVal Index As Short) As Point
        Get
            ' A stored (0,0) counts as unset: the horizontal location is copied into the free slot
            ' and returned, so a free-form layout starts from the horizontal one and a free
            ' position of exactly (0,0) cannot be kept.
            If m_LocationComponentFree(Index).X = 0 And m_LocationComponentFree(Index).Y = 0 Then m_LocationComponentFree(Index) = m_LocationComponentHorz(Index)
            Return m_LocationComponentFree(Index)
        End Get
        Set(ByVal value As Point)
            m_LocationComponentFree(Index) = value
        End Set
    End Property

    Public Property LocationAssemblyFree(ByVal Index As Short) As Point
        Get
            ' Same fallback as LocationComponentFree, copying the horizontal assembly location.
            If m_LocationAssemblyFree(Index).X = 0 And m_LocationAssemblyFree(Index).Y = 0 Then m_LocationAssemblyFree(Index) = m_LocationAssemblyHorz(Index)
            Return m_LocationAssemblyFree(Index)
        End Get
        Set(ByVal value As Point)
            m_LocationAssemblyFree(Index) = value
        End Set
    End Property

    Public Property WidthComboBoxFree(ByVal Index As Short) As Short
        Get
            Return m_intWidthComboBoxFree(Index)
        End Get
        Set(ByVal value As Short)
            m_intWidthComboBoxFree(Index) = value
        End Set
    End Property

    Public Property LabelColor() As Color
        Get
            Return m_LabelColor
        End Get
        Set(ByVal value As Color)
            m_LabelColor = value
        End Set
    End Property

    Public Property strFullPathName() As String
        Get
            Return m_strFullPathName
        End Get
        Set(ByVal value As String)
            m_strFullPathName = value
        End Set
    End Property

    Public ReadOnly Property strPathOnly() As String
        Get
            Dim a As Short = CShort(InStrRev(m_strFullPathName, "\"))
            ' C:\gears\set.ygi has its last backslash at 9 and gives C:\gears; C:\set.ygi
            ' (backslash at 3) and notsaved.ygi (none) fall back to the user's Personal folder.
            If a > 3 Then
                Return Left(m_strFullPathName, a - 1)
            Else
                Return Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            End If
        End Get
    End Property

    Public Property BackGroundImage() As Image
        Get
            Return m_BackGroundImage
        End Get
        Set(ByVal value As Image)
            m_BackGroundImage = value
        End Set
    End Property

    Public Property blnIncludeAssemblyPositions() As Boolean
        Get
            Return m_blnIncludeAssemblyPositions
        End Get
        Set(ByVal value As Boolean)
            m_blnIncludeAssemblyPositions = value
        End Set
    End Property

    Public Property FormWidth() As Integer
        Get
            Return m_intFormWidth
        End Get
        Set(ByVal value As Integer)
            ' CShort throws OverflowException for values outside -32768 to 32767, and the same
            ' holds for the other Int16-backed setters below.
            m_intFormWidth = CShort(value)
        End Set
    End Property

    Public Property FormHeight() As Integer
        Get
            Return m_intFormHeight
        End Get
        Set(ByVal value As Integer)
            m_intFormHeight = CShort(value)
        End Set
    End Property

    Public Property TextBoxWidth() As Integer
        Get
            Return m_intTextBoxWidth
        End Get
        Set(ByVal value As Integer)
            m_intTextBoxWidth = CShort(value)
        End Set
    End Property

    Public Property LabelWidth() As Integer
        Get
            Return m_intLabelWidth
        End Get
        Set(ByVal value As Integer)
            m_intLabelWidth = CShort(value)
        End Set
    End Property

    Public Property LabelMargin() As Integer
        Get
            Return m_intLabelMargin
        End Get
        Set(ByVal value As Integer)
            m_intLabelMargin = CShort(value)
        End Set
    End Property

    Public Property TextboxMargin() As Integer
        Get
            Return m_intTextBoxMargin
        End Get
        Set(ByVal value As Integer)
            m_intTextBoxMargin = CShort(value)
        End Set
    End Property

    Public Property NumberComponents() As Integer
        Get
            Return m_intNumberComponents
        End Get
        Set(ByVal value As Integer)
            ' Values outside 1 to 9 are ignored without error, leaving the previous count.
            If value > 0 And value < 10 Then m_intNumberComponents = CShort(value)
        End Set
    End Property

    Public Property LayOutStyle() As enmLayoutStyle
        Get
            Return m_LayoutStyle
        End Get
        Set(ByVal value As enmLayoutStyle)
            m_LayoutStyle = value
        End Set
    End Property

    Public Property myFontTextbox() As Font
        Get
            Return m_FontTB
        End Get
        Set(ByVal value As Font)
            m_FontTB = value
        End Set
    End Property

    Public Property myFontLabel() As Font
        Get
            Return m_FontLBL
        End Get
        Set(ByVal value As Font)
            m_FontLBL = value
        End Set
    End Property

End Class
