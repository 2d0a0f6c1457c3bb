Imports System.ComponentModel

<Serializable()> _
Public MustInherit Class Mating

#Region "Protected Member Variables"

    '-----------------------
    'Instances are multiple Configurations for parts and assemblies.
    Protected m_intInstance As Integer = 0
    '-----------------------
    'Mating information
    Protected m_strMate() As String = {""}
    ''' <summary>
    ''' Declared with upper bound 0, each mate array holds one element of value 0, which is the
    ''' enum's zero member for m_intMateType.
    ''' </summary>
    Protected m_sngMateAngle(0) As Single
    Protected m_intMateType(0) As MateType
    '-----------------------
    Protected m_intUnits As ciUnits
    Protected m_strName As String
    Protected m_strFullPathName As String
    Protected m_clrColor As System.Drawing.Color
    Protected m_strInternalID As String
    Protected m_intLock As Integer = 0
    Protected m_IsDirty As Boolean = True
    'Error, warning and message texts, one slot each; the main window lists the non-empty ones.
    Protected m_strMessages(99) As String


#End Region

#Region "Constructor"

    ''' <summary>
    ''' Set all default values and items
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub New()
        ' Defaults are copied from the options when the object is built, so later changes to the
        ' options do not alter existing matings.
        m_intUnits = objOptions.Default_Units
        ' Until a path is assigned this holds this text rather than Nothing or an empty string.
        ' m_strName stays Nothing until set.
        m_strFullPathName = "File Not Saved"
        m_clrColor = objOptions.Color_Default
        m_strInternalID = Guid.NewGuid.ToString
    End Sub

#End Region

#Region "Public Shared Properties"

#Region "Properties not shown in the Properties Window"

    ''' <summary>
    ''' 'Instances are multiple Configurations for parts and assemblies.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> Public Property intInstance() As Integer
        Get
            Return m_intInstance
        End Get
        Set(ByVal intValue As Integer)
            m_intInstance = intValue
        End Set
    End Property

#End Region

