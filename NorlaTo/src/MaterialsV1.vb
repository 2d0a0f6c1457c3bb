' Adds material data to the hub-and-bore state: a material choice plus strength, stiffness,
' weight, hardness, Poisson's ratio, shrinkage and service-factor numbers. The backing fields are
' Protected, so derived classes can write them directly and bypass the properties. Nothing here
' links the enum to the numbers. Setting Material changes only the enum, so whatever fills the
' numeric properties from a material must run as a separate step.
Imports System.ComponentModel

<Serializable>
Public MustInherit Class MaterialsV1

    Inherits HubBoreV1

    ''' <summary>
    ''' Starts at 1.0. The strength, weight and stiffness fields below have no initializer, so they
    ''' stay 0 until something assigns them.
    ''' </summary>
    Protected m_sngServiceFactor As Single = 1.0

    <Browsable(False)>
    Public Property sngServiceFactor() As Single
        Get
            Return Me.m_sngServiceFactor
        End Get
        Set(ByVal Value As Single)
            Me.m_sngServiceFactor = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the numeric properties here, this one carries no Browsable(False), so a PropertyGrid
    ''' bound to the object lists it.
    ''' </summary>
    Public Property Material() As enmMaterial
        Get
            Return m_enmMaterial
        End Get
        Set(ByVal value As enmMaterial)
            m_enmMaterial = value
        End Set
    End Property

    ''' <summary>
    ''' Declared after the property that uses it, which VB allows. The initializer still runs when
    ''' the instance is constructed, so the value is Steel_1141 until set.
    ''' </summary>
    Protected m_enmMaterial As enmMaterial = enmMaterial.Steel_1141

    Protected m_sngTensileStrengthUltimatePSI As Single

    Protected m_sngSpecificWeightofMaterial As Single

    Protected m_sngModulusOfElasticityKSI As Single

    Protected m_sngSafeBendingStressPSI As Single

    Protected m_sngCompressiveYieldStrengthPSI As Single

    ''' <summary>
    ''' The defaults of 0.3 for Poisson's ratio, 0.0 for shrinkage and 150.0 for Brinell hardness
    ''' hold until overwritten. The setters accept any Single, including negative values.
    ''' </summary>
    Protected m_sngPoissonsRatio As Single = 0.3

    Protected m_sngShrinkageRate As Single = 0.0

    Protected m_sngBrinellHardness As Single = 150.0

    <Browsable(False)>
    Public Property sngShrinkageRate() As Single
        Get
            Return Me.m_sngShrinkageRate
        End Get
        Set(ByVal Value As Single)
            Me.m_sngShrinkageRate = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property sngPoissonsRatio() As Single
        Get
            Return Me.m_sngPoissonsRatio
        End Get
        Set(ByVal Value As Single)
            Me.m_sngPoissonsRatio = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property sngSafeBendingStressPSI() As Single
        Get
            Return Me.m_sngSafeBendingStressPSI
        End Get
        Set(ByVal Value As Single)
            Me.m_sngSafeBendingStressPSI = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property sngCompressiveYieldStrengthPSI() As Single
        Get
            Return Me.m_sngCompressiveYieldStrengthPSI
        End Get
        Set(ByVal Value As Single)
            Me.m_sngCompressiveYieldStrengthPSI = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property sngTensileStrengthUltimatePSI() As Single
        Get
            Return Me.m_sngTensileStrengthUltimatePSI
        End Get
        Set(ByVal Value As Single)
            Me.m_sngTensileStrengthUltimatePSI = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property sngModulusOfElasticityKSI() As Single
        Get
            Return Me.m_sngModulusOfElasticityKSI
        End Get
        Set(ByVal Value As Single)
            Me.m_sngModulusOfElasticityKSI = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property sngSpecificWeightofMaterial() As Single
        Get
            Return Me.m_sngSpecificWeightofMaterial
        End Get
        Set(ByVal Value As Single)
            Me.m_sngSpecificWeightofMaterial = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property sngBrinellHardness() As Single
        Get
            Return Me.m_sngBrinellHardness
        End Get
        Set(ByVal Value As Single)
            Me.m_sngBrinellHardness = Value
        End Set
    End Property

End Class
