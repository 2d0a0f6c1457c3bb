Imports System.ComponentModel

''' <summary>
''' Belt pulley part built on HubBore: section tables, 3D drawing and CAD revolve sketches. Lengths
''' are held in the part's current units, and table values are scaled by Inch.
''' </summary>
<Serializable()> Public Class BeltPulley : Inherits HubBore

    ''' <summary>
    ''' Members 0 to 8 are V-belt sections and 9 to 13 are poly-V sections. PartCAD picks the sketch
    ''' with Belt_Section &lt; 9, so the poly-V members must stay last and together. The poly-V test
    ''' reads four characters from position 3 of the member name, so each poly-V name needs a
    ''' one-character prefix and an underscore, as in H_PolyV_Pulley.
    ''' </summary>
    Public Enum BeltType
        A_Pulley = 0
        B_Pulley = 1
        AB_Combo_Pulley = 2
        C_Pulley = 3
        D_Pulley = 4
        E_Pulley = 5
        V3_Pulley = 6
        V5_Pulley = 7
        V8_Pulley = 8
        H_PolyV_Pulley = 9
        J_PolyV_Pulley = 10
        K_PolyV_Pulley = 11
        L_PolyV_Pulley = 12
        M_PolyV_Pulley = 13
    End Enum

    Private m_blnFlipBeltSide As Boolean
    Private m_blnDriving As Boolean
    Private m_blnUseBeltThickness As Boolean
    Private m_blnEngageBelt As Boolean

    Private m_dblBeltLength As Double
    ''' <summary>
    ''' The default pitch diameter is 5 × Inch, so it follows the part's units.
    ''' </summary>
    Private m_dblPitchDiameter As Double = 5 * Inch
    Private m_strBeltType As String
    Private m_blnDeepGroove As Boolean = False
    Private m_intNumberOfGrooves As Short = 1
    Private m_dblPulleyThickness As Double
    Private m_dblCenterDistance As Double

    Public Bushing As New Bushing

    Private m_sngX() As Single = New Single(0) {}
    Private m_sngY() As Single = New Single(0) {}
    Private m_sngZ() As Single = New Single(0) {}

    ''' <summary>
    ''' This field is not serialized, so it is Nothing after deserialization. The sketch getters
    ''' test for Nothing before touching it.
    ''' </summary>
    <NonSerialized> Private m_colRevolveEntities As Microsoft.VisualBasic.Collection

    <NonSerialized> Private Planet_Mode As Options.PlanetMode = Options.PlanetMode.None
    Public Annotation As New AnnotationBeltPulley

    Private m_KeywayPosition As KeywayPos = KeywayPos.Undefined
    Private m_dblRPM() As Double = New Double(0) {}
    Private dblK() As Double = {0.0700787, 0.0194959, 0.0608298, 0.0259721, 0.0700787, 0.0293385, 0.0184979, _
        0.1422781, 0.0, 0.1552304, 0.0, 0.1355454}
    Private m_intStream() As Integer = New Integer(9) {}
    Private m_dblStream() As Double = New Double(9) {}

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

    Private m_colAuxiliarySketch As Microsoft.VisualBasic.Collection

#Region "Pulley Properties Started"

    <Category("a Standard"), Description("Defines the belt section for the pulley.")> _
    Public Property Belt_Section() As BeltType
        Get
            Return m_strBeltType
        End Get
        Set(ByVal Value As BeltType)
            If Not blnLocked Then
                m_strBeltType = Value
                ' Mid(..., 3, 4) takes characters 3 to 6 of the member name. "H_PolyV_Pulley"
                ' gives "Poly", "AB_Combo_Pulley" gives "_Com" and "V3_Pulley" gives "_Pul".
                ' Poly-V sections have no deep-groove table entries, so choosing one clears
                ' Deep_Groove.
                If UCase(Mid(Belt_Section.ToString, 3, 4)) = "POLY" Then
                    Deep_Groove = False
                End If
            End If
            m_strStream1 = Default1.objRegistration.Serial_Number
        End Set
    End Property

    <Category("e Pulley Geometry Data"), Description("Defines if the groove is deep or not.")> _
    Public Property Deep_Groove() As Boolean
        Get
            Return m_blnDeepGroove
        End Get
        Set(ByVal Value As Boolean)
            If blnLocked Then Exit Property
            If UCase(Mid(Belt_Section.ToString, 3, 4)) = "POLY" Then
                m_blnDeepGroove = False
                Exit Property
            End If
            m_blnDeepGroove = Value
        End Set
    End Property

    <Category("e Pulley Geometry Data"), Description("Defines the number of grooves.  Some checking is done to make certian that it is within the standard selected.")> _
    Public Property Number_Of_Grooves() As Short
        Get
            ' Reading the count raises it to the poly-V minimum (4 for H, J and K; 6 for L and M)
            ' and writes that back to the field. A read can therefore change the stored value, and
            ' this write does not check blnLocked.
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    If m_intNumberOfGrooves < 4 Then m_intNumberOfGrooves = 4
                Case BeltType.J_PolyV_Pulley
                    If m_intNumberOfGrooves < 4 Then m_intNumberOfGrooves = 4
                Case BeltType.K_PolyV_Pulley
                    If m_intNumberOfGrooves < 4 Then m_intNumberOfGrooves = 4
                Case BeltType.L_PolyV_Pulley
                    If m_intNumberOfGrooves < 6 Then m_intNumberOfGrooves = 6
                Case BeltType.M_PolyV_Pulley
                    If m_intNumberOfGrooves < 6 Then m_intNumberOfGrooves = 6
            End Select
            Return m_intNumberOfGrooves
        End Get
        Set(ByVal Value As Short)
            ' Values outside 1 to 20 are dropped without an error, and the previous count stays.
            If Value >= 1 And Value <= 20 Then
                If blnLocked Then Exit Property
                m_intNumberOfGrooves = Value
            End If
        End Set
    End Property

    <Category("e Pulley Geometry Data"), Description("Defines the pitch diameter.")> _
    Public Property Diameter_Pitch() As String
        Get
            Return Format(dblPitchDiameter, "0.0000" & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim dblDiameterPitch As Double
            Dim blnDiameterPitch As Boolean
            ExtractLinearValue(Value, dblDiameterPitch, 4, LengthUnits, blnDiameterPitch)

            ' Text that does not parse leaves the stored pitch diameter unchanged, and a locked
            ' part ignores the edit.
            If blnDiameterPitch Then
                If blnLocked Then Exit Property
                dblPitchDiameter = dblDiameterPitch
            End If
        End Set
    End Property

    <Category("e Pulley Geometry Data"), Description("Defines the pulley outside diameter.  Changing this value will also change the pitch diameter.")> _
    Public Property Pulley_OD() As String
        Get
            Return Format(dblPulleyOD, "0.000" & LengthUnits)
        End Get
        Set(ByVal Value As String)
            If blnLocked Then Exit Property
            Dim dblPulleyOD As Double
            Dim blnPulleyOD As Boolean
            ExtractLinearValue(Value, dblPulleyOD, 4, LengthUnits, blnPulleyOD)
            If blnPulleyOD Then
                ' This undoes dblPulleyOD for V-belt sections: entering 5.25 in on an A section
                ' stores a 5 in pitch diameter. Only the pitch diameter is stored; the OD is
                ' always derived from it.
                If UCase(Mid(Belt_Section.ToString, 3, 4)) = "POLY" Then
                    dblPitchDiameter = dblPulleyOD + DIN7867_DepthStart * 2
                Else
                    dblPitchDiameter = dblPulleyOD - Xpulley * 2
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Full width between the two outer faces, which the sketches place at ±dblMidPlane.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblFaceWidth() As Double
        Get
            Return dblMidPlane * 2
        End Get
    End Property

    <Browsable(False)> Public Property dblPitchDiameter() As Double
        Get
            Return m_dblPitchDiameter
        End Get
        Set(ByVal Value As Double)
            If blnLocked Then Exit Property
            m_dblPitchDiameter = Value
        End Set

    End Property
    ''' <summary>
    ''' Groove width at the OD for V-belt sections. For poly-V sections it is the rim width added at
    ''' each side in dblMidPlane. Select Case takes the first matching case, so "Is &lt;= 12" after
    ''' "Is &lt;= 7.99" covers only 7.99 to 12 in; a C section at 10 in gives 0.887 in. A section
    ''' with no entry in a branch returns 0.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property Wpulley() As Double
        Get
            Wpulley = 0
            'Default width parameters
            Select Case Deep_Groove
                Case False
                    Select Case Belt_Section
                        Case BeltType.A_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 5.4 * Inch
                                    Wpulley = 0.494 * Inch
                                Case Is > 5.4 * Inch
                                    Wpulley = 0.504 * Inch
                            End Select
                        Case BeltType.B_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 7 * Inch
                                    Wpulley = 0.637 * Inch
                                Case Is > 7 * Inch
                                    Wpulley = 0.65 * Inch
                            End Select
                        Case BeltType.AB_Combo_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 7 * Inch
                                    Wpulley = 0.612 * Inch
                                Case Is > 7 * Inch
                                    Wpulley = 0.625 * Inch
                            End Select
                        Case BeltType.C_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 7.99 * Inch
                                    Wpulley = 0.879 * Inch
                                Case Is <= 12 * Inch
                                    Wpulley = 0.887 * Inch
                                Case Is > 12 * Inch
                                    Wpulley = 0.895 * Inch
                            End Select
                        Case BeltType.D_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 12.99 * Inch
                                    Wpulley = 1.259 * Inch
                                Case Is <= 17 * Inch
                                    Wpulley = 1.271 * Inch
                                Case Is > 17 * Inch
                                    Wpulley = 1.283 * Inch
                            End Select
                        Case BeltType.E_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 24 * Inch
                                    Wpulley = 1.527 * Inch
                                Case Is > 24 * Inch
                                    Wpulley = 1.542 * Inch
                            End Select
                        Case BeltType.V3_Pulley
                            Wpulley = 0.35 * Inch
                        Case BeltType.V5_Pulley
                            Wpulley = 0.6 * Inch
                        Case BeltType.V8_Pulley
                            Wpulley = 1 * Inch
                        Case BeltType.H_PolyV_Pulley
                            Wpulley = 0.051181102 * Inch
                        Case BeltType.J_PolyV_Pulley
                            Wpulley = 0.070866141 * Inch
                        Case BeltType.K_PolyV_Pulley
                            Wpulley = 0.098425196 * Inch
                        Case BeltType.L_PolyV_Pulley
                            Wpulley = 0.129921259 * Inch
                        Case BeltType.M_PolyV_Pulley
                            Wpulley = 0.251968503 * Inch
                    End Select
                Case True
                    Select Case Belt_Section
                        Case BeltType.A_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 5.4 * Inch
                                    Wpulley = 0.589 * Inch
                                Case Is > 5.4 * Inch
                                    Wpulley = 0.611 * Inch
                            End Select
                        Case BeltType.B_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 7 * Inch
                                    Wpulley = 0.747 * Inch
                                Case Is > 7 * Inch
                                    Wpulley = 0.774 * Inch
                            End Select
                        Case BeltType.C_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 7.99 * Inch
                                    Wpulley = 1.066 * Inch
                                Case Is <= 12 * Inch
                                    Wpulley = 1.085 * Inch
                                Case Is > 12 * Inch
                                    Wpulley = 1.105 * Inch
                            End Select
                        Case BeltType.D_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 12.99 * Inch
                                    Wpulley = 1.513 * Inch
                                Case Is <= 17 * Inch
                                    Wpulley = 1.541 * Inch
                                Case Is > 17 * Inch
                                    Wpulley = 1.569 * Inch
                            End Select
                        Case BeltType.E_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 24 * Inch
                                    Wpulley = 1.816 * Inch
                                Case Is > 24 * Inch
                                    Wpulley = 1.849 * Inch
                            End Select
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Included groove angle in degrees; callers convert it with π/180. It is 0 for every poly-V
    ''' section and for deep grooves on sections that have no entry.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property sGrooveAngle() As Double
        Get
            sGrooveAngle = 0
            Select Case Deep_Groove
                Case False
                    Select Case Belt_Section
                        Case BeltType.A_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 5.4 * Inch
                                    sGrooveAngle = 34
                                Case Is > 5.4 * Inch
                                    sGrooveAngle = 38
                            End Select
                        Case BeltType.B_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 7 * Inch
                                    sGrooveAngle = 34
                                Case Is > 7 * Inch
                                    sGrooveAngle = 38
                            End Select
                        Case BeltType.AB_Combo_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 7 * Inch
                                    sGrooveAngle = 34
                                Case Is > 7 * Inch
                                    sGrooveAngle = 38
                            End Select
                        Case BeltType.C_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 7.99 * Inch
                                    sGrooveAngle = 34
                                Case Is <= 12 * Inch
                                    sGrooveAngle = 36
                                Case Is > 12 * Inch
                                    sGrooveAngle = 38
                            End Select
                        Case BeltType.D_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 12.99 * Inch
                                    sGrooveAngle = 34
                                Case Is <= 17 * Inch
                                    sGrooveAngle = 36
                                Case Is > 17 * Inch
                                    sGrooveAngle = 38
                            End Select
                        Case BeltType.E_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 24 * Inch
                                    sGrooveAngle = 36
                                Case Is > 24 * Inch
                                    sGrooveAngle = 38
                            End Select
                        ' V3 uses a strict "< 3.5" in the first band, so exactly 3.5 in falls in
                        ' the 38° band.
                        Case BeltType.V3_Pulley
                            Select Case dblPitchDiameter
                                Case Is < 3.5 * Inch
                                    sGrooveAngle = 36
                                Case Is <= 6 * Inch
                                    sGrooveAngle = 38
                                Case Is <= 12 * Inch
                                    sGrooveAngle = 40
                                Case Is > 12 * Inch
                                    sGrooveAngle = 42
                            End Select
                        Case BeltType.V5_Pulley
                            Select Case dblPitchDiameter
                                Case Is < 10 * Inch
                                    sGrooveAngle = 38
                                Case Is <= 16 * Inch
                                    sGrooveAngle = 40
                                Case Is > 16 * Inch
                                    sGrooveAngle = 42
                            End Select
                        Case BeltType.V8_Pulley
                            Select Case dblPitchDiameter
                                Case Is < 16 * Inch
                                    sGrooveAngle = 38
                                Case Is <= 22.4 * Inch
                                    sGrooveAngle = 40
                                Case Is > 22.4 * Inch
                                    sGrooveAngle = 42
                            End Select
                        Case BeltType.J_PolyV_Pulley

                        Case BeltType.L_PolyV_Pulley

                        Case BeltType.M_PolyV_Pulley

                    End Select
                Case True
                    Select Case Belt_Section
                        Case BeltType.A_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 5.4 * Inch
                                    sGrooveAngle = 34
                                Case Is > 5.4 * Inch
                                    sGrooveAngle = 38
                            End Select
                        Case BeltType.B_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 7 * Inch
                                    sGrooveAngle = 34
                                Case Is > 7 * Inch
                                    sGrooveAngle = 38
                            End Select
                        Case BeltType.C_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 7.99 * Inch
                                    sGrooveAngle = 34
                                Case Is <= 12 * Inch
                                    sGrooveAngle = 36
                                Case Is > 12 * Inch
                                    sGrooveAngle = 38
                            End Select
                        Case BeltType.D_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 12.99 * Inch
                                    sGrooveAngle = 34
                                Case Is <= 17 * Inch
                                    sGrooveAngle = 36
                                Case Is > 17 * Inch
                                    sGrooveAngle = 38
                            End Select
                        Case BeltType.E_Pulley
                            Select Case dblPitchDiameter
                                Case Is <= 24 * Inch
                                    sGrooveAngle = 36
                                Case Is > 24 * Inch
                                    sGrooveAngle = 38
                            End Select
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Depth from the OD down to the groove bottom. Callers take OD / 2 − Dpulley as the bottom
    ''' radius.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property Dpulley() As Double
        Get
            Dpulley = 0
            Select Case Deep_Groove
                Case False
                    Select Case Belt_Section
                        Case BeltType.A_Pulley
                            Dpulley = 0.49 * Inch
                        Case BeltType.B_Pulley
                            Dpulley = 0.58 * Inch
                        Case BeltType.AB_Combo_Pulley
                            Dpulley = 0.625 * Inch
                        Case BeltType.C_Pulley
                            Dpulley = 0.78 * Inch
                        Case BeltType.D_Pulley
                            Dpulley = 1.05 * Inch
                        Case BeltType.E_Pulley
                            Dpulley = 1.3 * Inch
                        Case BeltType.V3_Pulley
                            Dpulley = 0.35 * Inch
                        Case BeltType.V5_Pulley
                            Dpulley = 0.6 * Inch
                        Case BeltType.V8_Pulley
                            Dpulley = 1 * Inch
                        Case BeltType.H_PolyV_Pulley
                            Dpulley = DIN7867_DepthFull / 25.4 * Inch
                        Case BeltType.J_PolyV_Pulley
                            Dpulley = DIN7867_DepthFull / 25.4 * Inch
                        Case BeltType.K_PolyV_Pulley
                            Dpulley = DIN7867_DepthFull / 25.4 * Inch
                        Case BeltType.L_PolyV_Pulley
                            Dpulley = DIN7867_DepthFull / 25.4 * Inch
                        Case BeltType.M_PolyV_Pulley
                            Dpulley = DIN7867_DepthFull / 25.4 * Inch
                        Case Else
                    End Select
                Case True
                    Select Case Belt_Section
                        Case BeltType.A_Pulley
                            Dpulley = 0.645 * Inch
                        Case BeltType.B_Pulley
                            Dpulley = 0.76 * Inch
                        Case BeltType.C_Pulley
                            Dpulley = 1.085 * Inch
                        Case BeltType.D_Pulley
                            Dpulley = 1.465 * Inch
                        Case BeltType.E_Pulley
                            Dpulley = 1.745 * Inch
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Radial distance from the pitch diameter out to the OD for V-belt sections. dblPulleyOD and
    ''' Pulley_OD rely on OD = pitch diameter + 2·Xpulley.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property Xpulley() As Double
        Get
            Xpulley = 0
            Select Case Deep_Groove
                Case False
                    Select Case Belt_Section
                        Case BeltType.A_Pulley
                            Xpulley = 0.125 * Inch
                        Case BeltType.B_Pulley
                            Xpulley = 0.175 * Inch
                        Case BeltType.AB_Combo_Pulley
                            Xpulley = 0.175 * Inch
                        Case BeltType.C_Pulley
                            Xpulley = 0.2 * Inch
                        Case BeltType.D_Pulley
                            Xpulley = 0.3 * Inch
                        Case BeltType.E_Pulley
                            Xpulley = 0.4 * Inch
                        Case BeltType.V3_Pulley
                            Xpulley = 0.025 * Inch
                        Case BeltType.V5_Pulley
                            Xpulley = 0.05 * Inch
                        Case BeltType.V8_Pulley
                            Xpulley = 0.1 * Inch
                        Case BeltType.H_PolyV_Pulley
                            Xpulley = DIN7867_DepthStart / 25.4 * Inch
                        Case BeltType.J_PolyV_Pulley
                            Xpulley = DIN7867_DepthStart / 25.4 * Inch
                        Case BeltType.K_PolyV_Pulley
                            Xpulley = DIN7867_DepthStart / 25.4 * Inch
                        Case BeltType.L_PolyV_Pulley
                            Xpulley = DIN7867_DepthStart / 25.4 * Inch
                        Case BeltType.M_PolyV_Pulley
                            Xpulley = DIN7867_DepthStart / 25.4 * Inch
                        Case Else
                    End Select
                Case True
                    Select Case Belt_Section
                        Case BeltType.A_Pulley
                            Xpulley = 0.28 * Inch
                        Case BeltType.B_Pulley
                            Xpulley = 0.355 * Inch
                        Case BeltType.C_Pulley
                            Xpulley = 0.505 * Inch
                        Case BeltType.D_Pulley
                            Xpulley = 0.715 * Inch
                        Case BeltType.E_Pulley
                            Xpulley = 0.845 * Inch
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Centre-to-centre groove spacing for V-belt sections. It is 0 for poly-V sections, whose
    ''' spacing comes through Epulley.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property Spulley() As Double
        Get
            Spulley = 0
            Select Case Deep_Groove
                Case False
                    Select Case Belt_Section
                        Case BeltType.A_Pulley
                            Spulley = 0.625 * Inch
                        Case BeltType.B_Pulley
                            Spulley = 0.75 * Inch
                        Case BeltType.AB_Combo_Pulley
                            Spulley = 0.75 * Inch
                        Case BeltType.C_Pulley
                            Spulley = 1 * Inch
                        Case BeltType.D_Pulley
                            Spulley = 1.438 * Inch
                        Case BeltType.E_Pulley
                            Spulley = 1.75 * Inch
                        Case BeltType.V3_Pulley
                            Spulley = 0.407 * Inch
                        Case BeltType.V5_Pulley
                            Spulley = 0.688 * Inch
                        Case BeltType.V8_Pulley
                            Spulley = 1.125 * Inch
                        Case BeltType.H_PolyV_Pulley

                        Case BeltType.J_PolyV_Pulley

                        Case BeltType.K_PolyV_Pulley

                        Case BeltType.L_PolyV_Pulley

                        Case BeltType.M_PolyV_Pulley

                    End Select
                Case True
                    Select Case Belt_Section
                        Case BeltType.A_Pulley
                            Spulley = 0.75 * Inch
                        Case BeltType.B_Pulley
                            Spulley = 0.875 * Inch
                        Case BeltType.C_Pulley
                            Spulley = 1.25 * Inch
                        Case BeltType.D_Pulley
                            Spulley = 1.75 * Inch
                        Case BeltType.E_Pulley
                            Spulley = 2.0625 * Inch
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' For V-belt sections this is the distance from an outer face to the first groove centre. For
    ''' poly-V sections it is the groove pitch, and the drawing and sketch code multiply it by the
    ''' groove index.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property Epulley() As Double
        Get
            Epulley = 0
            Select Case Deep_Groove
                Case False
                    Select Case Belt_Section
                        Case BeltType.A_Pulley
                            Epulley = 0.41000000000000003 * Inch
                        Case BeltType.B_Pulley
                            Epulley = 0.575 * Inch
                        Case BeltType.AB_Combo_Pulley
                            Epulley = 0.575 * Inch
                        Case BeltType.C_Pulley
                            Epulley = 0.7629999999999999 * Inch
                        Case BeltType.D_Pulley
                            Epulley = 1 * Inch
                        Case BeltType.E_Pulley
                            Epulley = 1.248 * Inch
                        Case BeltType.V3_Pulley
                            Epulley = 0.344 * Inch
                        Case BeltType.V5_Pulley
                            Epulley = 0.5 * Inch
                        Case BeltType.V8_Pulley
                            Epulley = 0.75 * Inch
                        Case BeltType.H_PolyV_Pulley
                            Epulley = DIN7867_Rillenabstand_e
                        Case BeltType.J_PolyV_Pulley
                            Epulley = DIN7867_Rillenabstand_e
                        Case BeltType.K_PolyV_Pulley
                            Epulley = DIN7867_Rillenabstand_e
                        Case BeltType.L_PolyV_Pulley
                            Epulley = DIN7867_Rillenabstand_e
                        Case BeltType.M_PolyV_Pulley
                            Epulley = DIN7867_Rillenabstand_e
                        Case Else
                    End Select
                Case True
                    Select Case Belt_Section
                        Case BeltType.A_Pulley
                            Epulley = 0.47250000000000003 * Inch
                        Case BeltType.B_Pulley
                            Epulley = 0.6375 * Inch
                        Case BeltType.C_Pulley
                            Epulley = 0.8875 * Inch
                        Case BeltType.D_Pulley
                            Epulley = 1.1875 * Inch
                        Case BeltType.E_Pulley
                            Epulley = 1.4375 * Inch
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' True for every V-belt member and False for every poly-V member. A value outside the enum
    ''' also returns False.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property blnAllowDeepGroove() As Boolean
        Get
            Select Case Belt_Section
                Case BeltType.A_Pulley
                    Return True
                Case BeltType.B_Pulley
                    Return True
                Case BeltType.AB_Combo_Pulley
                    Return True
                Case BeltType.C_Pulley
                    Return True
                Case BeltType.D_Pulley
                    Return True
                Case BeltType.E_Pulley
                    Return True
                Case BeltType.V3_Pulley
                    Return True
                Case BeltType.V5_Pulley
                    Return True
                Case BeltType.V8_Pulley
                    Return True
                Case BeltType.H_PolyV_Pulley
                    Return False
                Case BeltType.J_PolyV_Pulley
                    Return False
                Case BeltType.K_PolyV_Pulley
                    Return False
                Case BeltType.L_PolyV_Pulley
                    Return False
                Case BeltType.M_PolyV_Pulley
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Set only for poly-V sections and 0 for all others.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property r1Pulley() As Double
        Get
            r1Pulley = 0
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    r1Pulley = 0.005905511811 * Inch
                Case BeltType.J_PolyV_Pulley
                    r1Pulley = 0.007874 * Inch
                Case BeltType.K_PolyV_Pulley
                    r1Pulley = 0.009842519685 * Inch
                Case BeltType.L_PolyV_Pulley
                    r1Pulley = 0.015748031 * Inch
                Case BeltType.M_PolyV_Pulley
                    r1Pulley = 0.029527559 * Inch
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Set only for poly-V sections and 0 for all others.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property r2Pulley() As Double
        Get
            r2Pulley = 0
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    r2Pulley = 0.011811023 * Inch
                Case BeltType.J_PolyV_Pulley
                    r2Pulley = 0.015748031 * Inch
                Case BeltType.K_PolyV_Pulley
                    r2Pulley = 0.019685039 * Inch
                Case BeltType.L_PolyV_Pulley
                    r2Pulley = 0.015748031 * Inch
                Case BeltType.M_PolyV_Pulley
                    r2Pulley = 0.029527559 * Inch
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Derived from the pitch diameter on each read and never stored.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblPulleyOD() As Double
        Get
            Select Case Belt_Section

                Case BeltType.H_PolyV_Pulley
                    Return dblPitchDiameter - DIN7867_DepthStart * 2
                Case BeltType.J_PolyV_Pulley
                    Return dblPitchDiameter - DIN7867_DepthStart * 2
                Case BeltType.K_PolyV_Pulley
                    Return dblPitchDiameter - DIN7867_DepthStart * 2
                Case BeltType.L_PolyV_Pulley
                    Return dblPitchDiameter - DIN7867_DepthStart * 2
                Case BeltType.M_PolyV_Pulley
                    Return dblPitchDiameter - DIN7867_DepthStart * 2
                Case Else
                    ' A V-belt OD sits 2 × Xpulley above the pitch diameter, so an A section at 5
                    ' in pitch gives 5.25 in. A poly-V OD sits below its pitch diameter by twice
                    ' DIN7867_DepthStart.
                    Return dblPitchDiameter + Xpulley * 2
            End Select
        End Get
    End Property
    <Browsable(False)> Public Property intNumberOfGrooves() As Integer
        Get
            Return m_intNumberOfGrooves
        End Get
        Set(ByVal Value As Integer)
            ' This writes the field directly, with neither the 1 to 20 range nor the lock check
            ' used by Number_Of_Grooves.
            m_intNumberOfGrooves = Value
        End Set
    End Property
    <Browsable(False)> Public Property dblPulleyThickness() As Double
        Get
            Return m_dblPulleyThickness
        End Get
        Set(ByVal value As Double)
            m_dblPulleyThickness = value
        End Set
    End Property
    <Browsable(False)> Public ReadOnly Property dblMidPlane() As Double

        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    ' Poly-V half face width is (n − 1) groove pitches plus a rim of Wpulley at
                    ' each side, halved. Example, K section with 4 grooves and Inch = 1: (0.14016
                    ' × 3 + 0.098425 × 2) / 2 ≈ 0.3087 in.
                    Return (DIN7867_Rillenabstand_e * (intNumberOfGrooves - 1) + Wpulley * 2) / 2
                Case BeltType.J_PolyV_Pulley
                    Return (DIN7867_Rillenabstand_e * (intNumberOfGrooves - 1) + Wpulley * 2) / 2
                Case BeltType.K_PolyV_Pulley
                    Return (DIN7867_Rillenabstand_e * (intNumberOfGrooves - 1) + Wpulley * 2) / 2
                Case BeltType.L_PolyV_Pulley
                    Return (DIN7867_Rillenabstand_e * (intNumberOfGrooves - 1) + Wpulley * 2) / 2
                Case BeltType.M_PolyV_Pulley
                    Return (DIN7867_Rillenabstand_e * (intNumberOfGrooves - 1) + Wpulley * 2) / 2

                Case Else
                    ' V-belt half face width is half the span between the outer groove centres
                    ' plus the face-to-first-groove distance. Example, A section with 3 grooves:
                    ' 0.625 / 2 × 2 + 0.41 = 1.035 in, so the face is 2.07 in wide.
                    Return Spulley / 2 * (intNumberOfGrooves - 1) + Epulley
            End Select

        End Get
    End Property
    <Browsable(False)> Public Property dblCenterDistance() As Double
        Get
            Return m_dblCenterDistance
        End Get
        Set(ByVal Value As Double)
            m_dblCenterDistance = Value
        End Set
    End Property

    ''' <summary>
    ''' Four per inch of pitch diameter, so 5 in gives 20. The result is a Double and is not
    ''' rounded.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property intNumberOfTeeth() As Double
        Get
            intNumberOfTeeth = dblPitchDiameter / Inch * 4
        End Get
    End Property
    ''' <summary>
    ''' Rebuilt on every read from the current pitch diameter as a single construction circle at the
    ''' origin.
    ''' </summary>
    <Browsable(False)> Public Property colAuxiliarySketch() As Microsoft.VisualBasic.Collection
        Get
            colAuxiliarySketch = New Microsoft.VisualBasic.Collection
            Dim circle As New CircleCI

            Dim intUnits As Single = Inch
            colAuxiliarySketch.Add(New CircleCI)
            ' The collection is one-based, so Item(Count) is the entity just added. It replaces
            ' the CircleCI created above.
            circle = colAuxiliarySketch.Item(colAuxiliarySketch.Count)
            circle.Xc = 0
            circle.Yc = 0
            circle.Zc = 0
            circle.Diameter = dblPitchDiameter
            circle.DimensionName(0) = "PitchDiameter"
            circle.Orient(0) = EntitiesCI.DimensionOrient.Diameter
            circle.DimX(0) = dblPitchDiameter
            circle.DimY(0) = dblPitchDiameter
            circle.Construction = True
            circle.Orient(1) = EntitiesCI.DimensionOrient.Concentric
            circle.DimensionPartner(1) = 0

        End Get
        Set(ByVal Value As Microsoft.VisualBasic.Collection)
            m_colAuxiliarySketch = Value
        End Set
    End Property

    <Browsable(False)> Public Property Keyway_Position() As KeywayPos
        Get
            Return m_KeywayPosition
        End Get
        Set(ByVal Value As KeywayPos)
            If blnLocked Then Exit Property
            m_KeywayPosition = Value
        End Set
    End Property

    ''' <summary>
    ''' Groove pitch per poly-V section, written in mm and scaled by Inch / 25.4. K gives 3.56 /
    ''' 25.4 ≈ 0.1402 with Inch = 1. Other sections return 0 because no branch assigns a value.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_Rillenabstand_e() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_Rillenabstand_e = 1.6 / 25.4 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_Rillenabstand_e = 2.34 / 25.4 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_Rillenabstand_e = 3.56 / 25.4 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_Rillenabstand_e = 4.7 / 25.4 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_Rillenabstand_e = 9.4 / 25.4 * Inch
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Full groove depth per poly-V section, in current units; 0 for other sections.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_DepthFull() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_DepthFull = 0.05451814566929134 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_DepthFull = 0.08556358267716536 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_DepthFull = 0.15523044488188978 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_DepthFull = 0.24004472047244094 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_DepthFull = 0.48387646062992123 * Inch
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Radial gap between the pitch diameter and the OD for poly-V sections: OD = pitch diameter −
    ''' 2 × this value.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_DepthStart() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_DepthStart = 0.0020665708661417323 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_DepthStart = 0.00445140157480315 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_DepthStart = 0.019495937007874015 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_DepthStart = 0.046441240157480315 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_DepthStart = 0.08909546456692914 * Inch
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Axial offset from the groove centre of the upper flank point. The drawing and the arc sketch
    ''' share it.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_D1X() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_D1X = 0.0259466968503937 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_D1X = 0.03866383858267717 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_D1X = 0.06082979527559055 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_D1X = 0.07772137795275591 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_D1X = 0.15729253937007875 * Inch
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Radial drop below the pitch radius of the upper flank point, paired with DIN7867_D1X.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_D1Y() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_D1Y = 0.005952279527559055 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_D1Y = 0.009632346456692914 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_D1Y = 0.025972118110236225 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_D1Y = 0.05680312992125985 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_D1Y = 0.10852400393700788 * Inch
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Axial offset from the groove centre of the lower flank point, where the bottom round starts.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_D2X() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_D2X = 0.011098732283464568 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_D2X = 0.014798311023622049 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_D2X = 0.018497885826771653 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_D2X = 0.014798311023622049 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_D2X = 0.02774683070866142 * Inch
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Radial drop below the pitch radius of the lower flank point, paired with DIN7867_D2X.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_D2Y() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_D2Y = 0.0467467283464567 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_D2Y = 0.07520234645669291 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_D2Y = 0.14227808661417324 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_D2Y = 0.2296828346456693 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_D2Y = 0.4644479212598426 * Inch
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per poly-V section, written in mm and scaled by Inch / 25.4; 0 for other sections.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_PN() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_PN = 1 / 25.4 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_PN = 1.5 / 25.4 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_PN = 2.5 / 25.4 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_PN = 3.5 / 25.4 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_PN = 7 / 25.4 * Inch
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Distance of each tip round's centre below the OD in the arc sketch; 0 for other sections.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_ra() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_ra = 0.15 / 25.4 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_ra = 0.2 / 25.4 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_ra = 0.25 / 25.4 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_ra = 0.4 / 25.4 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_ra = 0.75 / 25.4 * Inch
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Distance of each bottom round's centre above the groove bottom diameter in the arc sketch; 0
    ''' for other sections.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_ri() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_ri = 0.3 / 25.4 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_ri = 0.4 / 25.4 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_ri = 0.5 / 25.4 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_ri = 0.4 / 25.4 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_ri = 0.75 / 25.4 * Inch
            End Select
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Only the name is set here. Every other field keeps its declared default, including a 5 ×
    ''' Inch pitch diameter and one groove.
    ''' </summary>
    Public Sub New(ByVal Name As String)

        strName = Name

    End Sub


    <Category("b Part Modeling"), Description("Sets the units for the component, select inches or mm.")>
    Public Overrides Property Units() As ciUnits
        Get
            Return m_intUnits
        End Get
        Set(ByVal Value As ciUnits)

            ' The field must change before SwitchUnits is called, because that method exits unless
            ' its argument equals Units.
            If Value = m_intUnits Then Exit Property
            m_intUnits = Value
            SwitchUnits(m_intUnits)
        End Set
    End Property
    Public Sub SwitchUnits(ByVal Value As ciUnits)
        ' SwitchUnits only runs when Value already equals the current Units setting. Every run
        ' rescales the stored lengths again, so it must run exactly once per change of units.
        If Value <> Units Then Exit Sub
        Dim ConversionFactor As Single
        ' If Inch is 1 the lengths are divided by 25.4, otherwise they are multiplied by 25.4. A
        ' pitch diameter of 127 becomes 5, or 5 becomes 127.
        If Inch = 1 Then
            ConversionFactor = 1 / 25.4
        Else
            ConversionFactor = 25.4
        End If

        ' Only stored lengths are rescaled here. The table properties (Wpulley, Dpulley, Epulley,
        ' DIN7867_* and the rest) are products with Inch and are worked out again on each read.
        With Me
            .dblPitchDiameter *= ConversionFactor

            .dblCenterDistance *= ConversionFactor

            dblBore(Me) *= ConversionFactor
            .dblBoreChamfer *= ConversionFactor


            .dblHubDiameterSide(1) *= ConversionFactor
            .dblHubFilletSide(1) *= ConversionFactor
            .dblHubProjectionSide(1) *= ConversionFactor

            .dblHubDiameterSide(2) *= ConversionFactor
            .dblHubFilletSide(2) *= ConversionFactor
            .dblHubProjectionSide(2) *= ConversionFactor

        End With
    End Sub

    ''' <summary>
    ''' Shared: this draws the pulley passed as V, not Me.
    ''' </summary>
    Public Shared Sub DrawPulley(ByVal V As BeltPulley, ByVal myAP As AssyPosition, _
                         ByVal G As Graphics, ByVal myPen As Pen, _
                         ByVal sngEW As Single, ByVal sngNS As Single, _
                         ByVal Rotation As Single, ByVal Scale As Single)

        ' This is the same name test as in Belt_Section. Poly-V sections go to the arc-based
        ' drawing and all others to the V-belt drawing.
        If UCase(Mid(V.Belt_Section.ToString, 3, 4)) = "POLY" Then
            DrawPulleyPolyBeltWithArcs(V, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        Else
            DrawPulleyVBelt(V, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Poly-V drawing that traces each groove through the DIN7867 flank points as rings joined by
    ''' edges. It also stores dblPulleyThickness for export.
    ''' </summary>
    Public Shared Sub DrawPulleyPolyBeltWithArcs(ByVal V As BeltPulley, ByVal myAP As AssyPosition, _
                                    ByVal G As Graphics, ByVal myPen As Pen, _
                                    ByVal sngEW As Single, ByVal sngNS As Single, _
                                    ByVal Rotation As Single, ByVal Scale As Single)

        Dim dblX1 As Double
        Dim dblX2 As Double
        Dim dblX3 As Double
        Dim intGroove As Integer
        Dim intUnits As Single = V.Inch
        Dim dblYmShaft As Double = -myAP.dblY
        Dim PenTransparent As New Pen(Color.FromArgb(120, V.Part_Color), 1 / G.DpiX)

        Dim dblPulleyOD_ As Double = V.dblPulleyOD
        ' Groove bottom diameter is the pitch diameter less twice the full groove depth.
        Dim dblPitchDiameter_ As Double = V.dblPitchDiameter - V.DIN7867_DepthFull * 2
        Dim dblMidPlane_ As Double = V.dblMidPlane

        Dim intNumberOfGrooves_ As Integer = V.intNumberOfGrooves - 1
        For intGroove = 0 To intNumberOfGrooves_

            ''Groove positions along X-axis
            dblX1 = V.Epulley * intGroove

            ''Draw outside face for first (left side) cylinder
            If intGroove = 0 Then
                ' The left face sits at the assembly Z less the half face width. dblX2 keeps this
                ' value so that groove 0's top edge can reach back to it.
                dblX2 = myAP.dblZ - dblMidPlane_
                DrawRoutines.DrawRingFace3dRev2(G, myPen, V.dblShadingID2ndSide(V), dblPulleyOD_, 0, 0, dblX2, dblX2, True, 0, 0, _
                                    myAP.dblX, myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale / intUnits, 0.25, False, Default1.objOptions.Shaded_Display_Near_Side.GetHashCode)
            End If

            ' The first OD circle of each groove sits half a groove pitch before the groove
            ' centre, which is Wpulley in from the left face plus the groove's offset.
            dblX3 = myAP.dblZ - dblMidPlane_ + V.Wpulley - V.DIN7867_Rillenabstand_e / 2 + dblX1
            DrawRoutines.DrawCircle3d(G, myPen, dblPulleyOD_, myAP.dblX, dblYmShaft, dblX3, 0, _
                         sngEW, sngNS, 60, Scale / intUnits, 0.25, False, 0)

            ''Draw top line
            If intGroove = 0 Then
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                        dblPulleyOD_, myAP.dblX, dblYmShaft, dblX3, _
                       dblPulleyOD_, myAP.dblX, dblYmShaft, dblX2, _
                        0, sngEW, sngNS, Scale / intUnits)

            Else
                ' For later grooves this top edge joins the first flank point of this groove to
                ' dblX2. dblX2 still holds the last flank position of the previous groove.
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                        V.dblPitchDiameter - V.DIN7867_D1Y * 2, myAP.dblX, dblYmShaft, dblX3, _
                       dblPulleyOD_, myAP.dblX, dblYmShaft, dblX2, _
                        0, sngEW, sngNS, Scale / intUnits)

            End If

            ' From here each step draws one circle at a groove flank point and joins it to the
            ' circle drawn just before. dblX2 and dblX3 take turns as the newer and older
            ' position, so the order of these blocks decides the outline.
            dblX2 = myAP.dblZ - dblMidPlane_ + V.Wpulley - V.DIN7867_D1X + dblX1
            DrawRoutines.DrawCircle3d(G, myPen, V.dblPitchDiameter - V.DIN7867_D1Y * 2, myAP.dblX, dblYmShaft, dblX2, 0, _
                         sngEW, sngNS, 60, Scale / intUnits, 0.25, False, 0)

            ''Draw left line
            DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                        dblPulleyOD_, myAP.dblX, dblYmShaft, dblX2, _
                       V.dblPitchDiameter - V.DIN7867_D1Y * 2, myAP.dblX, dblYmShaft, dblX3, _
                        0, sngEW, sngNS, Scale / intUnits)

            dblX3 = myAP.dblZ - dblMidPlane_ + V.Wpulley - V.DIN7867_D2X + dblX1
            DrawRoutines.DrawCircle3d(G, myPen, V.dblPitchDiameter - V.DIN7867_D2Y * 2, myAP.dblX, dblYmShaft, dblX3, 0, _
                         sngEW, sngNS, 60, Scale / intUnits, 0.25, False, 0)

            ''Draw left line
            DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                        V.dblPitchDiameter - V.DIN7867_D1Y * 2, myAP.dblX, dblYmShaft, dblX3, _
                       V.dblPitchDiameter - V.DIN7867_D2Y * 2, myAP.dblX, dblYmShaft, dblX2, _
                        0, sngEW, sngNS, Scale / intUnits)

            dblX2 = myAP.dblZ - dblMidPlane_ + V.Wpulley + dblX1
            DrawRoutines.DrawCircle3d(G, myPen, dblPitchDiameter_, myAP.dblX, dblYmShaft, dblX2, 0, _
                         sngEW, sngNS, 60, Scale / intUnits, 0.25, False, 0)

            ''Draw right line
            DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                        V.dblPitchDiameter - V.DIN7867_D2Y * 2, myAP.dblX, dblYmShaft, dblX2, _
                       dblPitchDiameter_, myAP.dblX, dblYmShaft, dblX3, _
                        0, sngEW, sngNS, Scale / intUnits)

            dblX3 = myAP.dblZ - dblMidPlane_ + V.Wpulley + V.DIN7867_D2X + dblX1
            DrawRoutines.DrawCircle3d(G, myPen, V.dblPitchDiameter - V.DIN7867_D2Y * 2, myAP.dblX, dblYmShaft, dblX3, 0, _
                         sngEW, sngNS, 60, Scale / intUnits, 0.25, False, 0)

            ''Draw right line
            DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                        dblPitchDiameter_, myAP.dblX, dblYmShaft, dblX3, _
                       V.dblPitchDiameter - V.DIN7867_D2Y * 2, myAP.dblX, dblYmShaft, dblX2, _
                        0, sngEW, sngNS, Scale / intUnits)

            dblX2 = myAP.dblZ - dblMidPlane_ + V.Wpulley + V.DIN7867_D1X + dblX1
            DrawRoutines.DrawCircle3d(G, myPen, V.dblPitchDiameter - V.DIN7867_D1Y * 2, myAP.dblX, dblYmShaft, dblX2, 0, _
                         sngEW, sngNS, 60, Scale / intUnits, 0.25, False, 0)

            ''Draw right line
            DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                       V.dblPitchDiameter - V.DIN7867_D2Y * 2, myAP.dblX, dblYmShaft, dblX2, _
                       V.dblPitchDiameter - V.DIN7867_D1Y * 2, myAP.dblX, dblYmShaft, dblX3, _
                     0, sngEW, sngNS, Scale / intUnits)

            ' Last groove only: these steps close the rim and draw the right face at +dblMidPlane.
            If intGroove = V.intNumberOfGrooves - 1 Then

                dblX3 = myAP.dblZ - dblMidPlane_ + V.Wpulley + V.DIN7867_Rillenabstand_e / 2 + dblX1
                DrawRoutines.DrawCircle3d(G, myPen, dblPulleyOD_, myAP.dblX, dblYmShaft, dblX3, 0, _
                             sngEW, sngNS, 60, Scale / intUnits, 0.25, False, 0)

                ''Draw left line
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                           V.dblPitchDiameter - V.DIN7867_D1Y * 2, myAP.dblX, dblYmShaft, dblX3, _
                        dblPulleyOD_, myAP.dblX, dblYmShaft, dblX2, _
                         0, sngEW, sngNS, Scale / intUnits)

                ' The right face sits at the assembly Z plus the half face width, mirroring the
                ' left face.
                dblX2 = myAP.dblZ + dblMidPlane_
                ''Draw near side face for second (right side) cylindrical section
                DrawRoutines.DrawRingFace3dRev2(G, myPen, V.dblShadingID1stSide(V), dblPulleyOD_, 0, 0, dblX2, dblX2, False, 0, 0, _
                                    myAP.dblX, myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale / intUnits, 0.25, False, Default1.objOptions.Shaded_Display_Near_Side.GetHashCode)

                ''Draw near side line
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                    dblPulleyOD_, myAP.dblX, dblYmShaft, dblX2, _
                   dblPulleyOD_, myAP.dblX, dblYmShaft, dblX3, _
                    0, sngEW, sngNS, Scale / intUnits)


            End If

        Next intGroove
        'Needed for export access to the overall "Belt Width/Thickness" value
        V.dblPulleyThickness = V.dblFaceWidth

        ' Only this pen is created here. myPen and G belong to the caller and stay open.
        PenTransparent.Dispose()
    End Sub

    ''' <summary>
    ''' Straight-flank poly-V drawing: grooves at the Epulley pitch, each bottom on OD − 2·Dpulley,
    ''' with inner edges drawn in the transparent pen.
    ''' </summary>
    Public Shared Sub DrawPulleyPolyBelt(ByVal V As BeltPulley, ByVal myAP As AssyPosition, _
                                        ByVal G As Graphics, ByVal myPen As Pen, _
                                        ByVal sngEW As Single, ByVal sngNS As Single, _
                                        ByVal Rotation As Single, ByVal Scale As Single)

        Dim dblX1 As Double
        Dim dblX2 As Double
        Dim dblX3 As Double
        Dim dblX4 As Double
        Dim intGroove As Integer
        Dim intUnits As Single = V.Inch
        Dim dblYmShaft As Double = -myAP.dblY
        Dim PenTransparent As New Pen(Color.FromArgb(120, V.Part_Color), 1 / G.DpiX)

        ' Groove bottom diameter is the OD less twice Dpulley, kept as a Single.
        Dim sngPitchDiameter_ As Single = CSng(V.dblPulleyOD - V.Dpulley * 2)

        Dim intNumberOfGrooves_ As Integer = V.intNumberOfGrooves - 1
        For intGroove = 0 To intNumberOfGrooves_

            ''Groove positions along X-axis
            dblX1 = V.Epulley * intGroove

            ''Draw outside face for first (left side) cylinder
            If intGroove = 0 Then
                dblX2 = myAP.dblZ - V.dblMidPlane
                DrawRoutines.DrawRingFace3dRev2(G, myPen, V.dblShadingID2ndSide(V), V.dblPulleyOD, 0, 0, dblX2, dblX2, True, 0, 0, _
                                    myAP.dblX, myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale, 0.25, False, Default1.objOptions.Shaded_Display_Near_Side.GetHashCode)
            End If

            dblX3 = myAP.dblZ - V.dblMidPlane + V.Wpulley + dblX1
            DrawRoutines.DrawCircle3d(G, myPen, V.dblPulleyOD, myAP.dblX, dblYmShaft, dblX3, 0, _
                         sngEW, sngNS, 60, Scale / intUnits, 0.25, False, 0)

            ''Draw top line
            If intGroove = 0 Then
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                        V.dblPulleyOD, myAP.dblX, dblYmShaft, dblX2, _
                       V.dblPulleyOD, myAP.dblX, dblYmShaft, dblX3, _
                        0, sngEW, sngNS, Scale / intUnits)

            Else
                ' dblX4 still holds the previous groove's bottom position from the end of the last
                ' pass. This transparent edge joins that groove bottom to this groove's top.
                DrawRoutines.DrawEdgesBetween2Circles(G, PenTransparent, "Z"c, _
                        V.dblPulleyOD, myAP.dblX, dblYmShaft, dblX3, _
                       sngPitchDiameter_, myAP.dblX, dblYmShaft, dblX4, _
                        0, sngEW, sngNS, Scale / intUnits)

            End If

            ' The groove bottom centre lies half of Epulley past this groove's top edge.
            dblX4 = myAP.dblZ - V.dblMidPlane + V.Wpulley + dblX1 + V.Epulley / 2
            DrawRoutines.DrawCircle3d(G, PenTransparent, sngPitchDiameter_, myAP.dblX, dblYmShaft, dblX4, 0, _
                         sngEW, sngNS, 60, Scale / intUnits, 0.25, False, 0)

            DrawRoutines.DrawEdgesBetween2Circles(G, PenTransparent, "Z"c, _
                       V.dblPulleyOD, myAP.dblX, dblYmShaft, dblX3, _
                       sngPitchDiameter_, myAP.dblX, dblYmShaft, dblX4, _
                        0, sngEW, sngNS, Scale / intUnits)


            ' Last groove only: these steps draw the closing OD circle and the right face at
            ' Wpulley past the last groove.
            If intGroove = V.intNumberOfGrooves - 1 Then

                ''Groove positions along X-axis
                dblX3 = myAP.dblZ - V.dblMidPlane + V.Wpulley + dblX1 + V.Epulley
                DrawRoutines.DrawCircle3d(G, myPen, V.dblPulleyOD, myAP.dblX, dblYmShaft, dblX3, 0, _
                             sngEW, sngNS, 60, Scale / intUnits, 0.25, False, 0)

                dblX2 = myAP.dblZ - V.dblMidPlane + V.Wpulley + dblX1 + V.Epulley + V.Wpulley
                DrawRoutines.DrawRingFace3dRev2(G, myPen, V.dblShadingID1stSide(V), V.dblPulleyOD, 0, 0, dblX2, dblX2, True, 0, 0, _
                                    myAP.dblX, myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale, 0.25, False, Default1.objOptions.Shaded_Display_Near_Side.GetHashCode)

                DrawRoutines.DrawEdgesBetween2Circles(G, PenTransparent, "Z"c, _
                        V.dblPulleyOD, myAP.dblX, dblYmShaft, dblX3, _
                       sngPitchDiameter_, myAP.dblX, dblYmShaft, dblX4, _
                        0, sngEW, sngNS, Scale / intUnits)

                DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                        V.dblPulleyOD, myAP.dblX, dblYmShaft, dblX2, _
                       V.dblPulleyOD, myAP.dblX, dblYmShaft, dblX3, _
                        0, sngEW, sngNS, Scale / intUnits)
            End If

        Next

        ' dblX1 still holds the last groove's offset, Epulley × (n − 1). With one groove this
        ' gives 2 × Epulley.
        V.dblPulleyThickness = V.Epulley * 2 - dblX1

        ' Only this pen is created here. myPen and G belong to the caller and stay open.
        PenTransparent.Dispose()
    End Sub
    ''' <summary>
    ''' V-belt drawing: for each groove, OD circles at the top edges and two bottom circles at half
    ''' the bottom width either side of the centre, joined by edges.
    ''' </summary>
    Public Shared Sub DrawPulleyVBelt(ByVal V As BeltPulley, ByVal myAP As AssyPosition, _
                           ByVal G As Graphics, ByVal myPen As Pen, _
                           ByVal sngEW As Single, ByVal sngNS As Single, _
                           ByVal Rotation As Single, ByVal Scale As Single)

        Dim penXSection As New Pen(Color.Black, 1 / G.DpiX)
        Dim penSideLine As New Pen(Color.Black, 2 / G.DpiX)

        Dim intGroove As Integer
        Dim dblDs As Double
        Dim dblYmShaft As Double = -myAP.dblY
        Dim DpulleySngl As Single
        ' Groove bottom width is the top width less 2·depth·tan(half angle). Example, A
        ' section at 5 in pitch: 0.494 − 2 × 0.49 × tan 17° ≈ 0.494 − 0.300 = 0.194 in. It is kept
        ' as a Single, so about seven significant digits survive.
        DpulleySngl = V.Wpulley - V.Dpulley * 2 * Math.Tan(V.sGrooveAngle / 2 * DegToRad)

        Dim PenTransparent = New Pen(Color.FromArgb(120, V.Part_Color), 1 / G.DpiX)

        For intViewSide = 1 To -1 Step -2
            For intGroove = 0 To V.intNumberOfGrooves - 1

                ' V-belt grooves are Spulley apart. Groove i is centred at Z + Epulley + i·Spulley
                ' − dblMidPlane, so groove 0 sits Epulley in from the left face.
                dblDs = V.Spulley * intGroove
                ''Draw outside face for first (left side) cylinder
                If intGroove = 0 Then

                    DrawRoutines.DrawRingFace3dRev2(G, myPen, V.dblShadingID1stSide(V), V.dblPulleyOD, 0, 0, -V.dblMidPlane, -V.dblMidPlane, True, 0, 0, _
                               myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale / V.Inch, 0.25, False, Default1.objOptions.Shaded_Display_Near_Side.GetHashCode)

                End If

                ' The top edges of a groove lie half of Wpulley either side of its centre on the
                ' OD circle.
                DrawRoutines.DrawCircle3d(G, myPen, V.dblPulleyOD, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley + dblDs - V.Wpulley / 2 - V.dblMidPlane, 0, _
                             sngEW, sngNS, 60, Scale / V.Inch, 0.25, False, 0)
                ''Draw top line
                If intGroove = 0 Then
                    DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                           V.dblPulleyOD, myAP.dblX, dblYmShaft, myAP.dblZ - V.dblMidPlane, _
                           V.dblPulleyOD, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley + dblDs - V.Wpulley / 2 - V.dblMidPlane, _
                           0, sngEW, sngNS, Scale / V.Inch)

                Else
                    ' The land between grooves runs from the previous groove's right top edge, one
                    ' Spulley back, to this groove's left top edge.
                    DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                         V.dblPulleyOD, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley + dblDs + V.Wpulley / 2 - V.Spulley - V.dblMidPlane, _
                         V.dblPulleyOD, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley + dblDs - V.Wpulley / 2 - V.dblMidPlane, _
                         0, sngEW, sngNS, Scale / V.Inch)

                End If

                ' The two bottom circles sit half the bottom width either side of the groove
                ' centre, on a diameter of OD − 2·Dpulley.
                DrawRoutines.DrawCircle3d(G, PenTransparent, V.dblPulleyOD - V.Dpulley * 2, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley + dblDs - DpulleySngl / 2 - V.dblMidPlane, 0, _
                             sngEW, sngNS, 60, Scale / V.Inch, 0.25, False, 0)
                DrawRoutines.DrawEdgesBetween2Circles(G, PenTransparent, "Z"c, _
                    V.dblPulleyOD - V.Dpulley * 2, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley + dblDs - _
                    V.Wpulley / 2 - V.dblMidPlane, V.dblPulleyOD, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley + _
                    dblDs - DpulleySngl / 2 - V.dblMidPlane, 0, sngEW, sngNS, Scale / V.Inch)


                DrawRoutines.DrawCircle3d(G, PenTransparent, V.dblPulleyOD - V.Dpulley * 2, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley + _
                             dblDs + DpulleySngl / 2 - V.dblMidPlane, 0, _
                             sngEW, sngNS, 60, Scale / V.Inch, 0.25, False, 0)

                DrawRoutines.DrawEdgesBetween2Circles(G, PenTransparent, "Z"c, _
                    V.dblPulleyOD - V.Dpulley * 2, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley + dblDs + DpulleySngl / _
                    2 - V.dblMidPlane, V.dblPulleyOD - V.Dpulley * 2, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley + dblDs _
                    - DpulleySngl / 2 - V.dblMidPlane, 0, sngEW, sngNS, Scale / V.Inch)


                DrawRoutines.DrawCircle3d(G, myPen, V.dblPulleyOD, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley + _
                             dblDs + V.Wpulley / 2 - V.dblMidPlane, 0, _
                             sngEW, sngNS, 60, Scale / V.Inch, 0.25, False, 0)

                DrawRoutines.DrawEdgesBetween2Circles(G, PenTransparent, "Z"c, V.dblPulleyOD - V.Dpulley * 2, myAP.dblX, dblYmShaft, _
                    myAP.dblZ + V.Epulley + dblDs + V.Wpulley / 2 - V.dblMidPlane, V.dblPulleyOD, myAP.dblX, dblYmShaft, _
                         myAP.dblZ + V.Epulley + dblDs + DpulleySngl / 2 - V.dblMidPlane, 0, sngEW, sngNS, Scale / V.Inch)

                ' Last groove only: the right face is drawn at 2·Epulley + the last offset −
                ' dblMidPlane, which equals +dblMidPlane.
                If intGroove = V.intNumberOfGrooves - 1 Then
                    ''Draw near side face for second (right side) cylindrical section 
                    DrawRoutines.DrawRingFace3dRev2(G, myPen, V.dblShadingID2ndSide(V), V.dblPulleyOD, 0, 0, V.Epulley * 2 + dblDs - V.dblMidPlane, V.Epulley * 2 + dblDs - V.dblMidPlane, False, 0, 0, _
                                       myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale / V.Inch, 0.25, False, Default1.objOptions.Shaded_Display_Near_Side.GetHashCode)

                    DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, _
                        V.dblPulleyOD, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley + dblDs + V.Wpulley / 2 - V.dblMidPlane, _
                        V.dblPulleyOD, myAP.dblX, dblYmShaft, myAP.dblZ + V.Epulley * 2 + dblDs - V.dblMidPlane, _
                        0, sngEW, sngNS, Scale / V.Inch)
                End If
            Next intGroove
        Next intViewSide

        ' PenTransparent is disposed here because this method created it. myPen and G belong to
        ' the caller.
        PenTransparent.Dispose()
        penXSection.Dispose()
        penSideLine.Dispose()
    End Sub
    Public Sub GetPulleyValuesOLD()

        Select Case Deep_Groove
            Case False
                Number_Of_Grooves = 1

                ''Default width parameters
                Select Case Belt_Section
                    Case BeltType.A_Pulley
                        Select Case dblPitchDiameter
                            Case Is <= 5.4
                            Case Is > 5.4
                        End Select
                    Case BeltType.B_Pulley
                        Select Case dblPitchDiameter
                            Case Is <= 7
                            Case Is > 7
                        End Select
                    Case BeltType.AB_Combo_Pulley
                        Select Case dblPitchDiameter
                            Case Is <= 6.8
                            Case Is > 7
                        End Select
                    Case BeltType.C_Pulley
                        Select Case dblPitchDiameter
                            Case Is <= 7.99
                            Case Is > 7.99 And dblPitchDiameter <= 12
                            Case Is > 12
                        End Select
                    Case BeltType.D_Pulley
                        Select Case dblPitchDiameter
                            Case Is <= 12.99
                            Case Is > 12.99 And dblPitchDiameter <= 17
                            Case Is > 17
                        End Select
                    Case BeltType.E_Pulley
                        Select Case dblPitchDiameter
                            Case Is <= 24
                            Case Is > 24
                        End Select
                    Case BeltType.V3_Pulley
                        Select Case dblPitchDiameter
                            Case Is < 3.5
                            Case Is >= 3.5 And dblPitchDiameter <= 6
                            Case Is > 6 And dblPitchDiameter <= 12
                            Case Is > 12
                        End Select
                    Case BeltType.V5_Pulley
                        Select Case dblPitchDiameter
                            Case Is < 10
                            Case Is >= 10 And dblPitchDiameter <= 16
                            Case Is > 16
                        End Select
                    Case BeltType.V8_Pulley
                        Select Case dblPitchDiameter
                            Case Is < 16
                            Case Is >= 16 And dblPitchDiameter <= 22.4
                            Case Is > 22.4
                        End Select
                    Case BeltType.J_PolyV_Pulley
                        If Number_Of_Grooves < 6 Then Number_Of_Grooves = 6

                    Case BeltType.L_PolyV_Pulley
                        If Number_Of_Grooves < 6 Then Number_Of_Grooves = 6
                    Case BeltType.M_PolyV_Pulley

                End Select

            Case True
                Select Case Belt_Section
                    Case BeltType.A_Pulley
                        Select Case dblPitchDiameter
                            Case Is <= 5.4
                            Case Is > 5.4
                        End Select
                    Case BeltType.B_Pulley
                        Select Case dblPitchDiameter
                            Case Is <= 7
                            Case Is > 7
                        End Select
                    Case BeltType.C_Pulley
                        Select Case dblPitchDiameter
                            Case Is <= 7.99
                            Case Is > 7.99 And dblPitchDiameter <= 12
                            Case Is > 12
                        End Select
                    Case BeltType.D_Pulley
                        Select Case dblPitchDiameter
                            Case Is <= 12.99
                            Case Is > 12.99 And dblPitchDiameter <= 17
                            Case Is > 17
                        End Select
                    Case BeltType.E_Pulley
                        Select Case dblPitchDiameter
                            Case Is <= 24
                            Case Is > 24
                        End Select
                End Select
        End Select


    End Sub

    ''' <summary>
    ''' Builds the whole CAD feature set from the current values on every read: the revolve profile,
    ''' the auxiliary pitch circle, both hubs, the bore cut and the keyway.
    ''' </summary>
    <Browsable(False)> Public Default ReadOnly Property PartCAD(ByVal myAP As AssyPosition, _
                                                                ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get

            Dim dblAngle As Single = 360
            Dim PF As New PartFeaturesALL
            PF.Units = Inch
            PF.PartName = strName
            ' The revolve axis is a fixed construction line along X from the origin. Every profile
            ' is therefore drawn with X axial and Y radial, with Y ≥ 0.
            Dim Line As New LineCI
            Line.Xs = 0
            Line.Ys = 0
            Line.Xe = 1
            Line.Ye = 0
            Line.Construction = True
            Line.Restraint(0) = EntitiesCI.Restraints.Fixed
            PF.SketchRevolveBase.Axis = Line
            PF.SketchRevolveBase.Name = strName
            PF.SketchRevolveBase.Degrees = dblAngle
            PF.SketchRevolveBase.IsCut = False
            PF.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            ' Values 9 and up are the poly-V members of BeltType and get the profile with rounded
            ' grooves. Every other section gets the straight-flank V-belt profile.
            If Belt_Section < 9 Then
                PF.SketchRevolveBase.SketchCI.Entities = colRevolveVBelt
                PF.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
            Else
                PF.SketchRevolveBase.SketchCI.Entities = colRevolvePolyBeltWithArcs
                PF.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName

            End If

            ''Auxiliary Sketch
            PF.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
            PF.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
            PF.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            PF.AuxiliarySketch.Depth1 = 0
            PF.AuxiliarySketch.Depth2 = 0

            ''Hub Right
            PF.HubRevolve1.SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
            PF.HubRevolve1.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            PF.HubRevolve1.SketchCI.SketchName = "HubSketchSide1"
            PF.HubRevolve1.Name = "HubRevolve1"
            PF.HubRevolve1.Degrees = dblAngle

            ' A hub side with zero or negative web thickness is exported as a cut instead of a
            ' boss.
            If dblHubProjectionSide(1) > 0 Then
                PF.HubRevolve1.IsCut = False
            Else
                PF.HubRevolve1.IsCut = True
            End If

            ''Hub Left
            PF.HubRevolve2.SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
            PF.HubRevolve2.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            PF.HubRevolve2.SketchCI.SketchName = "HubSketchSide2"
            PF.HubRevolve2.Name = "HubRevolve2"
            PF.HubRevolve2.Degrees = dblAngle
            ' Same rule for side 2: a web thickness of zero or less makes the hub revolve a cut.
            If dblHubProjectionSide(2) > 0 Then
                PF.HubRevolve2.IsCut = False
            Else
                PF.HubRevolve2.IsCut = True
            End If


            ''bore cut
            PF.TaperBoreRevolve.SketchCI.Entities = colBoreCutRevolveEntities(Me, 0)
            PF.TaperBoreRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            PF.TaperBoreRevolve.SketchCI.SketchName = "BoreRevolveSketch"
            PF.TaperBoreRevolve.Degrees = dblAngle
            PF.TaperBoreRevolve.IsCut = True
            PF.TaperBoreRevolve.Name = "BoreRevolveCut"

            ''Keyway
            PF.Keyway.SketchCI.Entities = colKeyway(Me, 0)
            PF.Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            PF.Keyway.SketchCI.SketchName = "KeywaySketch"
            PF.Keyway.Name = "Keyway"
            PF.Keyway.IsCut = True
            PF.objBore = Formulas.GetChildBoreObject(Me)

            PF.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            PartCAD = PF


        End Get

    End Property
    ''' <summary>
    ''' Builds a closed half-profile above the revolve axis, starting at the +dblMidPlane face and
    ''' working toward −dblMidPlane. A new collection with new entities is built on every read.
    ''' </summary>
    <Browsable(False)> Public Property colRevolveVBelt() As Microsoft.VisualBasic.Collection

        Get
            Dim iFace As Short
            Dim Line As New LineCI
            colRevolveVBelt = New Microsoft.VisualBasic.Collection

            If Not m_colRevolveEntities Is Nothing Then
                For iFace = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next

            End If
            Dim V As BeltPulley = Me

            Dim dblDs As Double
            Dim dblDpulleySngl As Single
            ' Groove bottom width uses the same formula as DrawPulleyVBelt. Example, A section at
            ' 5 in pitch: ≈ 0.194 in.
            dblDpulleySngl = V.Wpulley - V.Dpulley * 2 * Math.Tan(V.sGrooveAngle / 2 * DegToRad)

            For intGroove = 0 To V.intNumberOfGrooves - 1

                dblDs = V.Spulley * intGroove

                ' Groove 0 carries the named dimensions. Later grooves are tied to it through
                ' Equal and Parallel relations.
                If intGroove = 0 Then
                    colRevolveVBelt.Add(New LineCI)
                    Line = colRevolveVBelt.Item(colRevolveVBelt.Count)
                    Line.Xs = dblMidPlane
                    Line.Ys = 0
                    Line.Xe = dblMidPlane
                    Line.Ye = dblPulleyOD / 2

                    Line.Restraint(0) = EntitiesCI.Restraints.Vertical

                    Line.Orient(0) = EntitiesCI.DimensionOrient.Horizontal
                    Line.DimensionPartner(0) = 0
                    Line.DimensionName(0) = "VeeSide1"
                    colRevolveVBelt.Add(New LineCI)
                    Line = colRevolveVBelt.Item(colRevolveVBelt.Count)
                    Line.Xs = V.dblMidPlane - dblDs
                    Line.Ys = dblPulleyOD / 2
                    Line.Xe = V.dblMidPlane - dblDs - V.Epulley + V.Wpulley / 2
                    Line.Ye = dblPulleyOD / 2
                    Line.Restraint(0) = EntitiesCI.Restraints.Horizontal

                    Line.Orient(0) = EntitiesCI.DimensionOrient.Vertical
                    Line.DimensionPartner(0) = -1
                    Line.DimensionName(0) = "VeeOutsideDiameter"

                    Line.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line.DimensionName(1) = "VeeODLineLength"
                    Line.DimX(1) = Line.Xs * 2
                    Line.DimY(1) = Line.Ys * 1.5
                Else
                    colRevolveVBelt.Add(New LineCI)
                    Line = colRevolveVBelt.Item(colRevolveVBelt.Count)
                    ' The land between grooves runs from the previous groove's near top corner,
                    ' one Spulley toward +X, to this groove's top corner.
                    Line.Xs = V.dblMidPlane - dblDs - V.Epulley + V.Spulley - V.Wpulley / 2
                    Line.Ys = V.dblPulleyOD / 2
                    Line.Xe = V.dblMidPlane - dblDs - V.Epulley + V.Wpulley / 2
                    Line.Ye = V.dblPulleyOD / 2
                    Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    If intGroove = 1 Then
                        Line.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        Line.DimensionName(1) = "VeeODInnerLineLength"
                        Line.DimX(1) = Line.Xs * 2
                        Line.DimY(1) = Line.Ys * 1.5
                    Else
                        ' DimensionPartner holds a position in this collection. Adding or removing
                        ' entities before or inside the first groove shifts what these relations
                        ' point at.
                        Line.Orient(0) = EntitiesCI.DimensionOrient.Equal
                        Line.DimensionPartner(0) = 4
                    End If

                End If
                colRevolveVBelt.Add(New LineCI)
                Line = colRevolveVBelt.Item(colRevolveVBelt.Count)
                ' Groove i is centred at X = dblMidPlane − i·Spulley − Epulley. With one groove
                ' Epulley equals dblMidPlane, so that groove centres on X = 0.
                Line.Xs = V.dblMidPlane - dblDs - V.Epulley + V.Wpulley / 2
                Line.Ys = V.dblPulleyOD / 2
                Line.Xe = V.dblMidPlane - dblDs - V.Epulley + dblDpulleySngl / 2
                Line.Ye = V.dblPulleyOD / 2 - V.Dpulley
                If intGroove = 0 Then
                    Line.Orient(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line.DimensionName(0) = "Vee1X"
                    Line.DimX(0) = Line.Ye * 2
                    Line.DimY(0) = (Line.Xe + Line.Xs) / 2
                    Line.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    Line.DimensionName(1) = "Vee1Y"
                    Line.DimX(1) = (Line.Ys + Line.Ye) / 2
                    Line.DimY(1) = Line.Xs * 4
                Else
                    Line.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Line.DimensionPartner(0) = 4

                    Line.Orient(1) = EntitiesCI.DimensionOrient.Parallel
                    Line.DimensionPartner(1) = 4
                End If

                colRevolveVBelt.Add(New LineCI)
                Line = colRevolveVBelt.Item(colRevolveVBelt.Count)
                Line.Xs = V.dblMidPlane - dblDs - V.Epulley + dblDpulleySngl / 2
                Line.Ys = V.dblPulleyOD / 2 - V.Dpulley
                Line.Xe = V.dblMidPlane - dblDs - V.Epulley - dblDpulleySngl / 2
                Line.Ye = V.dblPulleyOD / 2 - V.Dpulley
                Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                If intGroove = 0 Then
                    Line.Orient(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line.DimensionName(0) = "VeeBottomLength"
                    Line.DimX(0) = Line.Ye * 2
                    Line.DimY(0) = (Line.Xe + Line.Xs) / 2
                Else
                    Line.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Line.DimensionPartner(0) = 4
                End If

                colRevolveVBelt.Add(New LineCI)
                Line = colRevolveVBelt.Item(colRevolveVBelt.Count)
                Line.Xs = V.dblMidPlane - dblDs - V.Epulley - dblDpulleySngl / 2
                Line.Ys = V.dblPulleyOD / 2 - V.Dpulley
                Line.Xe = V.dblMidPlane - dblDs - V.Epulley - V.Wpulley / 2
                Line.Ye = V.dblPulleyOD / 2
                If intGroove = 0 Then
                    Line.Orient(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line.DimensionName(0) = "Vee2X"
                    Line.DimX(0) = Line.Ye * 2
                    Line.DimY(0) = (Line.Xe + Line.Xs) / 2
                    Line.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    Line.DimensionName(1) = "Vee2Y"
                    Line.DimX(1) = (Line.Ys + Line.Ye) / 2
                    Line.DimY(1) = Line.Xs * 4
                Else
                    Line.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Line.DimensionPartner(0) = 4

                    Line.Orient(1) = EntitiesCI.DimensionOrient.Parallel
                    Line.DimensionPartner(1) = 4
                End If
            Next

            ''====================================================================================
            colRevolveVBelt.Add(New LineCI)
            Line = colRevolveVBelt.Item(colRevolveVBelt.Count)
            ' dblDs still holds the last groove's offset, so this rim line starts at that groove's
            ' far top corner.
            Line.Xs = V.dblMidPlane - dblDs - V.Epulley - V.Wpulley / 2
            Line.Ys = V.dblPulleyOD / 2
            Line.Xe = -dblMidPlane
            Line.Ye = V.dblPulleyOD / 2
            Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            Line.Orient(0) = EntitiesCI.DimensionOrient.Equal
            ' Groove 0 adds five entities and each later groove adds four, so 4·n + 1 entities
            ' come before this line. The partner index moves with the groove count.
            Line.DimensionPartner(0) = V.intNumberOfGrooves * 4
            ''====================================================================================
            colRevolveVBelt.Add(New LineCI)
            Line = colRevolveVBelt.Item(colRevolveVBelt.Count)
            ' This is the left face at −dblMidPlane, running from the OD down to the axis.
            Line.Xs = -dblMidPlane
            Line.Ys = V.dblPulleyOD / 2
            Line.Xe = -dblMidPlane
            Line.Ye = 0
            Line.Restraint(0) = EntitiesCI.Restraints.Vertical
            ''=================================================================================== 
            colRevolveVBelt.Add(New LineCI)
            Line = colRevolveVBelt.Item(colRevolveVBelt.Count)
            ' The axis line closes the profile back to the starting point of the first entity.
            Line.Xs = -dblMidPlane
            Line.Ys = 0
            Line.Xe = dblMidPlane
            Line.Ye = 0
            Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            Line.Restraint(0) = EntitiesCI.Restraints.Fixed

        End Get

        Set(ByVal Value As Microsoft.VisualBasic.Collection)
            m_colRevolveEntities = Value
        End Set
    End Property
    ''' <summary>
    ''' Poly-V half-profile with rounded tips and a round at each groove bottom. Each entity starts
    ''' at the previous one's end point, so the order of additions forms the chain. Apart from the
    ''' first line, the side lines carry no dimensions.
    ''' </summary>
    <Browsable(False)> Public Property colRevolvePolyBeltWithArcs() As Microsoft.VisualBasic.Collection

        Get
            Dim iFace As Short
            Dim Line As New LineCI
            Dim Arc As New ArcByCSECI
            colRevolvePolyBeltWithArcs = New Microsoft.VisualBasic.Collection

            If Not m_colRevolveEntities Is Nothing Then
                For iFace = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next
            End If

            Dim V As BeltPulley = Me
            Dim dblDs As Double
            Dim dblWs As Double
            Dim sngPitchDiameter_ As Single
            Dim dblX4 As Double
            Dim dblX5 As Double
            Dim dblX6 As Double

            sngPitchDiameter_ = V.dblPulleyOD / 2 - V.Dpulley
            dblWs = Wpulley
            Dim dblPulleyOD_ As Double = V.dblPulleyOD
            ' Groove bottom diameter, the same as in DrawPulleyPolyBeltWithArcs.
            Dim dblPitchDiameter_ As Double = V.dblPitchDiameter - V.DIN7867_DepthFull * 2
            Dim dblMidPlane_ As Double = V.dblMidPlane
            For intGroove = 0 To V.intNumberOfGrooves - 1
                dblDs = V.Epulley * intGroove

                ''Point 1, 2
                dblX4 = V.dblMidPlane - dblDs - dblWs
                ''Point 1, 2 to 3
                dblX5 = V.dblMidPlane - dblDs - dblWs - V.Epulley / 2
                ''Point 1 to 3
                dblX6 = V.dblMidPlane - dblDs - dblWs - V.Epulley

                If intGroove = 0 Then

                    colRevolvePolyBeltWithArcs.Add(New LineCI)
                    Line = colRevolvePolyBeltWithArcs.Item(colRevolvePolyBeltWithArcs.Count)
                    Line.Xs = dblMidPlane
                    Line.Ys = 0
                    Line.Xe = dblMidPlane
                    Line.Ye = dblPulleyOD_ / 2

                    Line.Restraint(0) = EntitiesCI.Restraints.Vertical

                    Line.Orient(0) = EntitiesCI.DimensionOrient.Horizontal
                    Line.DimensionPartner(0) = 0
                    Line.DimensionName(0) = "VeeSide1"
                    Line.DimX(0) = Line.Ye / 2
                    Line.DimY(0) = Line.Xs * 2

                    colRevolvePolyBeltWithArcs.Add(New LineCI)
                    Line = colRevolvePolyBeltWithArcs.Item(colRevolvePolyBeltWithArcs.Count)
                    Line.Xs = dblMidPlane
                    Line.Ys = dblPulleyOD_ / 2
                    ' The top land ends Wpulley − DIN7867_Rillenabstand_e / 2 inside the face,
                    ' where the first tip round starts.
                    Line.Xe = dblX4 + V.DIN7867_Rillenabstand_e / 2
                    Line.Ye = dblPulleyOD_ / 2
                    Line.Restraint(0) = EntitiesCI.Restraints.Fixed

                End If

                ''Point 5, Point 3
                If intGroove = 0 Then
                    colRevolvePolyBeltWithArcs.Add(New ArcByCSECI)
                    Arc = colRevolvePolyBeltWithArcs.Item(colRevolvePolyBeltWithArcs.Count)
                    ' The first tip round starts on the OD at the end of the top land and ends at
                    ' the D1 flank point. Its centre lies DIN7867_ra below the OD, straight under
                    ' the start.
                    Arc.Xs = dblMidPlane - Wpulley + V.DIN7867_Rillenabstand_e / 2 - dblDs
                    Arc.Ys = dblPulleyOD_ / 2
                    Arc.Xe = dblMidPlane - Wpulley + V.DIN7867_D1X - dblDs
                    Arc.Ye = dblPitchDiameter / 2 - V.DIN7867_D1Y

                    Arc.Xc = Arc.Xs
                    Arc.Yc = dblPulleyOD_ / 2 - V.DIN7867_ra

                    Arc.Direction = 1
                    Arc.Restraint(0) = EntitiesCI.Restraints.Fixed
                Else

                    colRevolvePolyBeltWithArcs.Add(New ArcByCSECI)
                    Arc = colRevolvePolyBeltWithArcs.Item(colRevolvePolyBeltWithArcs.Count)
                    Arc.Xs = Line.Xe
                    Arc.Ys = Line.Ye
                    Arc.Xe = dblMidPlane - Wpulley + V.DIN7867_D1X - dblDs
                    Arc.Ye = Arc.Ys

                    Arc.Xc = (Arc.Xs + Arc.Xe) / 2
                    Arc.Yc = dblPulleyOD_ / 2 - V.DIN7867_ra

                    Arc.Direction = 1
                    Arc.Restraint(0) = EntitiesCI.Restraints.Fixed

                End If


                'Point 5 to 6
                colRevolvePolyBeltWithArcs.Add(New LineCI)
                Line = colRevolvePolyBeltWithArcs.Item(colRevolvePolyBeltWithArcs.Count)
                ' This flank runs from the D1 point down to the D2 point of the same groove.
                Line.Xs = Arc.Xe
                Line.Ys = Arc.Ye
                Line.Xe = dblMidPlane - Wpulley + V.DIN7867_D2X - dblDs
                Line.Ye = dblPitchDiameter / 2 - V.DIN7867_D2Y
                Line.Restraint(0) = EntitiesCI.Restraints.Fixed

                'Point 6
                colRevolvePolyBeltWithArcs.Add(New ArcByCSECI)
                Arc = colRevolvePolyBeltWithArcs.Item(colRevolvePolyBeltWithArcs.Count)
                Arc.Xs = Line.Xe
                Arc.Ys = Line.Ye
                Arc.Xe = dblMidPlane - Wpulley - V.DIN7867_D2X - dblDs
                Arc.Ye = Arc.Ys

                Arc.Xc = (Arc.Xs + Arc.Xe) / 2
                ' The bottom round bends the opposite way to the tip rounds, hence Direction −1.
                ' Its centre lies DIN7867_ri above the groove bottom diameter.
                Arc.Yc = dblPitchDiameter_ / 2 + V.DIN7867_ri

                Arc.Direction = -1
                Arc.Restraint(0) = EntitiesCI.Restraints.Fixed

                'Point 6 to 7
                colRevolvePolyBeltWithArcs.Add(New LineCI)
                Line = colRevolvePolyBeltWithArcs.Item(colRevolvePolyBeltWithArcs.Count)
                Line.Xs = Arc.Xe
                Line.Ys = Arc.Ye
                ' The second flank climbs back to the mirrored D1 point, whose end the next
                ' groove's first arc starts from.
                Line.Xe = dblMidPlane - Wpulley - V.DIN7867_D1X - dblDs
                Line.Ye = dblPitchDiameter / 2 - V.DIN7867_D1Y
                Line.Restraint(0) = EntitiesCI.Restraints.Fixed


                ''''If it is the last groove
                If intGroove = V.intNumberOfGrooves - 1 Then
                    'Point 7 to 8
                    colRevolvePolyBeltWithArcs.Add(New ArcByCSECI)
                    ' Last groove only: this adds the closing tip round, the remaining land to
                    ' −dblMidPlane and the left face.
                    Arc = colRevolvePolyBeltWithArcs.Item(colRevolvePolyBeltWithArcs.Count)
                    Arc.Xs = Line.Xe
                    Arc.Ys = Line.Ye
                    Arc.Xe = dblMidPlane - Wpulley - V.DIN7867_Rillenabstand_e / 2 - dblDs
                    Arc.Ye = dblPulleyOD_ / 2

                    Arc.Xc = Arc.Xe
                    Arc.Yc = dblPulleyOD_ / 2 - V.DIN7867_ra

                    Arc.Direction = 1
                    Arc.Restraint(0) = EntitiesCI.Restraints.Fixed

                    'Point 8
                    colRevolvePolyBeltWithArcs.Add(New LineCI)
                    Line = colRevolvePolyBeltWithArcs.Item(colRevolvePolyBeltWithArcs.Count)
                    Line.Xs = Arc.Xe
                    Line.Ys = dblPulleyOD_ / 2
                    Line.Xe = -dblMidPlane
                    Line.Ye = dblPulleyOD_ / 2
                    Line.Restraint(0) = EntitiesCI.Restraints.Fixed

                    'The middle centerline on top
                    ''=====================================================
                    colRevolvePolyBeltWithArcs.Add(New LineCI)
                    Line = colRevolvePolyBeltWithArcs.Item(colRevolvePolyBeltWithArcs.Count)
                    Line.Xs = -dblMidPlane
                    Line.Ys = V.dblPulleyOD / 2
                    Line.Xe = -dblMidPlane
                    Line.Ye = 0
                    Line.Restraint(0) = EntitiesCI.Restraints.Vertical
                    Line.Orient(0) = EntitiesCI.DimensionOrient.Horizontal
                    Line.DimensionPartner(0) = 0
                End If
            Next

            ''Bottom line
            ''=====================================================
            colRevolvePolyBeltWithArcs.Add(New LineCI)
            ' The axis line closes the profile from −dblMidPlane back to +dblMidPlane.
            Line = colRevolvePolyBeltWithArcs.Item(colRevolvePolyBeltWithArcs.Count)
            Line.Xs = -dblMidPlane
            Line.Ys = 0
            Line.Xe = dblMidPlane
            Line.Ye = 0

            Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            Line.Restraint(1) = EntitiesCI.Restraints.Fixed

        End Get

        Set(ByVal Value As Microsoft.VisualBasic.Collection)
            m_colRevolveEntities = Value
        End Set
    End Property
    ''' <summary>
    ''' Straight-flank variant: each groove is a V from dblX2 on the OD down to the bottom at dblX3
    ''' and back up at dblX4. dblX4 of groove i equals dblX2 of groove i + 1, so neighbouring
    ''' grooves meet with no land between them.
    ''' </summary>
    <Browsable(False)> Public Property colRevolvePolyBelt() As Microsoft.VisualBasic.Collection

        Get
            Dim iFace As Short
            Dim Line As New LineCI
            Dim Arc As New ArcByCSECI
            colRevolvePolyBelt = New Microsoft.VisualBasic.Collection

            If Not m_colRevolveEntities Is Nothing Then
                For iFace = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next

            End If
            Dim V As BeltPulley = Me
            Dim dblDs As Double
            Dim dblWs As Double
            Dim dblX2 As Double
            Dim dblX3 As Double
            Dim dblX4 As Double
            Dim sngPitchDiameter_ As Single

            ' This holds a radius, half the OD less Dpulley, and serves as the Y of every groove
            ' bottom.
            sngPitchDiameter_ = dblPulleyOD / 2 - V.Dpulley
            dblWs = V.Wpulley

            For intGroove = 0 To V.intNumberOfGrooves - 1
                dblDs = V.Epulley * intGroove

                ''Point 1, 2
                dblX2 = V.dblMidPlane - dblDs - dblWs
                ''Point 1, 2 to 3
                dblX3 = V.dblMidPlane - dblDs - dblWs - V.Epulley / 2
                ''Point 1 to 3
                dblX4 = V.dblMidPlane - dblDs - dblWs - V.Epulley

                If intGroove = 0 Then

                    colRevolvePolyBelt.Add(New LineCI)
                    Line = colRevolvePolyBelt.Item(colRevolvePolyBelt.Count)
                    Line.Xs = dblMidPlane
                    Line.Ys = 0
                    Line.Xe = dblMidPlane
                    Line.Ye = dblPulleyOD / 2

                    Line.Restraint(0) = EntitiesCI.Restraints.Vertical

                    Line.Orient(0) = EntitiesCI.DimensionOrient.Horizontal
                    Line.DimensionPartner(0) = 0
                    Line.DimensionName(0) = "VeeSide1"
                    Line.DimX(0) = Line.Ye / 2
                    Line.DimY(0) = Line.Xs * 2

                    colRevolvePolyBelt.Add(New LineCI)
                    Line = colRevolvePolyBelt.Item(colRevolvePolyBelt.Count)

                    Line.Xs = dblMidPlane
                    Line.Ys = dblPulleyOD / 2
                    Line.Xe = dblX2
                    Line.Ye = dblPulleyOD / 2
                    Line.Restraint(0) = EntitiesCI.Restraints.Horizontal

                    Line.Orient(0) = EntitiesCI.DimensionOrient.Vertical
                    Line.DimensionPartner(0) = -1
                    Line.DimensionName(0) = "VeeOutsideDiameter"

                    Line.DimX(0) = Line.Ye * 6
                    Line.DimY(0) = Line.Xs / 2

                    Line.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line.DimensionName(1) = "VeeODLineLength"
                    Line.DimX(1) = Line.Xs * 2
                    Line.DimY(1) = Line.Ys * 1.5

                End If

                colRevolvePolyBelt.Add(New LineCI)
                Line = colRevolvePolyBelt.Item(colRevolvePolyBelt.Count)
                Line.Xs = dblX2
                Line.Ys = dblPulleyOD / 2
                Line.Xe = dblX3
                Line.Ye = sngPitchDiameter_

                If intGroove = 0 Then
                    Line.Orient(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line.DimensionName(0) = "Vee1X"
                    Line.DimX(0) = Line.Ye * 2
                    Line.DimY(0) = (Line.Xe + Line.Xs) / 2

                    Line.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    Line.DimensionName(1) = "Vee1Y"
                    Line.DimX(1) = (Line.Ys + Line.Ye) / 2
                    Line.DimY(1) = Line.Xs * 4
                Else
                    Line.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    ' Partner 2 points back by collection position at groove 0's flank, so later
                    ' flanks stay equal and parallel to it.
                    Line.DimensionPartner(0) = 2

                    Line.Orient(1) = EntitiesCI.DimensionOrient.Parallel
                    Line.DimensionPartner(1) = 2
                End If

                colRevolvePolyBelt.Add(New LineCI)
                Line = colRevolvePolyBelt.Item(colRevolvePolyBelt.Count)
                Line.Xs = dblX3
                Line.Ys = sngPitchDiameter_
                Line.Xe = dblX4
                Line.Ye = dblPulleyOD / 2

                If intGroove = 0 Then
                    Line.Orient(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line.DimensionName(0) = "Vee2X"
                    Line.DimX(0) = Line.Ye * 2
                    Line.DimY(0) = (Line.Xe + Line.Xs) / 2

                    Line.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    Line.DimensionName(1) = "Vee2Y"
                    Line.DimX(1) = (Line.Ys + Line.Ye) / 2
                    Line.DimY(1) = Line.Xs * 4
                Else
                    Line.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Line.DimensionPartner(0) = 2

                    Line.Orient(1) = EntitiesCI.DimensionOrient.Parallel
                    Line.DimensionPartner(1) = 2
                End If

            Next

            ''=====================================================
            colRevolvePolyBelt.Add(New LineCI)
            Line = colRevolvePolyBelt.Item(colRevolvePolyBelt.Count)
            ' dblX4 still holds the last groove's end, so the rim runs from there to the left
            ' face.
            Line.Xs = dblX4
            Line.Ys = dblPulleyOD / 2
            Line.Xe = -dblMidPlane
            Line.Ye = dblPulleyOD / 2
            Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            ' Each groove adds two flanks, so this partner index grows by two per groove.
            Line.DimensionPartner(0) = 2 * intNumberOfGrooves + 1
            Line.Orient(1) = EntitiesCI.DimensionOrient.Equal
            Line.DimensionPartner(1) = 2 * intNumberOfGrooves + 1

            'The middle centerline on top
            ''=====================================================
            colRevolvePolyBelt.Add(New LineCI)
            Line = colRevolvePolyBelt.Item(colRevolvePolyBelt.Count)
            Line.Xs = -dblMidPlane
            Line.Ys = dblPulleyOD / 2
            Line.Xe = -dblMidPlane
            Line.Ye = 0
            Line.Restraint(0) = EntitiesCI.Restraints.Vertical

            ''=====================================================
            colRevolvePolyBelt.Add(New LineCI)
            Line = colRevolvePolyBelt.Item(colRevolvePolyBelt.Count)
            Line.Xs = -dblMidPlane
            Line.Ys = 0
            Line.Xe = dblMidPlane
            Line.Ye = 0

            Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            Line.Restraint(1) = EntitiesCI.Restraints.Fixed

        End Get

        Set(ByVal Value As Microsoft.VisualBasic.Collection)
            m_colRevolveEntities = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds the same entities, in the same order and with the same relations, as
    ''' colRevolvePolyBelt.
    ''' </summary>
    <Browsable(False)> Public Property colRevolveDIN7867() As Microsoft.VisualBasic.Collection

        Get
            Dim iFace As Short
            Dim Line As New LineCI
            Dim Arc As New ArcByCSECI
            colRevolveDIN7867 = New Microsoft.VisualBasic.Collection

            If Not m_colRevolveEntities Is Nothing Then
                For iFace = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next

            End If
            Dim V As BeltPulley = Me
            Dim dblDs As Double
            Dim dblWs As Double
            Dim dblX2 As Double
            Dim dblX3 As Double
            Dim dblX4 As Double
            Dim sngPitchDiameter_ As Single

            ' This holds a radius, half the OD less Dpulley, used as the Y of each groove bottom.
            sngPitchDiameter_ = dblPulleyOD / 2 - V.Dpulley
            dblWs = V.Wpulley

            For intGroove = 0 To V.intNumberOfGrooves - 1
                dblDs = V.Epulley * intGroove

                ''Point 1, 2
                dblX2 = V.dblMidPlane - dblDs - dblWs
                ''Point 1, 2 to 3
                dblX3 = V.dblMidPlane - dblDs - dblWs - V.Epulley / 2
                ''Point 1 to 3
                dblX4 = V.dblMidPlane - dblDs - dblWs - V.Epulley

                If intGroove = 0 Then

                    colRevolveDIN7867.Add(New LineCI)
                    Line = colRevolveDIN7867.Item(colRevolveDIN7867.Count)
                    Line.Xs = dblMidPlane
                    Line.Ys = 0
                    Line.Xe = dblMidPlane
                    Line.Ye = dblPulleyOD / 2

                    Line.Restraint(0) = EntitiesCI.Restraints.Vertical

                    Line.Orient(0) = EntitiesCI.DimensionOrient.Horizontal
                    Line.DimensionPartner(0) = 0
                    Line.DimensionName(0) = "VeeSide1"
                    Line.DimX(0) = Line.Ye / 2
                    Line.DimY(0) = Line.Xs * 2

                    colRevolveDIN7867.Add(New LineCI)
                    Line = colRevolveDIN7867.Item(colRevolveDIN7867.Count)

                    Line.Xs = dblMidPlane
                    Line.Ys = dblPulleyOD / 2
                    Line.Xe = dblX2
                    Line.Ye = dblPulleyOD / 2
                    Line.Restraint(0) = EntitiesCI.Restraints.Horizontal

                    Line.Orient(0) = EntitiesCI.DimensionOrient.Vertical
                    Line.DimensionPartner(0) = -1
                    Line.DimensionName(0) = "VeeOutsideDiameter"

                    Line.DimX(0) = Line.Ye * 6
                    Line.DimY(0) = Line.Xs / 2

                    Line.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line.DimensionName(1) = "VeeODLineLength"
                    Line.DimX(1) = Line.Xs * 2
                    Line.DimY(1) = Line.Ys * 1.5

                End If

                colRevolveDIN7867.Add(New LineCI)
                Line = colRevolveDIN7867.Item(colRevolveDIN7867.Count)
                Line.Xs = dblX2
                Line.Ys = dblPulleyOD / 2
                Line.Xe = dblX3
                Line.Ye = sngPitchDiameter_

                If intGroove = 0 Then
                    Line.Orient(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line.DimensionName(0) = "Vee1X"
                    Line.DimX(0) = Line.Ye * 2
                    Line.DimY(0) = (Line.Xe + Line.Xs) / 2

                    Line.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    Line.DimensionName(1) = "Vee1Y"
                    Line.DimX(1) = (Line.Ys + Line.Ye) / 2
                    Line.DimY(1) = Line.Xs * 4
                Else
                    Line.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Line.DimensionPartner(0) = 2

                    Line.Orient(1) = EntitiesCI.DimensionOrient.Parallel
                    Line.DimensionPartner(1) = 2
                End If

                colRevolveDIN7867.Add(New LineCI)
                Line = colRevolveDIN7867.Item(colRevolveDIN7867.Count)
                Line.Xs = dblX3
                Line.Ys = sngPitchDiameter_
                Line.Xe = dblX4
                Line.Ye = dblPulleyOD / 2

                If intGroove = 0 Then
                    Line.Orient(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line.DimensionName(0) = "Vee2X"
                    Line.DimX(0) = Line.Ye * 2
                    Line.DimY(0) = (Line.Xe + Line.Xs) / 2

                    Line.Orient(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    Line.DimensionName(1) = "Vee2Y"
                    Line.DimX(1) = (Line.Ys + Line.Ye) / 2
                    Line.DimY(1) = Line.Xs * 4
                Else
                    Line.Orient(0) = EntitiesCI.DimensionOrient.Equal
                    Line.DimensionPartner(0) = 2

                    Line.Orient(1) = EntitiesCI.DimensionOrient.Parallel
                    Line.DimensionPartner(1) = 2
                End If

            Next

            ''=====================================================
            colRevolveDIN7867.Add(New LineCI)
            Line = colRevolveDIN7867.Item(colRevolveDIN7867.Count)
            ' dblX4 still holds the last groove's end point.
            Line.Xs = dblX4
            Line.Ys = dblPulleyOD / 2
            Line.Xe = -dblMidPlane
            Line.Ye = dblPulleyOD / 2
            Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            Line.DimensionPartner(0) = 2 * intNumberOfGrooves + 1
            Line.Orient(1) = EntitiesCI.DimensionOrient.Equal
            Line.DimensionPartner(1) = 2 * intNumberOfGrooves + 1

            'The middle centerline on top
            ''=====================================================
            colRevolveDIN7867.Add(New LineCI)
            Line = colRevolveDIN7867.Item(colRevolveDIN7867.Count)
            Line.Xs = -dblMidPlane
            Line.Ys = dblPulleyOD / 2
            Line.Xe = -dblMidPlane
            Line.Ye = 0
            Line.Restraint(0) = EntitiesCI.Restraints.Vertical


            colRevolveDIN7867.Add(New LineCI)
            Line = colRevolveDIN7867.Item(colRevolveDIN7867.Count)
            Line.Xs = -dblMidPlane
            Line.Ys = 0
            Line.Xe = dblMidPlane
            Line.Ye = 0

            Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            Line.Restraint(1) = EntitiesCI.Restraints.Fixed

        End Get

        Set(ByVal Value As Microsoft.VisualBasic.Collection)
            m_colRevolveEntities = Value
        End Set
    End Property
End Class
