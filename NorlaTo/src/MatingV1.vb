Imports System.ComponentModel

Public MustInherit Class MatingV1

#Region "Protected Member Variables"

    Protected m_blnBackLashNormalDirection() As Boolean = {True}
    Protected m_IsLocked As Boolean = False
    Protected m_strPassWord As String
    Protected m_strSpringUnits As String = "lb/in"
    Protected m_strVelocityUnits As String = "in/sec"
    '-----------------------
    'Instances are multiple Configurations for parts and assemblies.
    Protected m_intInstance As Integer = 0
    '-----------------------
    Protected m_dblZDistance(0) As Double
    '-----------------------
    'Mating information
    Protected m_strMate() As String = {""}
    ''' <summary>
    ''' Declared with upper bound 0, each mate array holds one element of value 0, which is the
    ''' enum's zero member for m_intMateType.
    ''' </summary>
    Protected m_sngMateAngle(0) As Single
    Protected m_intMateType(0) As MateType
    Protected m_sngMateCompensateAngle(0) As Single
    '-----------------------
    Protected m_intUnits As ciUnits
    Protected m_strName As String
    Protected m_strFullPathName As String
    Protected m_intMateGroup As Integer
    Protected m_clrColor As System.Drawing.Color
    Protected m_strInternalID As String
    Protected m_blnCreateWithArcs As Boolean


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
        ' Mate groups start at 1, not 0.
        m_intMateGroup = 1
        m_clrColor = objOptions.Color_Default
        m_strInternalID = strInternalID
        m_blnCreateWithArcs = False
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

    ''' <summary>
    ''' List of the Distance for the mate groups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> Public Property dblZDistance() As Double()
        Get
            ' Returns the stored array itself, not a copy, so changing its elements changes this
            ' object's distances.
            Return m_dblZDistance
        End Get
        Set(ByVal dblValue() As Double)
            ' Keeps the caller's array reference, so later edits the caller makes to that array
            ' show up here.
            m_dblZDistance = dblValue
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
    <Browsable(False)> Default Public Property strMate(ByVal Index As Integer) As String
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
    ''' Like dblZDistance, this and sngMateAngle hand out and take in the array by reference.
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
    ''' A number that will identify the mate group
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> Public Property MateGroup() As Integer
        Get
            Return m_intMateGroup
        End Get
        Set(ByVal intValue As Integer)
            m_intMateGroup = intValue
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

    ''' <summary>
    ''' Weather or not articles are used to make the gears. It is more computational intensive for CPU but creates a more evenly curved profile.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> Public Property blnCreateWithArcs() As Boolean
        Get
            Return m_blnCreateWithArcs
        End Get
        Set(ByVal blnValue As Boolean)
            m_blnCreateWithArcs = blnValue
        End Set
    End Property

#End Region

#End Region

End Class