#Region "Properties shown in the Properties Window"

    ''' <summary>
    ''' Mate Information
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Possible names Gear1Gear2; CamGear-Follower; GearRack</remarks>
    <Browsable(False)> Public Property strMate(ByVal Index As Integer) As String
        Get
            ' Index must fall inside the current m_strMate array. It starts with one empty entry,
            ' so only 0 is valid until a longer array is assigned. Other indexes throw
            ' IndexOutOfRangeException, and the setter never grows the array.
            Return m_strMate(Index)
        End Get
        Set(ByVal strValue As String)
            m_strMate(Index) = strValue
        End Set
    End Property

    ''' <summary>
    ''' This and sngMateAngle hand out and take in the array by reference.
    ''' </summary>
    <Browsable(False)> Public Property intMateType() As MateType()
        Get
            Return m_intMateType
        End Get
        Set(ByVal intValue() As MateType)
            m_intMateType = intValue
        End Set
    End Property

    <Browsable(False)> Public Property sngMateAngle() As Single()
        Get
            Return m_sngMateAngle
        End Get
        Set(ByVal sngValue() As Single)
            m_sngMateAngle = sngValue
        End Set
    End Property

    ''' <summary>
    ''' Units that the part was made in, MM-->Millimeter; IN-->Inches
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property Units() As ciUnits
        Get
            Return m_intUnits
        End Get
        Set(ByVal intValue As ciUnits)
            m_intUnits = intValue
        End Set
    End Property

    ''' <summary>
    ''' Name of the assembly
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Looks like for example: Assy_New.iam</remarks>
    <Browsable(False)> Public Property strName() As String
        Get
            Return m_strName
        End Get
        Set(ByVal strValue As String)
            m_strName = strValue
        End Set
    End Property

    ''' <summary>
    ''' Inventor complete full path name to access object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>\\DOCUMENT_SERVER\Public_Data\Design\Projects\...\Assy_New.iam</remarks>
    <Browsable(False)> Public Property strFullPathName() As String
        Get
            Return m_strFullPathName
        End Get
        Set(ByVal strValue As String)
            m_strFullPathName = strValue
        End Set
    End Property

    ''' <summary>
    ''' This and Units lack Browsable(False), so they are the only properties the Properties window
    ''' shows.
    ''' </summary>
    Public Property Part_Color() As System.Drawing.Color
        Get
            Return m_clrColor
        End Get
        Set(ByVal clrValue As System.Drawing.Color)
            m_clrColor = clrValue
        End Set
    End Property

    <Browsable(False)> _
    Public Property strInternalID As String
        Get
            Return m_strInternalID
        End Get
        Set(value As String)
            m_strInternalID = value
        End Set
    End Property

#End Region

#End Region

#Region "Units, locking and messages"

    ''' <summary>
    ''' Length of one inch in the part's units: 1 for inches, 25.4 for millimetres.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property Inch() As Single
        Get
            If m_intUnits = ciUnits.Inches Then
                Return 1
            Else
                Return 25.4
            End If
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property LengthUnits() As String
        Get
            If m_intUnits = ciUnits.Inches Then
                Return "in"
            Else
                Return "mm"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Format for lengths: "0.0000" (in) or "0.000" (mm), one more place per Decimal_Places step.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property strDecimals() As String
        Get
            Dim str As String = "0.000"
            If m_intUnits = ciUnits.Inches Then str = "0.0000"
            Return str & New String("0"c, CInt(objOptions.Decimal_Places))
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property strAnglePlaces() As String
        Get
            Return "0.0000" & New String("0"c, CInt(objOptions.Decimal_Places))
        End Get
    End Property

    ''' <summary>
    ''' Passcode of the lock; above 99 the part is locked, 0 is unlocked.
    ''' </summary>
    <Browsable(False)> Public Property intLock() As Integer
        Get
            Return m_intLock
        End Get
        Set(ByVal intValue As Integer)
            m_intLock = intValue
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property blnLocked() As Boolean
        Get
            Return m_intLock > 99
        End Get
    End Property

    <Browsable(False)> Public Property IsDirty As Boolean
        Get
            Return m_IsDirty
        End Get
        Set(value As Boolean)
            m_IsDirty = value
        End Set
    End Property

    ''' <summary>
    ''' Folder of strFullPathName.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property strPath() As String
        Get
            Return System.IO.Path.GetDirectoryName(m_strFullPathName)
        End Get
    End Property

    ''' <summary>
    ''' Message slot; "" clears it.
    ''' </summary>
    <Browsable(False)> Default Public Property Item(ByVal Index As Short) As String
        Get
            Return m_strMessages(Index)
        End Get
        Set(ByVal strValue As String)
            m_strMessages(Index) = strValue
        End Set
    End Property

    <Browsable(False)> Public Property strError(ByVal Index As Short) As String
        Get
            Return Item(Index)
        End Get
        Set(ByVal strValue As String)
            Item(Index) = strValue
        End Set
    End Property

    <Browsable(False)> Public Property strWarning(ByVal Index As Short) As String
        Get
            Return Item(Index)
        End Get
        Set(ByVal strValue As String)
            Item(Index) = strValue
        End Set
    End Property

    <Browsable(False)> Public Property strMessages(ByVal Index As Short) As String
        Get
            Return Item(Index)
        End Get
        Set(ByVal strValue As String)
            Item(Index) = strValue
        End Set
    End Property

    <Browsable(False)> Public Property ShowWarning(ByVal Index As Short) As String
        Get
            Return Item(Index)
        End Get
        Set(ByVal strValue As String)
            Item(Index) = strValue
        End Set
    End Property

    ''' <summary>
    ''' CAD features of the part; each component class overrides it.
    ''' </summary>
    <Browsable(False)> Public Overridable ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Return Nothing
        End Get
    End Property

#End Region

End Class
