''' <summary>
''' Holds public Boolean switches named after gear quantities, tolerances and Greek symbols, each
''' with a chosen default and no logic. Callers read and write the fields directly, and as a
''' serializable class all of them are kept with the object.
''' </summary>
<Serializable, ComponentModel.DefaultProperty("Gear_Standard")>
Public Class SpurAnnotationV1

    ''' <summary>
    ''' True by default, as are teeth count, diametral pitch, both pressure angles, tooth thickness,
    ''' addendum, dedendum, whole depth, backlash and pins measurement below.
    ''' </summary>
    Public m_blnDiameterPitch As Boolean = True
    Public m_blnDiameterBase As Boolean = False
    Public m_blnDiameterForm As Boolean = False
    Public m_blnDiameterMajor As Boolean = False
    Public m_blnDiameterMinor As Boolean = False
    Public m_blnFilletRadius As Boolean = False
    Public m_blnNumberofTeeth As Boolean = True
    Public m_blnPitchDiametral As Boolean = True
    ''' <summary>
    ''' Switches written without an initializer, such as this one, start False, like the explicit
    ''' False entries above.
    ''' </summary>
    Public m_blnPitchDiametralNormal As Boolean
    Public m_blnModuleTransverse As Boolean
    Public m_blnModuleNormal As Boolean
    Public m_blnPressureAngle As Boolean = True
    Public m_blnPressureAngleNormal As Boolean = True
    Public m_blnToothThickness As Boolean = True
    Public m_blnToothThicknessNormal As Boolean
    Public m_blnPitchCircular As Boolean
    Public m_blnAddendum As Boolean = True
    Public m_blnDedendum As Boolean = True
    Public m_blnWholeDepth As Boolean = True
    Public m_blnModificationAddendum As Boolean
    Public m_blnModificationAddendumCoefficient As Boolean
    Public m_blnBacklash As Boolean = True 'added for GearPro-3D version 2010.1
    Public m_blnMeasurementOverUnderPins As Boolean = True
    Public m_blnRunoutMax As Boolean
    Public m_blnVariationPitch As Boolean
    Public m_blnToleranceToothAlignment As Boolean
    Public m_blnToleranceTotalIndex As Boolean
    Public m_blnToleranceTotalComposite As Boolean
    Public m_blnToleranceToothThickness As Boolean
    Public m_blnToppingAdjustment As Boolean
    Public m_blnAGMAQualityClass As Boolean
    'Symbols
    Public m_blnAlpha As Boolean = True
    ''' <summary>
    ''' Like m_blnAlpha above, each Greek-letter switch through m_blnTheta starts True, while the
    ''' three helix switches after them start False.
    ''' </summary>
    Public m_blnBeta As Boolean = True
    Public m_blnGamma As Boolean = True
    Public m_blnDelta As Boolean = True
    Public m_blnEpsilon As Boolean = True
    Public m_blnZeta As Boolean = True
    Public m_blnEta As Boolean = True
    Public m_blnTheta As Boolean = True
    Public m_blnHelixAngle As Boolean = False
    Public m_blnHelixDirection As Boolean = False
    Public m_blnLead As Boolean = False

End Class
