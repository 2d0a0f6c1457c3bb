Imports System.Runtime.Serialization.Formatters


''' <summary>
''' Strength sizing for one gear of a pair. Mate data and pair data are read from the objects on
''' frmSizing. Display properties return "External only" for any tooth form other than External.
''' </summary>
<Serializable()> Public Class SpurSizing
    Private m_myS As Spur = New Spur("Either")
    Private m_blnPinion As Boolean
    ''' <summary>
    ''' Shared with GetMinRadiusOfCurvature. It holds data only after
    ''' GetToothThicknessAtCriticalPoint has run with blnRecalulate True.
    ''' </summary>
    Private m_DB() As Double

    Private m_dblRPM As Double

    Private m_dblSafeMaterialStress As Double
    Private m_dblHeightOfLewisParabola As Double
    Property myS As Spur
        Get
            Return m_myS
        End Get
        Set(value As Spur)
            m_myS = value
        End Set
    End Property

    Public Property dblMyParabola() As Double()
        Get
            Return m_dblMyParabola
        End Get
        Set(value As Double())
            m_dblMyParabola = value
        End Set
    End Property
    Private m_dblMyParabola() As Double

    Public Property dblMyParabolaOvershoot() As Double()
        Get
            Return m_dblMyParabolaOvershoot
        End Get
        Set(value As Double())
            m_dblMyParabolaOvershoot = value
        End Set
    End Property
    Private m_dblMyParabolaOvershoot() As Double

    Public Property blnPinion() As Boolean
        Get
            Return m_blnPinion
        End Get
        Set(value As Boolean)
            m_blnPinion = value
        End Set
    End Property

    Public Sub Recalculate()
        Dim t As Double
        Dim h As Double
        Dim LoadPA As Double
        Dim junkone As Double
        Dim dblFocalLength As Double
        Dim junkthree As Double
        Dim junlFormat As Double
        Dim RadCurv As Double
        If frmSizing.objAPSpurGear.intSpurSizingMethod = AssyPosition.eSpurSizingMethod.IterativeFileRadius Then
            ' junlFormat is never assigned, so this extra pass runs with sizing method code 0 and
            ' rebuilds m_DB and the cached statics. The call below then overwrites every output it
            ' uses.
            GetToothThicknessAtCriticalPoint(True, t, h, LoadPA, junkthree, dblFocalLength, junkone, junlFormat)
        End If
        Dim filletradius As Double
        GetToothThicknessAtCriticalPoint(True, t, h, LoadPA, filletradius, dblFocalLength, junkone, frmSizing.objAPSpurGear.intSpurSizingMethod)
        ' Simplified Peterson uses the fillet radius measured from the outline. Every other method
        ' uses the radius stored on the Spur.
        If frmSizing.objAPSpurGear.intSpurSizingMethod = AssyPosition.eSpurSizingMethod.SimplifiedPeterson Then
            RadCurv = filletradius
        Else
            RadCurv = myS.dblFilletRadius
        End If
        dbloFMinRadOfCurvature = RadCurv
        dblsFToothThicknessAtCriticalSection = t ''we will write it right on the speadsheet to save time
        dblhFHeightofLewisParabola = h
        ' The first argument is ByRef and receives the load angle in degrees. LoadPA itself goes
        ' in ByVal and stays in radians.
        dblYtoothFormFactor = dblYlewis(junkthree, t, h, LoadPA) ''Spreadsheet is filled not property if this is not checked
        ' Calling the default property with non-zero sF and hF computes Kf and also caches it in
        ' m_dblKf. Calling it with (0,0,0) reads or writes only that cache.
        ' Kf_StressCorrectionFactor reads the cache.
        dblKf(0, 0, 0) = dblKf(t, h, RadCurv)
        dblJGeometryFactorBending = dblJ(t, h, LoadPA, dblKf(t, h, RadCurv), RadCurv)
        dblIGeometryFactorPitting = dblI()

        If myS.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
            ' dblFocalLength comes from GetToothThicknessAtCriticalPoint. The 1.1 call builds the
            ' overshoot curve, and internal gears pass False.
            Formulas.GetParabolic(dblMyParabolaOvershoot, dblFocalLength, t, 1.1, False)
            Formulas.GetParabolic(dblMyParabola, dblFocalLength, t, 1, False)
        Else
            Formulas.GetParabolic(dblMyParabolaOvershoot, dblFocalLength, t, 1.1, True)
            Formulas.GetParabolic(dblMyParabola, dblFocalLength, t, 1, True)
        End If

    End Sub

    Public Sub New()

    End Sub
    Public Property Torque() As String
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            ' Invalid text leaves the torque unchanged.
            Default1.ExtractSimpleValue(Value, dblValue, 4, blnValid)
            If blnValid Then
                blnValid = False
                dblTorque = dblValue
            End If
        End Set
        Get
            Return Format(dblTorque, "0.0")
        End Get
    End Property

    Public Property dblTorque() As Double
        Set(ByVal Value As Double)
            myS.dblTorque = Value
        End Set
        Get
            Return myS.dblTorque
        End Get
    End Property

    Public Property HorsePower() As String
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            Default1.ExtractSimpleValue(Value, dblValue, 4, blnValid)
            If blnValid Then
                blnValid = False
                ' hp = T * rpm / 63025 with torque in lb-in. 10 hp at 1000 rpm gives 630.25.
                ' Setting this while dblRPM is 0 makes the torque infinite.
                myS.dblTorque = dblValue * 63025 / dblRPM
            End If
        End Set
        Get
            Return Format(dblHorsePower, myS.strDecimals)
        End Get
    End Property


    Public ReadOnly Property dblHorsePower() As Double
        Get
            Return myS.dblTorque * dblRPM / 63025
        End Get
    End Property

    Public Property ToothLoad() As String
        Set(ByVal Value As String)
            ' Commas are stripped so the "#,##0.0" text from the getter parses back.
            Value = Replace(Value, ",", "")
            Dim dblValue As Double
            Dim blnValid As Boolean
            Default1.ExtractSimpleValue(Value, dblValue, 4, blnValid)
            If blnValid Then
                blnValid = False
                dblToothLoad = dblValue
            End If
        End Set
        Get
            Return Format(dblToothLoad, "#,##0.0")
        End Get
    End Property

    ''' <summary>
    ''' 2 * C * N / (Ngear + Npinion). C = 5, N = 20 and 50 teeth total give 4.
    ''' </summary>
    Public ReadOnly Property dblWorkingPitchDiameter() As Double
        Get
            'Cw = ((Mp * (Np + Ng)) / 2cos(ang))
            Return frmSizing.objAPSpurGear.dblCenterDistanceActual * (myS.intNumberOfTeeth / (frmSizing.objSpurGear.intNumberOfTeeth + frmSizing.objSpurPinion.intNumberOfTeeth)) * 2
        End Get
    End Property

    Public Property dblToothLoad() As Double
        Get
            ' Torque over half the working pitch diameter. A torque of 100 on a diameter of 4
            ' gives 50.
            Return dblTorque / (0.5 * dblWorkingPitchDiameter / myS.Inch)
        End Get
        Set(ByVal Value As Double)
            dblTorque = Value * (0.5 * dblWorkingPitchDiameter / myS.Inch)
        End Set
    End Property

    Public ReadOnly Property ToothLoadSafe() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else
                    Return Format(dblToothLoadSafe, "#,##0.0")
            End Select
        End Get
    End Property
    Public Property dblRPM() As Double
        Get
            Return m_dblRPM
        End Get
        Set(value As Double)
            m_dblRPM = value
        End Set
    End Property


    Public ReadOnly Property RPM() As String
        Get
            Return Format(dblRPM, myS.strDecimals)
        End Get

    End Property
    Public ReadOnly Property dblSafeMaterialStress() As Double
        Get
            Return myS.sngSafeBendingStressPSI
        End Get

    End Property
    Public ReadOnly Property PitchLineVelocity() As String
        Get
            Return Format(dblPitchLineVelocity, myS.strDecimals)
        End Get
    End Property
    ''' <summary>
    ''' The factor 0.262 is about pi / 12, giving feet per minute from diameter in inches. D = 4 at
    ''' 1000 rpm gives 1048.
    ''' </summary>
    Public ReadOnly Property dblPitchLineVelocity() As Double
        Get
            'v=3.1416 * D " RPM ÷ 12     has to be in feet per minute.
            Return 0.262 * myS.dblPitchDiameter / myS.Inch * dblRPM
        End Get
    End Property

    Public ReadOnly Property ToothThicknessArea() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblToothThicknessArea, myS.strDecimals & myS.LengthUnits & "^2")
            End Select
        End Get
    End Property

    Private m_dblToothThicknessArea As Double

    Public Property dblToothThicknessArea() As Double
        Set(ByVal Value As Double)
            m_dblToothThicknessArea = Value
        End Set
        Get
            ' Every read recomputes the area and overwrites the stored value, so the setter has no
            ' lasting effect.
            m_dblToothThicknessArea = dblsFToothThicknessAtCriticalSection * myS.dblFaceWidth
            Return m_dblToothThicknessArea
        End Get
    End Property

    Public ReadOnly Property ToothThicknessPSIcap() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblToothThicknessPSIcap, "0.0")
            End Select
        End Get
    End Property

    Public ReadOnly Property dblToothThicknessPSIcap() As Double
        Get
            Return dblToothLoadSafe / (dblToothThicknessArea / myS.Inch ^ 2)
        End Get
    End Property

    Public ReadOnly Property ToothThicknessPSIactual() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblToothThicknessPSIactual, "0.0")
            End Select
        End Get
    End Property

    Public ReadOnly Property dblToothThicknessPSIactual() As Double
        Get
            Return dblToothLoad / (dblToothThicknessArea / myS.Inch ^ 2)
        End Get
    End Property

    Public ReadOnly Property dblToothLoadSafe() As Double
        Get
            ' Lewis safe load with the velocity factor 600 / (600 + V). With stress 10000, F = 1,
            ' Y = 0.3, P = 10, V = 600 and Inch = 1 this gives 300 * 0.5 = 150.
            Return dblSafeMaterialStress * (myS.dblFaceWidth / myS.Inch) * dblYtoothFormFactor / (myS.dblDiametralPitch / myS.Inch) * (600 / (600 + dblPitchLineVelocity)) / myS.Inch '- has to be in feet per minute.
        End Get
    End Property
#Region "Property Y Tooth Form Factor (Yibbitt Y)"

    Public ReadOnly Property Y_ToothFormFactor() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblYtoothFormFactor, "0.0000")
            End Select
        End Get
    End Property


    Public Property dblYtoothFormFactor() As Double
        Set(ByVal Value As Double)

            m_dblYtoothFormFactor = Value

        End Set
        Get

            Return m_dblYtoothFormFactor
        End Get
    End Property
    Private m_dblYtoothFormFactor As Double


#End Region

    Public ReadOnly Property J_GeometryFactorBending() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblJGeometryFactorBending, "0.0000")
            End Select
        End Get
    End Property
    Public Property dblJGeometryFactorBending() As Double
        Set(ByVal Value As Double)

            m_dblJGeometryFactorBending = Value

        End Set
        Get

            Return m_dblJGeometryFactorBending
        End Get
    End Property
    Private m_dblJGeometryFactorBending As Double


    Public ReadOnly Property I_GeometryFactorPitting() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is = Spur.ExternalInternalRack.External
                    Return Format(dblIGeometryFactorPitting, "0.00000")

                Case Else
                    Return "External only"

            End Select
        End Get
    End Property
    Public Property dblIGeometryFactorPitting() As Double
        Set(ByVal Value As Double)

            m_dblIGeometryFactorPitting = Value

        End Set
        Get

            Return m_dblIGeometryFactorPitting
        End Get
    End Property
    Private m_dblIGeometryFactorPitting As Double

#Region "Property Height of Lewis Parabola  (hF)"

    Public ReadOnly Property hF_HeightofLewisParabola() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblhFHeightofLewisParabola, myS.strDecimals & myS.LengthUnits)
            End Select
        End Get
    End Property

    ''Working height of the Lewis Parabola. 2/3 of working distance. There are tables to determine this number from Ag.
    Public Property dblhFHeightofLewisParabola() As Double
        Set(ByVal Value As Double)

            m_dblhFHeightofLewisParabola = Value

        End Set
        Get

            Return m_dblhFHeightofLewisParabola
        End Get
    End Property
    Private m_dblhFHeightofLewisParabola As Double
#End Region


    ReadOnly Property Ch() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblCh, "0.0000")
            End Select
        End Get
    End Property
    Public ReadOnly Property Kpsi() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblKu, "0.0000")
            End Select

        End Get
    End Property

    ReadOnly Property mN() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblmN, "0.000000")
            End Select
        End Get
    End Property

    ReadOnly Property mF() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblmF, "0.000000")
            End Select
        End Get
    End Property


    Public ReadOnly Property Kf_StressCorrectionFactor() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblKf(0, 0, 0), "0.0000")
            End Select

        End Get
    End Property


#Region "Property Tooth Thickness at the Critical Section (sF)"

    Public ReadOnly Property sF_ToothThicknessAtCriticalSection() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblsFToothThicknessAtCriticalSection, myS.strDecimals & myS.LengthUnits)
            End Select

        End Get
    End Property

    ''Working Tooth thickness at the critical section (sF Local Dimension) of the Lewis parabolas. There are tables to determine this number from 2/3 of working distance.
    Public Property dblsFToothThicknessAtCriticalSection() As Double
        Set(ByVal Value As Double)

            m_dblsFToothThicknessAtCriticalSection = Value

        End Set
        Get

            Return m_dblsFToothThicknessAtCriticalSection
        End Get
    End Property
    Private m_dblsFToothThicknessAtCriticalSection As Double
#End Region

#Region " Property Minimum Radius Of Curvature (oF)"

    Public ReadOnly Property oF_MinRadOfCurvature() As String
        Get

            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else
                    Return Format(dbloFMinRadOfCurvature, myS.strDecimals & myS.LengthUnits)
            End Select
        End Get

    End Property

    Public Property dbloFMinRadOfCurvature() As Double
        Set(ByVal Value As Double)

            m_dbloFMinRadOfCurvature = Value

        End Set
        Get

            Return m_dbloFMinRadOfCurvature
        End Get
    End Property
    Private m_dbloFMinRadOfCurvature As Double
#End Region

    ''Points B and G are intersets of the Lewis Parabola with the line drawn at the base of the tooth.

    ''Based on radiuses, find the enter load line diameter of the tooth based upon the previous gear in the train.
    ''The Spur Public Property for Center Load Diameter will automatically move and stop before the root of the tooth.
    ''hF = working height of the Lewis Parabola
    ''sF = tooth thickness of the Lewis Parabola at the left
    ''Also build the Lewis Parabola's to be used in the Stress Correction Factor
    Public Function GetTopOfParabula(ByRef LoadPA As Double) As Double
        ' GetTopOfParabula returns the radius at which the load line through the tooth tip corner
        ' crosses the tooth centreline. The pressure angle at that radius is returned in LoadPA,
        ' in radians. Any loading type other than CenterLoad or HPSTC leaves majorDiameter at 0.
        Dim ToothThicknessAtMajorDiameter As Double ''in Radians
        Dim majorDiameter As Double


        'Note DBV as the angle at b and the angle at e intersect at a point defined as G
        ''*************************Object Spur Gear
        If myS.External_Internal_Rack = Spur.ExternalInternalRack.External Then
            Select Case myS.intLoadingType
                Case Is = LoadingType.Loading_at_Tip
                    ToothThicknessAtMajorDiameter = myS.dblToothThicknessAtMajorDiameter
                    majorDiameter = myS.dblMajorDiameter

                Case Is = LoadingType.Loading_at_HPSTC 'Highest Point of Single Tooth Contact
                    ToothThicknessAtMajorDiameter = myS.dblToothThicknessAtHPSTC(frmSizing.objSpurPinion, frmSizing.objAPSpurGear)

                    If blnPinion Then
                        majorDiameter = frmSizing.objAPSpurGear.dblHPSTC(Spur.eGearPosition.Pinion)
                    Else
                        majorDiameter = frmSizing.objAPSpurGear.dblHPSTC(Spur.eGearPosition.Gear)
                    End If
            End Select

            ' Pressure angle at the loading diameter. With D = 4.4 and Db = 3.7588 this is 0.5475
            ' rad.
            Dim angAC As Double = Formulas.ArcCos(myS.dblBaseDiameter / majorDiameter)
            ' Half the angular tooth thickness seen from the centre. With t = 0.1 and D = 4.4 this
            ' is 0.0227 rad.
            Dim angBC As Double = Formulas.ArcSin(ToothThicknessAtMajorDiameter / 2 / (majorDiameter / 2)) ''in radians 1 Radian = 57.3 degrees
            Dim angBCA As Double = angAC - angBC
            Dim lengthFB As Double = Math.Tan(angBCA) * ToothThicknessAtMajorDiameter / 2
            ' Continuing the example: FB = 0.05 * tan(0.5248) = 0.0290 and BD = 2.1994 - 0.0290 =
            ' 2.1705.
            Dim lengthBD As Double = Math.Sqrt((majorDiameter / 2) ^ 2 - (ToothThicknessAtMajorDiameter / 2) ^ 2) - lengthFB
            ' The result is arccos(1.8794 / 2.1705), about 30 degrees for the example. Db / 2 / BD
            ' must stay at or below 1.
            LoadPA = Formulas.ArcCos(myS.dblBaseDiameter / 2 / lengthBD)

            Return lengthBD
        Else
            Select Case myS.intLoadingType
                Case Is = LoadingType.Loading_at_Tip
                    ToothThicknessAtMajorDiameter = myS.dblToothThicknessAtMajorDiameter
                    ' Internal teeth carry their tips at the minor diameter, so that diameter
                    ' takes the place of the major one here.
                    majorDiameter = myS.dblMinorDiameter

                Case Is = LoadingType.Loading_at_HPSTC 'Highest Point of Single Tooth Contact
                    ToothThicknessAtMajorDiameter = myS.dblToothThicknessAtHPSTC(frmSizing.objSpurPinion, frmSizing.objAPSpurGear)

                    If blnPinion Then
                        majorDiameter = frmSizing.objAPSpurGear.dblHPSTC(Spur.eGearPosition.Pinion)
                    Else
                        majorDiameter = frmSizing.objAPSpurGear.dblHPSTC(Spur.eGearPosition.Gear)
                    End If
            End Select

            Dim angAC As Double = Formulas.ArcCos(myS.dblBaseDiameter / majorDiameter)
            Dim angBC As Double = Formulas.ArcSin(ToothThicknessAtMajorDiameter / 2 / (majorDiameter / 2)) ''in radians 1 Radian = 57.3 degrees
            Dim angBCA As Double = angAC - angBC
            Dim lengthFB As Double = Math.Tan(angBCA) * ToothThicknessAtMajorDiameter / 2
            Dim lengthBD As Double = Math.Sqrt((majorDiameter / 2) ^ 2 - (ToothThicknessAtMajorDiameter / 2) ^ 2) - lengthFB

            LoadPA = Formulas.ArcCos(myS.dblBaseDiameter / 2 / lengthBD)


            Return lengthBD


        End If
    End Function


    ''' <summary>
    ''' Finds the critical section of the Lewis parabola from the tooth outline in m_DB and returns
    ''' its thickness t and height h through ByRef arguments. With blnRecalulate False nothing is
    ''' computed: the values cached by the last True call are returned and the result is always
    ''' True. The result is False when no stopping point is found. In that case the ByRef arguments
    ''' keep whatever the caller passed in.
    ''' </summary>
    Public Function GetToothThicknessAtCriticalPoint(blnRecalulate As Boolean, ByRef t As Double, ByRef h As Double, ByRef LoadPA As Double, ByRef RadiusCurvature As Double, ByRef FocalLength As Double, ByRef TopOfParola As Double, intSpurSizingMethod As Short) As Boolean
        ' Static locals in an instance method belong to each SpurSizing object. They hold the last
        ' successful result for the blnRecalulate False path, and they keep it even after a later
        ' search fails.
        Static myT As Double
        Static myH As Double
        Static myLoadPA As Double
        Static myFocalLength As Double
        Static myTopOfParola As Double
        Static myRadiusCurvature As Double
        Dim i As Integer
        Dim n As Integer
        Dim CLP As Double
        Dim CLPP As Double
        Dim LastY As Double
        Dim lastRotang As Double
        Dim lastC As Double
        If blnRecalulate Then
            Dim myBasicRotationAngle As Double
            Dim OneParabolaMajorDiameter As Double

            ' Half of the angular tooth pitch 360/N. For 20 teeth this is 9.
            myBasicRotationAngle = 180 / myS.intNumberOfTeeth


            ''force the tooth to be vertical first

            ''we are on a globalized angle

            'First, I need to use the focal length "y" to locate my points "e" at a point at which I want to measure the focal length. 
            'Do not evaluate points left of the focal length of the Lewis parabola.  
            'Therefore, it must be a global value. By the same token, 
            'in order to evaluate all points right of "y", I have to find the focal length angle of "A'". That is local; therefore, 
            'I can use the ArcTAN function.

            ''Based on radiuses, find the enter load line diameter of the tooth based upon the previous gear in the train.
            ''The Spur Public Property for Center Load Diameter will automatically move and stop before the root of the tooth.

            ''hF = working height of the Lewis Parabola
            ''sF = tooth thickness of the Lewis Parabola at the left
            ''Also build the Lewis Parabola's to be used in the Stress Correction Factor
            If intSpurSizingMethod = AssyPosition.eSpurSizingMethod.SimplifiedPeterson Then
                ''Work with top part of teeth
                Formulas.CreateToothArray(myS, m_DB, True, 0, 0, frmSizing.chbMinimumToothThickness.Checked)

            Else
                ' m_DB is rebuilt on every recalculation as a flat array of x,y pairs: even index
                ' x, odd index y. GetMinRadiusOfCurvature reads the same array, so it is only
                ' valid after this fill and the rotation below.
                Formulas.CreateToothArray(myS, m_DB, True, 0, 0, frmSizing.chbMinimumToothThickness.Checked)
            End If
            ''Locate the top of the Lewis parabula by calculating the Dia and the angle of AB
            OneParabolaMajorDiameter = GetTopOfParabula(myLoadPA)

            ''In order to make the measurement, the graph must be centered at zero.
            'Therefore, I will center it by moving left one-half of the top of the Lewis parabola.
            ''Half of the length of the top of the lewis Parabola
            myTopOfParola = OneParabolaMajorDiameter * 2

            ''***enter all the values of xy1 which is really a dimention by "n" to integers to find out where we stopped relative to zero and relative to the point on the lewis parabola.
            ''Kind of like picking up a ruler on the left and finding the xy set on the ruler.
            For n = 0 To m_DB.Length - 1 Step 2
                ''1 Radion = 57.3 degrees, 
                ' ^^1. Each tooth pass is 120 degrees.

                DrawRoutines.RotatePointDBL(m_DB(n + 0), m_DB(n + 1), 0, 0, myBasicRotationAngle)

            Next n

            ''enter all the values of xy1 which is really a dimention by "n" to integers to find out where we stopped relative to zero and relative to the point on the lewis parabola.
            ''Kind of like picking up a ruler on the left and finding the xy set on the ruler.
            'https://en.wikipedia.org/wiki/Lewis_Form_Factor


            If intSpurSizingMethod = AssyPosition.eSpurSizingMethod.SimplifiedPeterson Then
                'Using Mathematical Peterson
                For i = m_DB.Length / 2 To m_DB.Length - 1 Step 2
                    ''Create an angle for f and C of the triangle (a) (b) (c)
                    ''We know f would be x because if the point @ st = 0 and the right side of the Lewis parabola = 60 deg then both the sides 
                    Dim C As Double = (myTopOfParola / 2) - m_DB(i - 1)
                    ''We know c would be the m_DB(i) times the scale
                    Dim f As Double = m_DB(i)
                    ' C is the distance along the tooth centreline from the load point down to
                    ' this outline point, because myTopOfParola is twice the radius from
                    ' GetTopOfParabula. f is the half thickness there.
                    Dim rotang As Double = Math.Atan(f / 2 / C) '' in radians
                    Dim b As Double = f / Math.Sin(rotang * 2)
                    ' This reduces to CL = f^2 / (2*C). For f = 0.1 and C = 0.3: rotang = 0.1651,
                    ' b = 0.3083, CL = 0.0167. The parabola through the load point that touches
                    ' the outline has the smallest such value, so the scan looks for the minimum.
                    Dim CL As Double = (b - C) * 2  'x 2 because we are working with diameter
                    ''We know the formula for the Lewis parabola and we know the values of c and the formula title is Right of (b). 
                    ''Therefore we can solve for b. (c) stored value is m_DB(i). When we get to the width of the first yRight larger than the stored value of y (B), we stop and determine that is the load line.
                    ''Find the load line first and use the value to find the arc tangent that the load opposite angle is on. 

                    ' ^^1. Center Load Diameter of the gear
                    ''With tooth flat and vertical according to the sides:
                    ' ^1. PA load must be given back to load it in by the equation of the circle of the point G.
                    ' ^2. the Angle A0' is the drive pully angle of the load line angle. 
                    ''SWITCH FROM THIS TO FORCE THE TOOTH UP REVERSE OF EARLIER
                    If CLP <> 0 Then
                        ' CLP = 0 marks "no previous point", so the first point never stops the
                        ' scan. The scan stops on the first increase, which puts the minimum at
                        ' the previous point. t and h are therefore averaged over the previous and
                        ' current points.
                        If CLP < CL Then

                            ' With f = LastY = 0.1 and C = 0.3 this gives h = 0.2 / 4 / 0.1667 =
                            ' 0.3, which is C. t = 0.2 is the full thickness, because both values
                            ' are half thicknesses.
                            Dim YP As Double = (f + LastY) / 4 / Math.Tan((rotang + lastRotang) / 2)
                            myT = Math.Abs(f + LastY)
                            myFocalLength = Math.Abs((CLP + CL) / 4)

                            ' This must run after the rotation above, because it reads m_DB. Only
                            ' this branch measures the fillet radius from the outline.
                            myRadiusCurvature = GetMinRadiusOfCurvature
                            myH = YP
                            ''Separate Indicator for theCenter Load Diameter
                            ' ^^1. Center Load Diameter of the gear
                            ' ^^2. use the focal length to find the bending moment angle of (a) = to A'. (see spreatsheet page 2).
                            ' ^^3. the length of the tilt tooth is always a constant
                            t = myT
                            h = myH
                            FocalLength = myFocalLength
                            LoadPA = myLoadPA
                            TopOfParola = myTopOfParola / 2
                            RadiusCurvature = myRadiusCurvature


                            ' This can only narrow t and h between the two bracketing points. When
                            ' it finds no crossing, the coarse values set just above stand. Its
                            ' return value is ignored.
                            RefineCriticalSection(myTopOfParola, Math.Abs(f), Math.Abs(LastY), C, lastC, t, h)
                            Return True ''We Succeded on this attempt
                        End If
                    End If

                    lastC = C
                    LastY = f
                    lastRotang = rotang
                    CLPP = CLP
                    CLP = CL
                Next i
            Else

                ' Odd i indexes y and i - 1 indexes the matching x. The whole array is scanned,
                ' while the branch above scans only from the midpoint on.
                For i = 1 To m_DB.Length - 1 Step 2
                    ''Create an angle for f and C of the triangle (a) (b) (c)
                    ''We know f would be x because if the point @ st = 0 and the right side of the Lewis parabola = 60 deg then both the sides 
                    Dim C As Double = (myTopOfParola / 2) - m_DB(i - 1)
                    ''We know c would be the m_DB(i) times the scale
                    Dim f As Double = m_DB(i)
                    Dim rotang As Double = Math.Atan(f / 2 / C) '' in radians
                    Dim b As Double = f / Math.Sin(rotang * 2)
                    Dim CL As Double = (b - C) * 2  'x 2 because we are working with diameter
                    ''We know the formula for the Lewis parabola and we know the values of c and the formula title is Right of (b). 
                    ''Therefore we can solve for b. (c) stored value is m_DB(i). When we get to the width of the first yRight larger than the stored value of y (B), we stop and determine that is the load line.
                    ''Find the load line first and use the value to find the arc tangent that the load opposite angle is on. 

                    ' ^^1. Center Load Diameter of the gear
                    ''With tooth flat and vertical according to the sides:
                    ' ^1. PA load must be given back to load it in by the equation of the circle of the point G.
                    ' ^2. the Angle A0' is the drive pully angle of the load line angle. 
                    ''SWITCH FROM THIS TO FORCE THE TOOTH UP REVERSE OF EARLIER
                    ' Points above the load point (C < 0) give a negative CL, so the scan starts below it.
                    If CLP > 0 Then
                        If CLP < CL Then
                            Dim YP As Double = (f + LastY) / 4 / Math.Tan((rotang + lastRotang) / 2)
                            myT = Math.Abs(f + LastY)
                            myFocalLength = Math.Abs((CLP + CL) / 4)

                            ' This is the value stored by the previous Recalculate, or 0 before
                            ' the first one. It is not measured from the current outline.
                            myRadiusCurvature = dbloFMinRadOfCurvature
                            myH = YP
                            ''Separate Indicator for theCenter Load Diameter
                            ' ^^1. Center Load Diameter of the gear
                            ' ^^2. use the focal length to find the bending moment angle of (a) = to A'. (see spreatsheet page 2).
                            ' ^^3. the length of the tilt tooth is always a constant
                            t = myT
                            h = myH
                            FocalLength = myFocalLength
                            LoadPA = myLoadPA
                            TopOfParola = myTopOfParola / 2
                            RadiusCurvature = myRadiusCurvature


                            RefineCriticalSection(myTopOfParola, Math.Abs(f), Math.Abs(LastY), C, lastC, t, h)
                            Return True ''We Succeded on this attempt
                        End If
                    End If

                    lastC = C
                    LastY = f
                    lastRotang = rotang
                    CLPP = CLP
                    CLP = CL
                Next i
            End If


        Else
            ' Cached values from the last successful recalculation.
            t = myT
            h = myH
            FocalLength = myFocalLength
            LoadPA = myLoadPA
            TopOfParola = myTopOfParola / 2
            RadiusCurvature = myRadiusCurvature
            Return True
        End If

        ''This tooth is as close ot the load line as we can get

        ' ^^3. the other leg of the Lewis parabola = the Tooth Thickness
        Return False
    End Function

    ''' <summary>
    ''' Subdivides the interval between the last two scanned points into 20 equal steps and repeats
    ''' the CL rising test. t and h are changed only when the test fires, so False leaves the
    ''' caller's values intact.
    ''' </summary>
    Private Function RefineCriticalSection(myTopOfParola As Double, Y As Double, lastY As Double, X1 As Double, lastX1 As Double, ByRef t As Double, ByRef h As Double) As Boolean
        ''Twenty tries to 3 decimals
        Dim loopcount As Short = 20
        Dim lastC As Double
        Dim lastRotang As Double
        Dim prevY As Double
        Dim CLP As Double
        For i As Short = 1 To loopcount
            Dim c As Double

            c = lastX1 - ((lastX1 - X1) * (i / loopcount))
            ''We know c would be the m_DB(i) times the scale
            Dim y2 As Double = lastY - ((lastY - Y) * (i / loopcount))
            Dim rotang As Double = Math.Atan(y2 / 2 / c) '' in radians
            Dim b As Double = y2 / Math.Sin(rotang * 2)
            Dim CL As Double = (b - c) * 2
            ' As in the coarse scan, the first step has no predecessor and cannot stop the search.
            ' A crossing needs at least two steps.
            If CLP <> 0 Then
                If CLP < CL Then

                    ' Sum of two successive half thicknesses gives the full thickness.
                    t = Math.Abs(y2 + prevY)
                    h = lastX1 - ((lastX1 - X1) * (i / loopcount))

                    Return True

                End If
            End If

            lastC = c
            prevY = y2
            CLP = CL
            lastRotang = rotang
        Next
        Return False
    End Function

    Public ReadOnly Property dblu As Double
        Get
            Return myS.dblHelicalAngle * DegToRad
        End Get
    End Property

#Region "Property Helicoid Dynamic Factor (Ku)"

    Public ReadOnly Property dblKu() As Double
        Get
            ' With mF at or below 1, including every spur gear, Ku is 1.
            If dblmF <= 1 Then
                Return 1
            Else
                Dim tempx As Double = dblur
                Dim tempx1 As Double = dblu 'This is the helicoid angle. It is the nback side of the helicoid.
                Dim tempx2 As Double = Math.Cos(tempx) * Math.Cos(tempx1)
                If tempx2 < 1 Then
                    Return tempx2
                Else
                    Return tempx2
                End If
            End If


        End Get
    End Property

#End Region



    ''Friction Angle
    ''The profile of the helicoid tooth affects the tangent begin angle of the load angle.
    ''The trasverse specific pressure line angle walks the tangent angle of the driven gear down away from 
    ''Used in finding the Helicoid Dynamic Factor (Ku)
    ''Use this function only in the section that is related to the Helicoid Dynamic Factor (Ku)
    ''Based upon the fact you have a friction angle when it comes to the bote and cresting of the helicoid teeth
    ReadOnly Property dblur() As Double
        Get
            ' Returns 0 instead of dividing by a zero cosine.
            If Math.Cos(dblAr) = 0 Then
                Return 0
            Else
                Return Math.Atan(Math.Tan(dblub) / Math.Cos(dblAr))
            End If

        End Get
    End Property
    'Center Distance
    ReadOnly Property dblCr() As Double
        Get
            Return frmSizing.objAPSpurGear.dblCenterDistanceActual
        End Get
    End Property

#Region "Property LINE OF ACTION pressure ANGLE (Ar)"
    ' Pressure angle along line of action for nonstandard spur gears 

    ReadOnly Property dblAr() As Double
        Get
            ' When the center distance is zero this returns 99 instead of dividing. That value
            ' still reaches Cos in dblur and dblI.
            If dblCr <> 0 Then
                If frmSizing.objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                    Return Formulas.ArcCos((dblRb2 - dblRb1) / dblCr)
                End If
                Return Formulas.ArcCos((dblRb2 + dblRb1) / dblCr)
            Else
                Return 99
            End If

        End Get
    End Property
#End Region


#Region "Property pressure angle BASE CIRCLE Rb1"

    'Most Important is that the BASE CIRCLE Rb1 must be less than the parent diameter d2 of the pinion.
    'Occasionally we see an interference issue.
    'However, which one do you use, the gear or the pinion.  Actually only when I am working with a rack and pinion where the rack is making 
    'the pinion rotate.  

    ' Base circle radius for gear on shaft 2
    ReadOnly Property dblRb2() As Double
        Get
            Return frmSizing.objSpurGear.dblBaseDiameter / 2
        End Get
    End Property


    ' Base circle radius for pinion on shaft 1
    ReadOnly Property dblRb1() As Double
        Get
            Return frmSizing.objSpurPinion.dblBaseDiameter / 2
        End Get
    End Property
#End Region

#Region "Property Base right triangle angle (ub)"
    ReadOnly Property dblub() As Double
        Get

            Dim tempx As Double = dblpN
            'return the base right triangle angle dblnb
            Dim tempx1 = (dblpb * frmSizing.objSpurGear.dblNormalPitch)
            ' Ratios at or above 1 return 0, keeping ArcCos in range.
            If tempx / tempx1 >= 1 Then
                Return 0
            Else
                Return Formulas.ArcCos(tempx / tempx1)
            End If

        End Get
    End Property
#End Region

    ''Working base pitch
    ReadOnly Property dblpb() As Double
        Get
            ' pi * Db / N. Db = 3.7588 and 20 teeth give 0.5904.
            Return 2 * Math.PI * myS.dblBaseDiameter / 2 / myS.intNumberOfTeeth
        End Get
    End Property

    ReadOnly Property intn1() As Integer
        Get
            Return frmSizing.objSpurPinion.intNumberOfTeeth
        End Get
    End Property

    ''Working Transverse base pitch, It is the length of the line parallel to the base circle between the two consecutive points of contact
    ''With theoretically perfect outline there is a single point of contact
    ''To determine if the specified parallel has more than one pair of teeth in contact at any time you have to take tooth interference into account
    ReadOnly Property dblpN() As Double
        Get
            Return Math.PI * Math.Cos(dblAn)
        End Get
    End Property


#Region "NORMAL PRESSURE ANGLE (an)"
    'k = 1 For 20 deg pressure angle gears, k = 0.6 for 14.5 deg
    ReadOnly Property dblAn() As Double
        Get
            Return myS.dblNormalPressureAngle * DegToRad
        End Get
    End Property
#End Region

#Region "Property Face Load Distribution Factor (mF)"
    ''The face-load distribution factor modifies the stress equation 
    ''to reflect nonuniform distribution of load across the 
    ''line of contact.
    ReadOnly Property dblmF() As Double
        ''Face Load Distribution stress Factor (mF)
        Get

            ' mF = F * Pn * sin(helix) / pi. F = 1, Pn = 10 and 15 degrees give 0.824. Spur gears
            ' return 0 before dblPx would divide by sin(0).
            If myS.isHelical Then
                'k = 0.8 For 20 deg pressure angle gears, k = 0.6 for 14.5 deg
                Dim tempx As Double = (myS.dblFaceWidth) * myS.dblNormalPitch
                Return tempx / dblPx
            End If
            Return 0
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The narrower of the two face widths. Spur gears return 0.
    ''' </summary>
    ReadOnly Property dblF() As Double
        ''The face-load distribution factor modifies the stress equation 
        ''to reflect nonuniform distribution of load across the 
        ''line of contact.
        Get

            If myS.isHelical Then
                If frmSizing.objSpurPinion.dblFaceWidth < frmSizing.objSpurGear.dblFaceWidth Then
                    Return frmSizing.objSpurPinion.dblFaceWidth
                Else
                    Return frmSizing.objSpurGear.dblFaceWidth
                End If

            End If
            Return 0
        End Get
    End Property
    ReadOnly Property dblLmin() As Double
        ''We need two brand new variables that go with the face load distribution for the friction of the helical: line of minimum length in the plane of rotation and
        ''the helical angle at pitch circle.
        Get
            If myS.isHelical Then
                ' Minimum length of contact line. The branch depends on whether the fractional
                ' parts na + nr stay at or below 1. For example, mF = 2.3 gives na = 0.3.
                If dblna <= 1 - dblnr Then
                    'k = 1.0 for 20 deg pressure angle gears k = 0.75 for 14.5 deg subtract the -na x Q, where
                    Dim tempx As Double = dblmp * dblF - dblna * dblnr * (dblPx / frmSizing.objSpurGear.dblNormalPitch)
                    Dim tempx1 As Double = Math.Cos(dblub)
                    ' A zero numerator or cosine falls back to the face width instead of dividing.
                    ' Only this branch has the guard.
                    If tempx = 0 Or tempx1 = 0 Then Return dblF
                    Return tempx / tempx1
                Else
                    Dim tempx = dblmp * dblF - (1 - dblna) * (1 - dblnr) * (dblPx / frmSizing.objSpurGear.dblNormalPitch)
                    Dim tempx1 As Double = Math.Cos(dblub)
                    Return tempx / tempx1
                End If
            Else
                ''Hey all we are doing is crudely finding out how many rotational pitches there are
                If dblmp < 2 Then Return dblF

                Return dblF
            End If


        End Get
    End Property
