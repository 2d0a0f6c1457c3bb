' Stores hub and bore settings as serializable state between MatingV1 and MaterialsV1. It holds
' three-slot per-side arrays for hub diameter, projection and fillet, a bore size and chamfer, and
' enum choices for bushing mounting, bushing side and keyway. Every member is a plain stored
' value, so callers set each one directly and nothing keeps them consistent with each other.
Imports System.ComponentModel

<Serializable>
Public MustInherit Class HubBoreV1

    Inherits MatingV1

    ''' <summary>
    ''' Upper bound 2 gives three slots, indices 0 to 2. The accessor passes Index straight through,
    ''' so any other value throws IndexOutOfRangeException, as with the projection and fillet
    ''' arrays.
    ''' </summary>
    Private m_dblHubDiameterSide(2) As Double

    ''' <summary>
    ''' As the Default property, obj(i) on a HubBoreV1-typed reference reaches this array. SpurV1
    ''' declares its own default property, which takes over for references of that type.
    ''' </summary>
    <Browsable(False)>
    Default Public Property dblHubDiameterSide(ByVal Index As Int16) As Double
        Get
            Return m_dblHubDiameterSide(Index)
        End Get
        Set(ByVal Value As Double)
            m_dblHubDiameterSide(Index) = Value
        End Set
    End Property

    Private m_dblHubProjectionSide(2) As Double

    Property dblHubProjectionSide(Index As Int16) As Double
        Get
            Return m_dblHubProjectionSide(Index)
        End Get

        Set(ByVal Value As Double)
            m_dblHubProjectionSide(Index) = Value
        End Set
    End Property

    Private m_dblHubFilletSide(2) As Double

    Property dblHubFilletSide(Index As Int16) As Double
        Get
            Return m_dblHubFilletSide(Index)
        End Get

        Set(ByVal Value As Double)
            m_dblHubFilletSide(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Read from the shared options when an instance is constructed, so a later change to that
    ''' option does not alter bores already created.
    ''' </summary>
    Private m_dblBore As Double = Default1.objOptions.dblDefaultBoreSize

    <Browsable(False)>
    Public Property dblBore() As Double
        Get
            Return m_dblBore
        End Get
        Set(ByVal Value As Double)
            m_dblBore = Value
        End Set
    End Property


    Private m_dblBoreChamfer As Double = 0.01

    <Browsable(False)>
    Public Property dblBoreChamfer() As Double
        Get
            Return Me.m_dblBoreChamfer
        End Get
        Set(ByVal Value As Double)
            Me.m_dblBoreChamfer = Value
        End Set
    End Property

    Private intHub(2) As Boolean

    Private m_MountingStyle As Bushing.MountingStyle = Bushing.MountingStyle.None

    Public Property Mounting_Split_Taper_Bushing() As Bushing.MountingStyle
        Get
            Return Me.m_MountingStyle
        End Get
        Set(ByVal Value As Bushing.MountingStyle)
            Me.m_MountingStyle = Value
        End Set
    End Property

    Private m_intSpurPinionSetScrew As Integer

    Private m_strSS As String

    Private m_blnSS As Boolean

    Private m_strTaperBushing As String

    Private m_BushingSide As HubBore.BushingSide = HubBore.BushingSide.Bushing_on_1st_Side

    Public Property Mounting_Bushing_Side As HubBore.BushingSide
        Get
            Return m_BushingSide
        End Get
        Set(value As HubBore.BushingSide)
            m_BushingSide = value
        End Set
    End Property

    Private m_Keyway As HubBore.BoreKeyway = HubBore.BoreKeyway.Bore_only

    Public Property Keyway As HubBore.BoreKeyway
        Get
            Return m_Keyway
        End Get
        Set(value As HubBore.BoreKeyway)
            m_Keyway = value
        End Set
    End Property

    Private m_BushingModeling As HubBore.BushingModeling = HubBore.BushingModeling.Create_as_component_feature
End Class
