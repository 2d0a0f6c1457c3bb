''' <summary>
''' Holds a copied set of hub dimensions (projection, hub diameter, chamfer) and a mounting bushing
''' side, as plain read/write properties with no validation or derived values.
''' </summary>
Public Class CopyHub
    Dim m_dblProjection As Double
    Dim m_dblHubDiameter As Double
    Dim m_dblChamfer As Double
    ''' <summary>
    ''' Starts True, so a new instance reads as holding no copy. Setting the dimensions does not
    ''' change it, so callers must set IsEmpty to False themselves.
    ''' </summary>
    Dim m_blnIsEmpty As Boolean = True
    Dim m_BushingSide As HubBore.BushingSide

    Public Property IsEmpty() As Boolean
        Get
            Return m_blnIsEmpty
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsEmpty = Value
        End Set
    End Property

    Public Property dblProjection() As Double
        Get
            Return m_dblProjection
        End Get
        Set(ByVal Value As Double)
            m_dblProjection = Value
        End Set
    End Property

    Public Property dblHubDiameter() As Double
        Get
            Return m_dblHubDiameter
        End Get
        Set(ByVal Value As Double)
            m_dblHubDiameter = Value
        End Set
    End Property

    Public Property dblChamfer() As Double
        Get
            Return m_dblChamfer
        End Get
        Set(ByVal Value As Double)
            m_dblChamfer = Value
        End Set
    End Property

    ''' <summary>
    ''' Groups this property under "z Hub Data" when shown in a PropertyGrid; the other properties
    ''' have no category.
    ''' </summary>
    <System.ComponentModel.Category("z Hub Data")>
    Public Property Mounting_Bushing_Side() As HubBore.BushingSide
        Get
            Return m_BushingSide
        End Get
        Set(ByVal value As HubBore.BushingSide)
            m_BushingSide = value
        End Set
    End Property
End Class