#Region "Property Axial Pitch Circle of Work Gear at Helical Angle"

    Public ReadOnly Property dblPx() As Double
        Get
            Return Math.PI / Math.Sin(myS.dblHelicalAngle * DegToRad)
        End Get
    End Property

#End Region

    ReadOnly Property dblna() As Double
        Get
            Return dblmF - Math.Truncate(dblmF)
        End Get
    End Property
    ReadOnly Property dblnr() As Double
        ''pitch line velocity must be less than 1000 meters. We can ue the fact that m el cat or whatever it was that made the 
        ''value forces it to be less than 1. We will assume that the pitch line velocity is less than 1000 meters
        ''All we are doing is separating the ratio into numbers to the left of the decimal and numbers to the right of the decimal.
        Get
            Return dblmp - Math.Truncate(dblmp)
        End Get
    End Property

    ''' <summary>
    ''' Length of contact over base pitch. Z = 1.0 and pb = 0.6 give 1.667.
    ''' </summary>
    ReadOnly Property dblmp() As Double
        ''The Axial Contact Ratio (mp), which is the face width divided by the axial pitch during axial pitch (Px)
        Get
            Dim mySide As Double
            Dim myLength As Double
            Dim myLoadPDdeg As Double
            Dim myLoadPDcen As Double
            Dim myTop As Double
            Dim mym3 As Double
            Dim myZ As Double
            Dim myLPSTC As Double = dblLPSTC(True, mySide, myLength, myLoadPDdeg, myLoadPDcen, myTop, mym3, myZ)
            ' dblpb depends on this gear's base diameter and tooth count, while Z is always
            ' computed for the pinion.
            Return myZ / dblpb
        End Get
    End Property


    ReadOnly Property dblmN() As Double
        ''Load distribution factor
        Get
            Dim angl As Double
            Dim dblC2 As Double
            Dim dblLoadPDdeg As Double
            Dim dblLoadPDcen As Double
            Dim dblTop As Double
            Dim dblm3 As Double
            Dim dblz As Double

            If myS.isHelical Then
                Dim lspin As Double = dblLPSTC(True, angl, dblC2, dblLoadPDdeg, dblLoadPDcen, dblTop, dblm3, dblz)



                Dim tempx As Double = myS.dblCirclePitch * Math.Cos(myS.dblNormalPressureAngle * DegToRad)
                ''For conant load on tooth (P): 
                If dblmF <= 1 Then Return 1
                ' Only helical pairs with mF above 1 spread the load. All other pairs return 1.
                Return dblF / dblLmin
            End If
            Return 1
        End Get
    End Property

    ''' <summary>
    ''' All ByRef outputs are lengths along the line of action, measured from the pinion base
    ''' tangent. C6 is the whole tangent-to-tangent length, C5 runs to the pinion tip, C1 to the
    ''' mate's tip, C2 = C5 - pb and C4 = C1 + pb. Z = C5 - C1 is the length of contact. The ArcCos
    ''' arguments must not exceed 1.
    ''' </summary>
    Public Function dblLPSTC(blnPinion As Boolean, ByRef C1 As Double, ByRef C2 As Double, ByRef C3 As Double, ByRef C4 As Double, ByRef C5 As Double, ByRef C6 As Double, ByRef Z As Double) As Double
        Dim myAn As Double
        myAn = frmSizing.objAPSpurGear.dblWorkingPressureAngle(frmSizing.objAPSpurGear, frmSizing.objAPSpurPinion)

        ''Add all the trig functions that can be computed first
        ''********Known*********
        Dim NPin As Short = frmSizing.objSpurPinion.intNumberOfTeeth
        Dim NGear As Short = frmSizing.objSpurGear.intNumberOfTeeth

        ''(a)
        Dim myRa As Double = NGear / NPin
        ''(b) RP
        Dim RpPin As Double = frmSizing.objSpurPinion.dblPitchDiameter / 2
        Dim RpGear As Double = RpPin * myRa
        ''(a)
        Dim myAng As Double = frmSizing.objSpurGear.dblPressureAngle * DegToRad

        ''Now switch to the work hyp
        Dim dblH As Double = Math.Atan(Math.Tan(myAng) / myRa)
        'These are the values actually used in the equations
        Dim RbPin = RpPin * Math.Cos(myAng)

        Dim RbGear As Double = RbPin * myRa
        Dim dblCWD As Double = frmSizing.objAPSpurGear.dblCenterDistanceActual

        Dim dblCWDpAng As Double
        If frmSizing.objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.External Then
            dblCWDpAng = Formulas.ArcCos((RbGear + RbPin) / dblCWD)
        Else
            dblCWDpAng = Formulas.ArcCos((RbGear - RbPin) / dblCWD)
        End If
        ''We want to compute the amount from e to d and we want to compute the angle dea
        '(a) = 2π(rb)/N                Circle pitch of whichever one is called today’s sprocket.  
        '(b) = πcos(a)/(Pd)                            'Pd is not the same as the other diametral pitch ma formula
        ''**********Solve for the lines and angles of the triangle ade****************
        ''********Solve for ad*******
        Dim dblcp As Double = 2 * Math.PI * RbPin / NPin

        ''********Solve for ad*******
        Dim angapd As Double = Math.PI * Math.Cos(myAng) / frmSizing.objSpurGear.dblDiametralPitch
        Dim PAngADc As Double = Formulas.ArcCos(angapd / dblcp)

        ''********Solve for de*******

        '(b) 
        'This is a repeat of pitch diameter becuse the origon of the circle is same

        Dim myR As Object
        If frmSizing.objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.External Then
            myR = frmSizing.objSpurGear.dblMajorDiameterForLineOfAction / 2 'RADIUS of pinion addinedum

        Else
            myR = frmSizing.objSpurGear.dblMinorDiameter / 2
        End If
        Dim Rpinion As Double = frmSizing.objSpurPinion.dblMajorDiameterForLineOfAction / 2 'RADIUS of pinion addinedum


        ''A' + K + R' + K + R "
        ''(k) = ab * tan(an)
        C3 = RbPin * Math.Tan(myAng)

        'In order to solve for de which is twice the load diameter angle we will solve for the triangle ade second 
        'in order to use the fact that the X of E is = to ad and the Y is = to de
        'The Y = ((add) - (adgamh)
        'The X = ab - a'd   ad = ab = subtract a'd which are both (a)
        ''**********Solve for the lines and angles of the triangle de ab'****************

        ''**********Solve for the lines and angles of the triangle efh****************
        ''********Solve for fh*******
        'The line that is the top frm the center to tangent angle approach (p)CERNTER OF TOOTH
        C5 = Math.Pow((Math.Pow((Rpinion), 2) - (Math.Pow((RbPin), 2))), 0.5)
        ''Solve C2
        C2 = C5 - dblcp

        C6 = dblCWD * Math.Sin(dblCWDpAng)
        ''We now have three edges and two angles of the triangle a'ed which is the angles and the edges of the triangle 
        'C3 and C6 = a'e  C4 and C6 = A'D

        If frmSizing.objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.External Then

            C1 = (C6 - ((myR ^ 2) - (RbGear ^ 2)) ^ 0.5)
        Else
            C1 = -(C6 - ((myR ^ 2) - (RbGear ^ 2)) ^ 0.5)
        End If
        C4 = C1 + dblcp


        'Load Line (p)'we can work this bottom up instead of top down 
        ''Here is the tangetial to center of gear : not : Pinion tooth
        Z = C5 - C1

        ''The equation of our circle is "r" is the length of one gear tooth x^2 + Y^2 = r^2

        Dim dblP As Double = 0
        ''X^2 + Y^2 = r^2 r^2  = X^2 + Y^2 R = sqrt(x^2+y^2)
        ''********Solve for ef*******


        ''Solve for fA' if we are solving for the radius of the pinion 
        ''or fG if we are solving for the radius of the gear
        ''We are doing something quite unusual in that we are just going to work off the known values that we currently have discovered instead of the triangles.
        If blnPinion Then
            ' sqrt(Rb^2 + s^2) is the radius of the point at distance s along the line. With Rb =
            ' 1.8794 and s = 0.8 the radius is 2.0426, returned as the diameter 4.085.
            dblP = Math.Sqrt((RbPin) ^ 2 + (C2) ^ 2) 'pinion
        Else
            dblP = Math.Sqrt((RbPin) ^ 2 + (C4 - C6) ^ 2) 'gear
        End If
        Return dblP * 2 'this is the length of contact if you are looking at it as a being concentric to one of the radii of one of the internal gears.

    End Function

    ''' <summary>
    ''' Lewis form factor with load-angle, helical and Ku corrections, scaled by diametral pitch.
    ''' With sF = 0.2, hF = 0.3, equal angles, Ch = Ku = 1 and P = 10: 6 * 0.3 / 0.04 = 45, minus
    ''' tan(20 degrees) / 0.2 = 1.82, then 1 / 43.18 * 10 gives 0.2316.
    ''' </summary>
    Function dblYlewis(ByRef LoadPA As Double, sF As Double, hF As Double, dblAnL As Double) As Double

        ' The ByRef argument is replaced with the load angle in degrees. The caller's variable
        ' changes.
        LoadPA = dblAnL / DegToRad 'convert to degrees for right click tooltip (There is a human factor to think and work in degrees)

#Region "Create the New Tooth Thickness (sF)"
        'The cd rom calls for the measurement of the beam thickness at the center load diameter

        'From lewis Formulae we can derive the Ytooth form factor
        '1917 Lewis Equation (not published until 1949)


        'This looks more like Willis  = sF = t x cos (ub) / cos(an)
        '''tooth thickness of the Lewis Parabola at the left 

#End Region
        ''Ty lewicis no h/sf * CAh / t (cos(ub)) = Ty lewis or Yibitt
        ''Yibitt:   Math.PI * CAh / 2 +     ' t (cos(ub)

        Dim Ty As Double
        Dim CosAmohrcal As Double = Math.Cos(dblAnL) / Math.Cos(dblAnr) '' 'Korea 1.33 Cos(ub)Cos(ub) (page 1.33)
        Dim Korea As Double = (6 * hF / (sF ^ 2 * dblCh))
        Dim YAH As Double = Math.Tan(dblAnL) / sF
        ' The bracket must stay positive. When tan(dblAnL) / sF reaches 6hF / (sF^2 * Ch), Y
        ' becomes infinite or negative.
        Ty = dblKu / (CosAmohrcal * (Korea - YAH))
        Return Ty * myS.dblDiametralPitch / myS.Inch
    End Function


    ''The stress correction factor is used as a way to amplify or kind of explode bending stress. 
    ''It increases the lewis form factor for bending stress and the geometry factor for pitch surface-durability and stress and decresses the dynamic factor.

    ''Ath
    Function dblJ(sF As Double, hF As Double, dblAnL As Double, mKf As Double, RadiusCurvature As Double) As Double
        Dim Y As Double
        Dim CV As Double
        Dim FormFactor As Double
        Y = dblYlewis(FormFactor, sF, hF, dblAnL)
        CV = dblCV
        ' mKf is ByVal and is recomputed here, so the value the caller passes is never used. This
        ' also refreshes the Kf cache.
        mKf = dblKf(sF, hF, RadiusCurvature)
        Dim mn As Double = dblmN

        Dim tmpx As Double = Y * CV
        Dim tmpx1 As Double = mKf * mn
        ' J = Y * Cv / (Kf * mN).
        Return tmpx / tmpx1
    End Function

    ''' <summary>
    ''' Pitting geometry factor, cos(Ar) * Cv^2 / ((1/mRb +- 1/mZa) * aF * mN). Internal gears take
    ''' the difference form and ratio - 1. A gear ratio of 1 on an internal pair divides by zero.
    ''' </summary>
    Function dblI() As Double
        Dim R1 As Double

        Dim R1a As Double
        Dim miN As Double
        Dim dblLoadPDdeg As Double
        Dim dblLoadPDcen As Double
        Dim dblTop As Double
        Dim dblm3 As Double
        Dim dblz As Double
        R1 = dblLPSTC(True, R1a, miN, dblLoadPDdeg, dblLoadPDcen, dblTop, dblm3, dblz)
        Dim mRb As Double
        If frmSizing.objSpurGear.isHelical Then
            If dblmF > 1 Then
                mRb = Math.Sqrt(dblRm1 ^ 2 - dblRb1 ^ 2)
            Else
                mRb = miN
            End If

        Else
            mRb = miN
        End If
        Dim mZa As Double

        If frmSizing.objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
            mZa = dblm3 + mRb
        Else
            mZa = dblm3 - mRb
        End If
        ''Condtant load point, the most closely correspondsto Lewis analysi
        ''Maximum load concentration at t3he end of the tooth
        Dim Mynum As Double

        Dim myCosAr As Double = Math.Cos(dblAr) * dblCV ^ 2


        'New Load Distribution Factor = dblmN


        '' = 2 * Center Distance / (NParent +nGear)
        Dim myaF As Double
        If frmSizing.objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
            Mynum = 1 / mRb - 1 / mZa
            myaF = 2 * frmSizing.objAPSpurGear.dblCenterDistanceActual / (frmSizing.objAPSpurGear.sngGearRatio - 1)
        Else
            Mynum = 1 / mRb + 1 / mZa
            myaF = 2 * frmSizing.objAPSpurGear.dblCenterDistanceActual / (frmSizing.objAPSpurGear.sngGearRatio + 1)
        End If

        ''Diametral Pitch to pitch diameter, 
        Return myCosAr / (Mynum * myaF * dblmN)

    End Function

#Region "Property Dynamic Factor (Cv)"

    ''' <summary>
    ''' Always 1 for spur gears and for helical pairs with mF above 1.
    ''' </summary>
    Public ReadOnly Property dblCV() As Double
        ''Only used when dealing with HELICAL angles (dba)
        ''This is really the square root of a square.
        Get
            Dim Cr As Double
            Dim Cra As Double
            Dim dblLoadPDdeg As Double
            Dim dblLoadPDcen As Double
            Dim dblTop As Double
            Dim dblm3 As Double
            Dim dblz As Double
            If myS.isHelical = False Then Return 1
            If dblmF <= 1 Then
                Dim lspin As Double

                lspin = dblLPSTC(True, Cr, Cra, dblLoadPDdeg, dblLoadPDcen, dblTop, dblm3, dblz)
                Dim m1 As Double = Cra

                Dim tmpx As Double
                Dim tmpx1 As Double
                If frmSizing.objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                    tmpx = dblm3 + m1
                    tmpx1 = dblm3 + dblpm1
                Else
                    tmpx = dblm3 - m1
                    tmpx1 = dblm3 - dblpm1
                End If


                '"a = p cos(a) = FL T FL tan (a)
                Dim tempx As Double = dblpN / myS.dblNormalPitch


                ' A negative value under the root yields NaN.
                Return (1 - (dblmF * (1 - ((dblpm1 * tmpx1 * dblz) / (m1 * tmpx * tempx))))) ^ 0.5

            Else

                Return 1 '(2)

            End If

        End Get
    End Property


    ReadOnly Property dblpm1() As Double
        ''This is not the sqrt of a square
        Get
            Dim tempx As Double = dblRm1
            Dim tempx1 As Double = dblRb1
            Return (tempx ^ 2 - tempx1 ^ 2) ^ 0.5
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Mean radius of the pinion's active profile, halfway between its tip and centre distance
    ''' minus the mate's tip radius. A rack returns 1.
    ''' </summary>
    ReadOnly Property dblRm1() As Double
        Get
            If myS.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                Return 0.5 * (dblRo1 + (dblCr - dblRo2))
            ElseIf myS.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                Return 0.5 * (dblRo1 - (dblCr - dblRo2))
            Else
                Return 1
            End If
        End Get
    End Property

    ReadOnly Property dblRo1() As Double
        Get

            ''Right now I have code to make a parallel line to the tooth equal to the root dialiusthe 
            Return frmSizing.objSpurPinion.dblMajorDiameter / 2
        End Get
    End Property
    ''' <summary>
    ''' An internal gear's tips lie on its minor diameter.
    ''' </summary>
    ReadOnly Property dblRo2() As Double
        Get
            If frmSizing.objSpurGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then


                Return frmSizing.objSpurGear.dblMinorDiameter / 2
            End If
            Return frmSizing.objSpurGear.dblMajorDiameter / 2
        End Get
    End Property


    ''' <summary>
    ''' Each read runs GetTopOfParabula again.
    ''' </summary>
    Public ReadOnly Property dblLoadPDdeg() As Double
        Get
            Dim LoadPA As Double
            GetTopOfParabula(LoadPA)
            Return LoadPA / DegToRad
        End Get
    End Property
    Public ReadOnly Property LoadPAdeg() As String
        Get
            Select Case myS.External_Internal_Rack
                Case Is <> Spur.ExternalInternalRack.External
                    Return "External only"

                Case Else

                    Return Format(dblLoadPDdeg, "0.00deg")
            End Select
        End Get
    End Property
#Region "  Property Axial Pitch of helicoid angle"
    ''Note:  See InvollutePic.bmp in root file
    Public ReadOnly Property Px() As Double
        Get
            Return Math.PI / Math.Sin(myS.dblHelicalAngle * DegToRad)
        End Get
    End Property
#End Region

    Public ReadOnly Property CV() As String
        Get
            Return Format(dblCV, "0.000000")
        End Get
    End Property



    ''' <summary>
    ''' Stress correction factor from sF, hF and the fillet radius, with exponents fitted to the
    ''' normal pressure angle. At 20 degrees (0.3491 rad) the terms are 0.1788, 0.1523 and 0.4512.
    ''' For sF / r = 4 and sF / hF = 1 this gives Kf = 0.1788 + 1.2350 = 1.4138. A zero radius or hF
    ''' makes the result infinite.
    ''' </summary>
    Default Public Property dblKf(sF As Double, hF As Double, RadiusCurvature As Double) As Double
        Get
            ' Zero sF and hF mean "return the last computed value". A real section of zero size
            ' therefore cannot be evaluated.
            If sF = 0 And hF = 0 Then Return m_dblKf
            Dim My0331 As Double = 0.331 - (0.436 * (myS.dblNormalPressureAngle * DegToRad))
            Dim My0324 As Double = 0.324 - (0.492 * (myS.dblNormalPressureAngle * DegToRad))
            Dim My0261 As Double = 0.261 + (0.545 * (myS.dblNormalPressureAngle * DegToRad))
            m_dblKf = My0331 + ((sF / RadiusCurvature) ^ My0324) * ((sF / hF) ^ My0261)

            Return m_dblKf
        End Get
        Set(value As Double)
            m_dblKf = value

        End Set
    End Property
    Private m_dblKf As Double

    ''All we are doing here is using the numerical analisys process of locating a maximum number(The minimum radius of curvature). We are going to do this by the finite element pattern,
    ''Looking for the buildbacks of the points.
    Public ReadOnly Property GetMinRadiusOfCurvature() As Double
        Get
            'Set up the minimum radius of curvature of the fillets to the critical section of the tooth.
            'The tooth does not necissarily break where you want it to unless you push the root diameter out to the hob tooth with a quadradic equasion or accept a 
            'fact that your truncated tooth bulge in the root contains sharp edges that will trigger flaws and eventual cause fracture.
            'See Fillet Criteria documents.
            'By increasing the radius of the fillet you reduce the tooth base thickness and lower the ability to pick up an eccentric load factor (m1)
            'I have verified the change of pressure angle over a filet radius against hand math
            'What size the scale is because this code always picks up the minimum radius.
            'get the dblKf value to pull up the critical section. It preserves the line which has
            ' zero truncation, This is the minimum radius of curvature.
            'So what we are going to do is we are going to use sF the width of the critical section
            'J resulting geometry factor for bending strength
            'dblKf stress cocentration factor from ISO 6336-3
            'mN Load distribution factor

            If frmSizing.objAPSpurGear.intUseHobTipAsMinRadius = Spur.eBooleanTrueFalse.True Then
                ' Hob tip mode scales the fillet coefficient by the normal pitch instead of
                ' measuring the outline.
                Return frmSizing.objSpurGear.dblFilletCoef / frmSizing.objSpurGear.dblNormalPitch
            Else

                Dim myStart As Integer
                myStart = m_DB.Length / 2
                Dim myEnd As Integer
                myEnd = m_DB.Length * 0.75
                Dim myd As Double
                Dim myBefore As Double
                ''BD = CR2 - CR3 + CR1
                For i As Integer = myStart To myEnd Step 2

                    ' Circumradius through three neighbouring outline points. Only the third
                    ' quarter of m_DB is searched.
                    myd = (RadiusOfCurvature(m_DB(i - 3), m_DB(i - 2), m_DB(i - 1), m_DB(i), m_DB(i + 1), m_DB(i + 2)))
                    ' A zero result is treated as "not set yet", so the minimum restarts after it.
                    ' Three points on a line give an infinite radius, which never wins once a
                    ' finite value is held.
                    If myBefore <> 0 Then
                        If myd < myBefore Then
                            myBefore = myd
                        End If
                    Else
                        myBefore = myd
                    End If

                Next
                ''DO NOT ROUND THIS UP AT ALL
                ''BG = CR1 + CR2 * COS (D)
                ''ARC COS BG/ 2 R
                Return myBefore
            End If

        End Get
    End Property

    ''' <summary>
    ''' Arguments are untyped, so the arithmetic is late bound. R = abc / (4 * area), where a, b and
    ''' c hold squared side lengths. For (0,0), (1,1), (2,0): sqrt(2*2*4) = 4, the denominator is 2
    ''' * 2 = 4, and R = 1.
    ''' </summary>
    Public ReadOnly Property RadiusOfCurvature(x1, y1, x2, y2, x3, y3)
        Get
            ''similar to a frmula form triangle
            Dim a As Double = ((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
            Dim b As Double = ((x2 - x3) ^ 2 + (y2 - y3) ^ 2)
            Dim c As Double = ((x3 - x1) ^ 2 + (y3 - y1) ^ 2)
            Dim DumNum As Double = Math.Sqrt(a * b * c)
            Dim dumden As Double = 2 * (Math.Abs(((x1 * y2) + (x2 * y3) + (x3 * y1)) - (x1 * y3) - (x2 * y1) - (x3 * y2)))
            Return DumNum / dumden
        End Get
    End Property

#Region "Property Helixogrid Form Factor (Ch)"
    ''' <summary>
    ''' Helical form factor. With a 15 degree helix and 20 degree normal pressure angle, mT = 5.236
    ''' / 100 and Ch = 1 / (1 - 0.2228) = 1.2866. Spur gears and mF at or below 1 return 1.
    ''' </summary>
    ReadOnly Property dblCh() As Double
        Get
            'http://www.engineersedge.com/materials/helical_gear_design_formulas_14963.htm

            If frmSizing.objSpurGear.isHelical = False Then Return 1
            If dblmF > 1 Then
                Dim myCh As Double
                Dim mT As Double

                mT = Math.Atan(Math.Tan(frmSizing.objSpurGear.dblHelicalAngle * DegToRad) * Math.Sin(frmSizing.objSpurGear.dblNormalPressureAngle * DegToRad))
                mT = mT / DegToRad
                ' The formula expects the angle in degrees divided by 100, not in radians.
                mT = mT / 100
                myCh = (mT * (1 - mT)) ^ 0.5

                myCh = 1 - myCh
                myCh = 1 / myCh

                Return myCh

            Else
                Return 1
            End If

        End Get

    End Property
#End Region


#Region "Property Pressure Angle Radian"

    ReadOnly Property dblAnr() As Double
        Get
            Return frmSizing.objAPSpurGear.dblWorkingPressureAngle(frmSizing.objAPSpurGear, frmSizing.objAPSpurPinion) * DegToRad
        End Get
    End Property
#End Region
End Class
