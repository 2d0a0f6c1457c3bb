''' <summary>
''' Models an ACME or Stub ACME screw and its mating nut. A few stored inputs (pitch, starts, pitch
''' diameter, lengths, nut blank diameter, standard, class and hand) feed read-only properties that
''' recompute thread depths, diameter limits, allowances and tolerances on every read, so changing
''' pitch or standard moves all of them at once. String properties format these values for a
''' property grid and parse edits back, and most setters are ignored while blnLocked is set. Shared
''' draw routines paint the nut and then the screw as revolved outlines with dashed helix lines for
''' each start. PartCADScrew and PartCADNut assemble CAD feature sets from freshly built profile,
''' helix, pattern and sketch collections.
''' </summary>
<System.ComponentModel.DefaultProperty("Gear_Standard"), [Serializable]>
Public Class ACMEScrewThreadSet
    Inherits Mating
    Public Enum TeethToPattern
        All
        First_10
        None
    End Enum
    Public Enum ClassACME
        Class_2G
        Class_3G
        Class_4G
        Class_5G
    End Enum
    Public Enum Standards
        ACME_Threads_B1_5_1977
        Stub_ACME_Threads_B1_5_1977
    End Enum
    Public Enum Pitches
        Diametral
        Modules
    End Enum
    Public Enum Direction
        Right_Hand
        Left_hand
    End Enum

    Private m_blnFlipBackLash() As Boolean = New Boolean(0) {}
    Private m_dblAddModCoef As Double = 0
    Public Annotation As New AnnotationACME
    ''' <summary>
    ''' Number of thread starts. The intStarts setter keeps it in 1 to 10, and it serves as the lead
    ''' multiplier, the helix count when drawing and the circular pattern count in the CAD features.
    ''' </summary>
    Private m_intStarts As Integer = 1
    ''' <summary>
    ''' Axial pitch. The default 0.1 gives 10 threads per inch, which still falls on the &lt;= 10
    ''' side of every allowance test, so the default set uses the 0.02 allowances.
    ''' </summary>
    Private m_dblPitch As Double = 0.1
    Private m_dblBacklash As Double = 0
    Private m_dblRPMInput As Double
    ''' <summary>
    ''' Basic pitch diameter, the base from which every major, minor and bore diameter property is
    ''' derived.
    ''' </summary>
    Private m_dblPitchDiameter As Double = 1
    Private m_dblNutLength As Double = 1
    Private m_dblNutBlankDiameter As Double = 1.5
    Private m_dblScrewLength As Double = 2
    ''' <summary>
    ''' Selects the addendum coefficient (0.25 plain, 0.15 stub). It also decides whether the
    ''' tolerance limits use the chosen class or a fixed Class 2G.
    ''' </summary>
    Private m_strACMEStandard As Standards = Standards.ACME_Threads_B1_5_1977
    Private m_Direction As Direction = Direction.Right_Hand
    Private m_sngX() As Single = New Single(0) {}
    Private m_sngY() As Single = New Single(0) {}
    Private m_sngZ() As Single = New Single(0) {}
    Private m_dblRPM() As Double = New Double(0) {}
    Private m_colAuxiliarySketch As Collection
    ''' <summary>
    ''' Tolerance class, read by dblAllowancePitchDia. The tolerance lookups in the limit properties
    ''' read it only for the plain standard.
    ''' </summary>
    Private m_enmClass As ClassACME = ClassACME.Class_2G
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
    ''' <summary>
    ''' Marked NonSerialized, so this field is left out when the otherwise Serializable set is
    ''' serialized.
    ''' </summary>
    <NonSerialized()> Private Planet_Mode As Options.PlanetMode = Options.PlanetMode.None


#Region " Acme Properties "
#Region " A Standard "
    ''' <summary>
    ''' Changing the standard swaps the addendum coefficient and so moves every derived depth and
    ''' diameter. The assignment is ignored while blnLocked is set.
    ''' </summary>
    <System.ComponentModel.Category("a Standard"),
    System.ComponentModel.Description("")>
    Public Property ACME_Standard As Standards
        Get
            Return m_strACMEStandard
        End Get
        Set(ByVal Value As Standards)
            If Not blnLocked Then
                m_strACMEStandard = Value
            End If
        End Set
    End Property
    <System.ComponentModel.Category("a Standard"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Coefficient_Addendum As String
        Get
            ' Shows dblAddendumCoef to five places: 0.25000 for plain ACME, 0.15000 for Stub ACME.
            Return Format(dblAddendumCoef, "0.00000")
        End Get
    End Property

    ''' <summary>
    ''' Classes 2G to 4G get a pitch diameter allowance and 5G gets none. For Stub ACME the limit
    ''' properties read Class 2G tolerances whatever is chosen here.
    ''' </summary>
    <System.ComponentModel.Category("a Standard"),
    System.ComponentModel.Description("Sets the ACME Class.")>
    Public Property ACME_Class As ClassACME
        Get
            Return m_enmClass
        End Get
        Set(ByVal Value As ClassACME)
            If Not blnLocked Then
                m_enmClass = Value
            End If
        End Set
    End Property

#End Region ' A Standard

#Region " E Screw Data "

    ''' <summary>
    ''' Read by blnCCW for drawing and by the hand code in PartCADScrew and PartCADNut.
    ''' </summary>
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("Sets the direction for the screw thread.")>
    Public Property Hand_Direction As Direction
        Get
            Return m_Direction
        End Get
        Set(value As Direction)
            If Not blnLocked Then
                m_Direction = value
            End If
        End Set
    End Property
    ' being used in parametrics
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("Pitch (Axial) for one complete rotation.")>
    Public Property Pitch As String
        Get
            ' Uses five fixed decimals with no unit suffix, unlike the length properties, which
            ' build their format from strDecimals and LengthUnits.
            Return Format(dblPitch, "0.00000")
        End Get
        Set(ByVal Value As String)
            Dim dbl As Double
            Dim blnOK As Boolean
            If Not blnLocked Then
                Try
                    ' Only a successful parse (blnOK true) replaces the pitch. An exception thrown
                    ' while parsing is shown in a message box and the old pitch stays. The new
                    ' pitch reaches every derived property on its next read.
                    Default1.ExtractSimpleValue(Value, dbl, 4, blnOK)
                    If blnOK Then
                        dblPitch = dbl
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End Set
    End Property

    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("Defines the number of starts or individual threads.")>
    Public Property Number_of_Starts As String
        Get
            ' Returns the Integer start count through implicit conversion to String.
            Return intStarts
        End Get
        Set(ByVal Value As String)
            Dim dbl As Double
            Dim blnOK As Boolean
            If Not blnLocked Then
                Default1.ExtractSimpleValue(Value, dbl, 4, blnOK)
                If blnOK Then
                    ' The raw text is compared with 20 through implicit numeric conversion. The
                    ' Double is then rounded to Integer and the intStarts setter clamps it to 1 to
                    ' 10. So 15 stores 10, 2.5 stores 2 under banker's rounding, and 25 is
                    ' ignored.
                    If Value < 20 Then
                        intStarts = dbl
                    End If
                End If
            End If
        End Set
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("")>
    Public Property Length_Screw As String
        Get
            Return Format(dblScrewLength, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim dbl As Double
            Dim blnOK As Boolean
            If Not blnLocked Then
                ' ExtractLinearValue reads the text against LengthUnits, and the screw length is
                ' replaced only when blnOK comes back true. The nut length and blank setters below
                ' follow the same pattern.
                Default1.ExtractLinearValue(Value, dbl, 4, LengthUnits, blnOK)
                If blnOK Then
                    dblScrewLength = dbl
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("Pitch Diameter is a theoretical diameter of the screw.")>
    Public Property Pitch_Diameter As String
        Get
            Return Format(dblPitchDiameter, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim dbl As Double
            Dim blnOK As Boolean
            If Not blnLocked Then
                Default1.ExtractLinearValue(Value, dbl, 4, LengthUnits, blnOK)
                If blnOK Then
                    dblPitchDiameter = dbl
                End If
            End If
        End Set
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("Defines the outside diameter of the screw.  Changing this value will change the pitch diameter.")>
    Public Property Screw_Outside_Diameter As String
        Get
            Return Format(dblScrewOD, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim dbl As Double
            Dim blnOK As Boolean
            If Not blnLocked Then
                Default1.ExtractLinearValue(Value, dbl, 4, LengthUnits, blnOK)
                If blnOK Then
                    ' The outside diameter is not stored; it is turned into a pitch diameter using
                    ' the current addendum. With pitch 0.2 on plain ACME, entering 1.1 stores 1.0.
                    ' Because the addendum depends on pitch and standard, changing either
                    ' afterwards changes the outside diameter shown.
                    dblPitchDiameter = dbl - dblAddendum * 2
                End If
            End If
        End Set
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Lead As String
        Get
            ' Lead is pitch times starts: pitch 0.2 with 2 starts gives 0.4.
            Return Format(dblPitch * intStarts, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Basic_Thread_Height As String
        Get
            ' Two addenda: 0.1 at pitch 0.2 for plain ACME, 0.06 for Stub ACME.
            Return Format(dblAddendum * 2, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Basic_Thread_Thickness As String
        Get
            ' Half a pitch, 0.1 at pitch 0.2, independent of standard and class.
            Return Format(dblPitch / 2, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("Displays the inside diameter of the nut.")>
    Public ReadOnly Property Nut_Inside_Diameter As String
        Get
            ' Nut bore is pitch diameter less two addenda, 0.9 for pitch diameter 1 and pitch 0.2
            ' on plain ACME.
            Return Format(dblNutBoreDiameter, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("Defines the length of the nut.")>
    Public Property Length_Nut As String
        Get
            Return Format(dblNutLength, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim dbl As Double
            Dim blnOK As Boolean
            If Not blnLocked Then
                Default1.ExtractLinearValue(Value, dbl, 4, LengthUnits, blnOK)
                If blnOK Then
                    dblNutLength = dbl
                End If
            End If
        End Set
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("Defines the outside diameter of the nut blank.")>
    Public Property Diameter_Nut_Blank As String
        Get
            Return Format(dblNutBlankDiameter, strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim dbl As Double
            Dim blnOK As Boolean
            If Not blnLocked Then
                Default1.ExtractLinearValue(value, dbl, 4, LengthUnits, blnOK)
                If blnOK Then
                    dblNutBlankDiameter = dbl
                End If
            End If
        End Set
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("Displays the pressure angle of the tooth.")>
    Public ReadOnly Property Angle_of_Thread As String
        Get
            ' Doubles the 14.5 degree flank angle from dblPressureAngle to show the 29 degree
            ' included thread angle.
            Return Format(dblPressureAngle * 2, strDecimals & "0.0" & Default1.Angle_Units)
        End Get
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Allowance_on_Pitch_Diameter As String
        Get
            ' Class-dependent allowance, for example 0.008 for Class 2G at pitch diameter 1.
            Return Format(dblAllowancePitchDia, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Allowance_on_Minor_Diameter As String
        Get
            Return Format(dblAllowanceMinorDia, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Allowance_on_Major_Diameter As String
        Get
            Return Format(dblAllowanceMajorDia, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("Addendum is the length of the thread from the pitch diameter to the major diameter.")>
    Public ReadOnly Property Addendum As String
        Get
            Return Format(dblAddendum, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("Dedendum is the length of the thread from the pitch diameter to the minor diameter.")>
    Public ReadOnly Property Dedendum As String
        Get
            Return Format(dblDedendum, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Category("e Screw Data"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Basic_Tooth_Height As String
        Get
            Return Format(dblWholeDepth, strDecimals & LengthUnits)
        End Get
    End Property
#End Region 'E data
#Region " F Ext Threads "

    <System.ComponentModel.Category("f External Threads"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Major_Diameter_Max_Ext As String
        Get
            Return Format(dblBasicMajorDiameterMax, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblBasicMajorDiameterMax() As Double 'F
        Get
            ' The maximum external major diameter is the basic major diameter dblD with nothing
            ' taken off.
            Return dblD
        End Get
    End Property
    <System.ComponentModel.Category("f External Threads"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Major_Diameter_Min_Ext As String
        Get
            Return Format(dblMajorDiameterMinExt, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblMajorDiameterMinExt() As Double 'G
        Get
            ' Takes 5 percent of pitch off the major diameter: pitch 0.2 gives 0.01, so 1.1
            ' becomes 1.09. When that step divided by Inch is under 0.005, a flat 0.005 is taken
            ' instead.
            Dim dblTemp = 0.05 * dblPitch
            If (dblTemp / Inch) < 0.005 Then Return dblBasicMajorDiameterMax - 0.005
            Return dblBasicMajorDiameterMax - dblTemp
        End Get
    End Property
    <System.ComponentModel.Category("f External Threads"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Pitch_Diameter_Max_Ext As String
        Get
            Return Format(dblPitchDiameterMaxExt, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblD() As Double
        Get
            ' Basic major diameter is the pitch diameter plus two addenda. That gives 1.1 for
            ' pitch diameter 1 and pitch 0.2 on plain ACME, and 1.06 on Stub ACME.
            Return dblPitchDiameter + 2.0 * dblAddendum
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblPitchDiameterMaxExt() As Double
        Get
            ' Basic pitch diameter dblE less the class allowance: 1.0 - 0.008 = 0.992 for Class 2G
            ' at pitch 0.2. If the result divided by Inch falls under 0.005, 0.005 is returned
            ' instead.
            Dim dblTemp As Double = dblE - dblAllowancePitchDia
            If dblTemp / Inch < 0.005 Then Return 0.005
            Return dblTemp
        End Get
    End Property
    <System.ComponentModel.Category("f External Threads"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Pitch_Diameter_Min_Ext As String
        Get
            ' return minimum tolerance
            Return Format(dblPitchDiameterMinExt, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblPitchDiameterMinExt() As Double
        Get
            ' Me(...) calls the default indexer dblTolerancePitchDia. Plain ACME subtracts the
            ' chosen class tolerance and Stub ACME the Class 2G one. Example: 0.992 - 0.006 =
            ' 0.986 for Class 2G at pitch diameter 1.
            If ACME_Standard() = Standards.ACME_Threads_B1_5_1977 Then
                Dim dblTemp = dblPitchDiameterMaxExt - Me(ACME_Class())
                Return dblTemp
            Else
                Dim dblTemp = dblPitchDiameterMaxExt - Me(ClassACME.Class_2G)
                Return dblTemp
            End If
        End Get
    End Property
    <System.ComponentModel.Category("f External Threads"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Minor_Diameter_Max_Ext As String
        Get
            Return Format(dblMinorDiameterMaxExt, strDecimals & LengthUnits)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblMinorDiameterMaxExt() As Double
        Get
            ' Starts from pitch diameter less one pitch and takes off the minor diameter
            ' allowance: 1 - 0.2 - 0.02 = 0.78 at pitch 0.2.
            Dim dblBase As Double = dblPitchDiameter - dblPitch
            If dblThreadsPerInch <= 10 Then
                Return dblBase - 0.02
            Else
                Return dblBase - 0.01
            End If
        End Get
    End Property
    <System.ComponentModel.Category("f External Threads"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Minor_Diameter_Min_Ext As String
        Get
            Return Format(dblMinorDiameterMinExt, strDecimals & LengthUnits)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblMinorDiameterMinExt() As Double
        Get
            If ACME_Standard() = Standards.ACME_Threads_B1_5_1977 Then
                Dim dblBase As Double
                ' Plain ACME takes off 1.5 tolerances and then the allowance step again. That
                ' gives 0.78 - 0.009 - 0.02 = 0.751 for Class 2G, pitch 0.2 and pitch diameter 1.
                dblBase = dblMinorDiameterMaxExt - 1.5 * Me(ACME_Class())
                If dblThreadsPerInch <= 10 Then
                    Return dblBase - 0.02
                Else
                    Return dblBase - 0.01
                End If
            Else
                Dim dblBase As Double
                ' Stub ACME takes off one Class 2G tolerance before the allowance step: 0.78 -
                ' 0.006 - 0.02 = 0.754 for the same sizes.
                dblBase = dblMinorDiameterMaxExt - Me(ClassACME.Class_2G)
                If dblThreadsPerInch <= 10 Then
                    Return dblBase - 0.02
                Else
                    Return dblBase - 0.01
                End If
            End If
        End Get
    End Property
#End Region 'F

#Region " F Int Threads "
    <System.ComponentModel.Category("f Internal Threads"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Major_Diameter_Min_Int As String
        Get
            Return Format(dblMajorDiameterMinInt, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblMajorDiameterMinInt() As Double
        Get
            ' Internal major minimum is the basic major diameter plus the allowance: 1.1 + 0.02 =
            ' 1.12 at 5 threads per inch.
            If dblThreadsPerInch <= 10 Then
                Return dblBasicMajorDiameterMax + 0.02
            Else
                Return dblBasicMajorDiameterMax + 0.01
            End If
        End Get
    End Property

    <System.ComponentModel.Category("f Internal Threads"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Major_Diameter_Max_Int As String
        Get
            Return Format(dblMajorDiameterMaxInt, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblMajorDiameterMaxInt() As Double
        Get
            ' Plain ACME adds the allowance step again, taking 1.12 to 1.14 at 5 per inch.
            ' Stub adds the 2G pitch diameter tolerance instead.
            If ACME_Standard() = Standards.ACME_Threads_B1_5_1977 Then
                If dblThreadsPerInch <= 10 Then
                    Return dblMajorDiameterMinInt + 0.02
                Else
                    Return dblMajorDiameterMinInt + 0.01
                End If
            Else
                ' For Stub ACME at pitch 0.2 and pitch diameter 1, the minimum is 1.06 + 0.02 =
                ' 1.08, so this returns 1.08 + 0.006 = 1.086.
                Return dblMajorDiameterMinInt + Me(ClassACME.Class_2G)
            End If
        End Get
    End Property
    <System.ComponentModel.Category("f Internal Threads"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Pitch_Diameter_Min_Int As String
        Get
            Return Format(dblE, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblE() As Double
        Get
            ' Major diameter less half a pitch. On plain ACME two addenda equal half a pitch, so
            ' this returns dblPitchDiameter itself (1.0 for the sizes above). On Stub ACME it is
            ' 1.06 - 0.1 = 0.96.
            Return dblBasicMajorDiameterMax - 0.5 * dblPitch
        End Get
    End Property
    <System.ComponentModel.Category("f Internal Threads"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Pitch_Diameter_Max_Int As String
        Get
            Return Format(dblPitchDiameterMaxInt, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblPitchDiameterMaxInt() As Double
        Get
            If ACME_Standard() = Standards.ACME_Threads_B1_5_1977 Then
                ' Adds the tolerance to dblE: 1.0 + 0.006 = 1.006 for Class 2G at pitch diameter
                ' 1. Stub ACME uses Class 2G here as well.
                Return dblE + Me(ACME_Class)
            Else
                Return dblE + Me(ClassACME.Class_2G)
            End If
        End Get
    End Property
    <System.ComponentModel.Category("f Internal Threads"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Minor_Diameter_Min_Int As String
        Get
            Return Format(dblK, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblK() As Double
        Get
            ' Pitch diameter less one pitch, 0.8 for pitch diameter 1 and pitch 0.2.
            Return dblPitchDiameter - dblPitch
        End Get
    End Property
    'minor diameter minimum = K

    <System.ComponentModel.Category("f Internal Threads"),
    System.ComponentModel.Description("")>
    Public ReadOnly Property Minor_Diameter_Max_Int As String
        Get
            Return Format(dblMinorDiameterMaxInt, strDecimals & LengthUnits)
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblMinorDiameterMaxInt() As Double 'H
        Get
            If ACME_Standard() = Standards.ACME_Threads_B1_5_1977 Then
                ' Plain ACME adds 5 percent of pitch, with a floor of 0.005 when that step divided
                ' by Inch is smaller: 0.8 + 0.01 = 0.81 at pitch 0.2. Stub ACME adds the 5 percent
                ' with no floor.
                Dim dblTemp = 0.05 * dblPitch
                If dblTemp / Inch < 0.005 Then Return dblK + 0.005
                Return dblK + dblTemp
            Else
                Dim dblTemp = 0.05 * dblPitch
                Return dblK + dblTemp
            End If
        End Get
    End Property


    Public Sub SwitchUnits(Value As ciUnits)
        If Not Value = Units Then Exit Sub
    End Sub
    <System.ComponentModel.Category("b Part Modeling"),
    System.ComponentModel.Description("The measurement units must be inches for ACME Screws.")>
    Public Overrides Property Units As ciUnits
        Get
            ' Reports inches, and the setter stores inches whatever value is passed, so the set
            ' cannot be switched to another unit.
            Return ciUnits.Inches
        End Get
        Set(value As ciUnits)
            m_intUnits = ciUnits.Inches
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property dblHelixAngle As Double
        Get

        End Get
        Set(value As Double)

        End Set
    End Property
#End Region 'F


    <System.ComponentModel.Browsable(False)>
    Public Property dblPitchDiameter() As Double
        Get
            Return m_dblPitchDiameter
        End Get
        Set(ByVal Value As Double)
            ' Ignored while blnLocked is set. Every derived diameter follows this value on its
            ' next read.
            If Not blnLocked Then
                m_dblPitchDiameter = Value
            End If
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property dblScrewOD() As Double
        Get
            ' Outside diameter is derived, not stored: 1 + 2 × 0.05 = 1.1 for pitch 0.2 on plain
            ' ACME. The setter writes through dblPitchDiameter, so it is also ignored while
            ' blnLocked is set.
            Return dblPitchDiameter + dblAddendum() * 2.0
        End Get
        Set(ByVal Value As Double)
            dblPitchDiameter = Value - dblAddendum() * 2.0
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblPressureAngle() As Double
        Get
            ' Flank angle in degrees, half of the 29 degree thread angle. It feeds the tooth
            ' profile geometry and Angle_of_Thread.
            Return 14.5
        End Get
    End Property
    '------------------------------------------------------
    ' Name:         dblAddendum
    ' Function:     Property
    ' Description:  Addendum distance - Property
    '------------------------------------------------------
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblAddendum() As Double
        Get
            ' Pitch times 0.25 for plain or 0.15 for stub: 0.05 or 0.03 at pitch 0.2.
            Return dblAddendumCoef * dblPitch
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblChamfer() As Double
        Get
            ' Half the addendum, 0.025 at pitch 0.2 on plain ACME. The revolve profiles use it for
            ' their chamfers, while the drawings use their own 0.03125 × Inch chamfer.
            Return dblAddendum * 0.5
            ' length of chamfer at O.D.
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblDedendum() As Double
        Get
            ' Addendum plus half the diametral allowance: 0.05 + 0.01 = 0.06 at pitch 0.2 on plain
            ' ACME.
            Return dblAddendum + dblAllowanceDiametral / 2
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblWholeDepth() As Double
        Get
            ' 0.05 + 0.06 = 0.11 for the same sizes.
            Return dblAddendum + dblDedendum
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblThreadsPerInch() As Double
        Get
            ' This evaluates as 1 / pitch, so pitch 0.2 gives 5 whatever the start count.
            ' Every 0.02 / 0.01 allowance choice keys on the 10 threshold here. A zero pitch
            ' gives an infinite Double, which falls into the 0.01 branches.
            Return 1 / dblPitch
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblAllowanceMinorDia() As Double
        Get
            If dblThreadsPerInch <= 10 Then
                Return 0.02
            Else
                Return 0.01
            End If
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblAllowanceMajorDia() As Double
        Get
            If dblThreadsPerInch <= 10 Then
                Return 0.02
            Else
                Return 0.01
            End If
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblAllowancePitchDia() As Double
        Get
            ' Classes 2G, 3G and 4G scale with the square root of pitch diameter (0.008, 0.006 and
            ' 0.004 at diameter 1). Class 5G falls to Case Else and gets 0.
            Select Case ACME_Class
                Case ClassACME.Class_2G
                    Return Math.Sqrt(dblPitchDiameter) * 0.008
                Case ClassACME.Class_3G
                    Return Math.Sqrt(dblPitchDiameter) * 0.006
                Case ClassACME.Class_4G
                    Return Math.Sqrt(dblPitchDiameter) * 0.004
                Case Else
                    Return 0.0
            End Select
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Default Public ReadOnly Property dblTolerancePitchDia(ByVal myACMEClass As ClassACME) As Double
        Get
            ' Default property, so Me(ClassACME.Class_3G) reads it. Tolerance grows with the
            ' square root of pitch diameter: at diameter 4, Class 2G gives 2 × 0.006 = 0.012.
            Select Case myACMEClass
                Case ClassACME.Class_2G
                    Return Math.Sqrt(dblPitchDiameter) * 0.006
                Case ClassACME.Class_3G
                    Return Math.Sqrt(dblPitchDiameter) * 0.0028
                Case ClassACME.Class_4G
                    Return Math.Sqrt(dblPitchDiameter) * 0.002
                Case ClassACME.Class_5G
                    Return Math.Sqrt(dblPitchDiameter) * 0.0016
                Case Else
                    Return 0.0
            End Select
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblAllowanceDiametral() As Double
        Get
            ' This diametral allowance is halved in dblDedendum, so it deepens each side by 0.01
            ' or 0.005.
            If dblThreadsPerInch <= 10 Then
                Return 0.02
            Else
                Return 0.01
            End If
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblMinorDiameter() As Double
        Get
            ' Pitch diameter less two dedenda, 1 - 0.12 = 0.88 at pitch 0.2. DrawNut uses it as
            ' the diameter of its first profile row.
            Return dblPitchDiameter - 2.0 * dblDedendum
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblHelicalFactor() As Double
        Get
            Return 1
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblLead() As Double
        Get
            ' The same value as the Lead string property, unformatted. It is passed as the helix
            ' lead when drawing.
            Return dblPitch * intStarts
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property dblPitch() As Double
        Get
            Return m_dblPitch
        End Get
        Set(ByVal value As Double)
            ' Assigns without a blnLocked check; the lock test for user edits sits in the string
            ' Pitch setter.
            m_dblPitch = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblAddendumCoef() As Double
        Get
            ' The getter sets its return value by assigning to its own name. Stub ACME yields 0.15
            ' and plain ACME 0.25.
            Select Case m_strACMEStandard
                Case Standards.ACME_Threads_B1_5_1977
                    dblAddendumCoef = 0.25
                Case Standards.Stub_ACME_Threads_B1_5_1977
                    dblAddendumCoef = 0.15
            End Select
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property dblScrewLength() As Double
        Get
            Return m_dblScrewLength
        End Get
        Set(ByVal Value As Double)
            ' Stored as given; the lock test sits in Length_Screw. The midplane, drawing and CAD
            ' code all use half of this length.
            m_dblScrewLength = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property dblNutLength() As Double
        Get
            Return m_dblNutLength
        End Get
        Set(ByVal Value As Double)
            ' The same holds for the nut: Length_Nut applies the lock, and half of this value
            ' places the nut faces.
            m_dblNutLength = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property dblNutBlankDiameter() As Double
        Get
            Return m_dblNutBlankDiameter
        End Get
        Set(ByVal Value As Double)
            m_dblNutBlankDiameter = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblNutBoreDiameter() As Double
        Get
            ' Pitch diameter less two addenda. It is the nut's inside diameter in the drawing and
            ' in the nut revolve profile.
            Return dblPitchDiameter - 2.0 * dblAddendum()
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblMidPlaneScrew() As Double
        Get
            Return dblScrewLength / 2
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblMidPlaneNut() As Double
        Get
            Return dblNutLength / 2
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property intStarts() As Integer
        Get
            Return m_intStarts
        End Get
        Set(ByVal Value As Integer)
            ' Clamps to 1 to 10, so 0 becomes 1 and 12 becomes 10. Lead, pattern increments and
            ' the 2π / starts steps therefore never divide by zero.
            If Value < 1 Then Value = 1
            If Value > 10 Then Value = 10
            m_intStarts = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Overloads ReadOnly Property intNumberOfTeeth() As Integer
        Get
            ' The screw's pattern count; PartCADScrew divides the full turn by this value.
            Return intStarts
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property blnCCW() As Boolean
        Get
            ' Right hand maps to True. DrawScrew and DrawNut pass this as the helix direction.
            If m_Direction = Direction.Right_Hand Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property colAuxiliarySketchScrew() As Collection
        Get
            Dim colAC As New Collection
            Dim cicCircle As New CircleCI
            ' Builds a new Collection on every read, holding one construction circle of pitch
            ' diameter at the origin. Slot 0 holds a diameter dimension named PitchDiameter, and
            ' slot 1 a concentric relation whose partner is 0. The entry is configured after being
            ' read back by Count, the 1-based index of the item just added.
            colAC.Add(New CircleCI, Nothing, Nothing, Nothing)
            cicCircle = colAC(colAC.Count)
            cicCircle.Xc = 0
            cicCircle.Yc = 0
            cicCircle.Zc = 0
            cicCircle.Diameter = dblPitchDiameter
            cicCircle.DimensionName(0) = "PitchDiameter"
            cicCircle(0) = EntitiesCI.DimensionOrient.Diameter
            cicCircle.DimX(0) = dblPitchDiameter
            cicCircle.DimY(0) = dblPitchDiameter
            cicCircle.Construction = True
            cicCircle(1) = EntitiesCI.DimensionOrient.Concentric
            cicCircle.DimensionPartner(1) = 0
            Return colAC
        End Get
        Set(ByVal Value As Collection)
            m_colAuxiliarySketch = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property colAuxiliarySketchNut() As Collection
        Get
            Dim colAC As New Collection
            Dim cicCircle As New CircleCI
            Dim dblInch As Single = Inch
            ' Builds the same single construction circle as the screw's auxiliary sketch;
            ' PartCADNut also places it on the Front plane.
            colAC.Add(New CircleCI, Nothing, Nothing, Nothing)
            cicCircle = colAC(colAC.Count)
            cicCircle.Xc = 0
            cicCircle.Yc = 0
            cicCircle.Zc = 0
            cicCircle.Diameter = dblPitchDiameter
            cicCircle.DimensionName(0) = "PitchDiameter"
            cicCircle(0) = EntitiesCI.DimensionOrient.Diameter
            cicCircle.DimX(0) = dblPitchDiameter
            cicCircle.DimY(0) = dblPitchDiameter
            cicCircle.Construction = True
            cicCircle(1) = EntitiesCI.DimensionOrient.Concentric
            cicCircle.DimensionPartner(1) = 0
            Return colAC
        End Get
        Set(value As Collection)
            m_colAuxiliarySketch = value
        End Set
    End Property
    Public Sub New(ByVal Name As String)
        strName = Name
        ' Assigning Units runs the override setter, which stores inches.
        Units = ciUnits.Inches
    End Sub
#End Region 'Properties
#Region " Draw Acme Routines "

    Shared Sub DrawACMESet(Acme As ACMEScrewThreadSet, myAP As AssyPosition, G As Graphics, myPen As Pen, sngEW As Single, sngNS As Single, Rotation As Single, Scale As Single)
        ' The nut is drawn first, so the screw's outlines and helix lines are painted over it.
        DrawNut(Acme, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        DrawScrew(Acme, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
    End Sub

    Shared Sub DrawScrew(ACME As ACMEScrewThreadSet, myAP As AssyPosition, G As Graphics, myPen As Pen, sngEW As Single, sngNS As Single, Rotation As Single, Scale As Single)
        ' Outline pen in the caller's colour at alpha 120, with width 1 / G.DpiX. It is disposed
        ' at the end of the method.
        Dim pnCylinder As New Pen(Color.FromArgb(120, myPen.Color), 1 / G.DpiX)
        Dim I As Short
        Dim sngPitch As Single
        Dim sngStarting As Single
        Dim dblEndCircles(4, 1) As Double

        Dim dblInch As Single = ACME.Inch
        ' Fixed drawing chamfer of 1/32 scaled by Inch, separate from the dblChamfer used in the
        ' CAD profile.
        Dim dblChamferScrew As Double = 0.03125 * dblInch
        ' Array defining the ACME screw profile
        dblEndCircles(0, 0) = 0
        ' Rows hold (axial position, diameter) from the right face inward. Row 1 is the face at
        ' full diameter, row 2 the face edge at OD less two chamfers, row 3 where the chamfer
        ' meets the cylinder, and row 4 the midplane. With length 2, OD 1.1 and chamfer c: (1,
        ' 1.1), (1, 1.1 - 2c), (1 - c, 1.1), (0, 1.1). The loops do not read row 0.
        dblEndCircles(0, 1) = 0
        dblEndCircles(1, 0) = ACME.dblScrewLength / 2
        dblEndCircles(1, 1) = ACME.dblScrewOD
        dblEndCircles(2, 0) = ACME.dblScrewLength / 2
        dblEndCircles(2, 1) = ACME.dblScrewOD - dblChamferScrew * 2
        dblEndCircles(3, 0) = ACME.dblScrewLength / 2 - dblChamferScrew
        dblEndCircles(3, 1) = ACME.dblScrewOD
        dblEndCircles(4, 0) = 0
        dblEndCircles(4, 1) = ACME.dblScrewOD

        ' Draws the end face at +L/2 up to the chamfered diameter. The mirrored call below draws
        ' the face at -L/2 with the opposite flag.
        DrawRoutines.DrawRingFace3dRev2(G, pnCylinder, 0, ACME.dblScrewOD - dblChamferScrew * 2, 0, 0, ACME.dblScrewLength / 2,
               ACME.dblScrewLength / 2, False, 0, 0,
               myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale, 0.25, False, Default1.objOptions.Shaded_Display_Near_Side.GetHashCode)

        ' Circle where the chamfer meets the cylinder, at z + L/2 - c. The next pair of calls
        ' repeats both for the far end.
        DrawRoutines.DrawCircle3d(G, pnCylinder, dblEndCircles(3, 1), myAP.dblX, -myAP.dblY, myAP.dblZ + ACME.dblScrewLength / 2 - dblChamferScrew, 0, sngEW, sngNS, 60, Scale / ACME.Inch, 0.25, False, 0)

        DrawRoutines.DrawRingFace3dRev2(G, pnCylinder, 0, ACME.dblScrewOD - dblChamferScrew * 2, 0, 0, -ACME.dblScrewLength / 2,
               -ACME.dblScrewLength / 2, True, 0, 0,
               myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale, 0.25, False, Default1.objOptions.Shaded_Display_Near_Side.GetHashCode)

        DrawRoutines.DrawCircle3d(G, pnCylinder, dblEndCircles(3, 1), myAP.dblX, -myAP.dblY, myAP.dblZ - ACME.dblScrewLength / 2 + dblChamferScrew, 0, sngEW, sngNS, 60, Scale / ACME.Inch, 0.25, False, 0)

        For I = 1 To 3 ' Draw updates
            ' Rows sharing an axial position are skipped. Pair (1,2) both sit at L/2, so only the
            ' chamfer cone (2,3) and the cylinder (3,4) get edges on this side.
            If Not dblEndCircles(I, 0) = dblEndCircles(I + 1, 0) Then
                DrawRoutines.DrawEdgesBetween2Circles(G, pnCylinder, "Z"c, dblEndCircles(I, 1), myAP.dblX, -myAP.dblY, myAP.dblZ + dblEndCircles(I + 1, 0), dblEndCircles(I + 1, 1), myAP.dblX,
                    -myAP.dblY, myAP.dblZ + dblEndCircles(I, 0), 0, sngEW, sngNS, Scale / ACME.Inch)  ' right side
            End If
        Next
        ' Bottom
        For I = 4 To 2 Step -1 ' Draw updates
            ' Mirror of the loop above at negative z: pairs (4,3) and (3,2) are drawn and (2,1) is
            ' skipped.
            If Not dblEndCircles(I, 0) = dblEndCircles(I - 1, 0) Then
                DrawRoutines.DrawEdgesBetween2Circles(G, pnCylinder, "Z"c, dblEndCircles(I, 1), myAP.dblX, -myAP.dblY, myAP.dblZ - dblEndCircles(I - 1, 0), dblEndCircles(I - 1, 1), myAP.dblX,
                    -myAP.dblY, myAP.dblZ - dblEndCircles(I, 0), 0, sngEW, sngNS, Scale / ACME.Inch)  ' right side
            End If
        Next

        ' Helix lines are skipped while blnMouseDownSmoothing is set, leaving only the outlines.
        If Not Default1.blnMouseDownSmoothing Then
            Dim pnHelix As New Pen(Color.FromArgb(Default1.objOptions.Color_Pitch_Line_Intensity.GetHashCode,
                Default1.objOptions.Color_Pitch_Line), 1 / G.DpiX)

            Dim pat() As Single = {2.0F, 2.0F, 15.0F, 2.0F, 2.0F, 2.0F}
            pnHelix.DashPattern = pat
            ' Turns over half the screw for each start: length 2, pitch 0.2 and 1 start give 5.
            ' The screw calls below pass a fifth of that.
            Dim dblPitch As Single = ACME.dblScrewLength / 2 / ACME.dblPitch / ACME.intStarts
            ' Start angle offset: odd start counts use 4.712389 (three quarters of a turn), 4 and
            ' 8 starts use π / starts, and other even counts use 0.
            If Formulas.IsEven(ACME.intStarts) Then
                If ACME.intStarts = 4 Or ACME.intStarts = 8 Then
                    sngStarting = Math.PI / ACME.intStarts
                Else
                    sngStarting = 0
                End If
            Else
                sngStarting = 4.712389
            End If
            ' Steps a full turn over the starts. The upper bound stops one step short of 2π with
            ' 0.001 slack, so Single rounding still gives one helix per start. For example, 3
            ' starts draw at 0, 2.094 and 4.189 radians.
            Dim dblStep = 6.283185307179586 / ACME.intStarts
            For sngPitch = 0 To 6.283185307179586 - dblStep + 0.001 Step dblStep
                ' For each start, one helix runs from 0.4 of the screw length on one side with
                ' direction 1, and one from the opposite side with direction -1. Both lie on the
                ' pitch diameter and use the set's lead and hand.
                DrawRoutines.DrawHelixByPitchAndRevolutions(G, pnHelix, ACME.dblPitchDiameter, 0, -myAP.dblZ + 0.4 * ACME.dblScrewLength, ACME.dblLead, dblPitch * 0.2, sngPitch + sngStarting, 1, ACME.blnCCW,
                    myAP.dblX, -myAP.dblY, 0, -myAP.sngMateCompensateAngle,
                    sngEW, sngNS, Rotation / DegToRad, 12, Scale / ACME.Inch, 0.25)

                DrawRoutines.DrawHelixByPitchAndRevolutions(G, pnHelix, ACME.dblPitchDiameter, 0, -myAP.dblZ - 0.4 * ACME.dblScrewLength, ACME.dblLead, dblPitch * 0.2, sngPitch + sngStarting, -1, ACME.blnCCW,
                    myAP.dblX, -myAP.dblY, 0, -myAP.sngMateCompensateAngle,
                    sngEW, sngNS, Rotation / DegToRad, 20, Scale / ACME.Inch, 0.25)
            Next
            pnHelix.Dispose()
        End If
        pnCylinder.Dispose()
    End Sub
    Shared Sub DrawNut(ACME As ACMEScrewThreadSet, myAP As AssyPosition, G As Graphics, myPen As Pen, sngEW As Single, sngNS As Single, Rotation As Single, Scale As Single)
        Dim pnCylinder As New Pen(Color.FromArgb(120, myPen.Color), 1 / G.DpiX)
        Dim I As Short
        Dim sngPitch As Single
        Dim sngStarting As Single
        Dim dblEndCircles(4, 1) As Double

        Dim dblInch As Single = ACME.Inch
        Dim dblChamferScrew As Double = 0.03125 * dblInch
        ' Array defining the nut profile
        dblEndCircles(0, 0) = 0
        ' Nut rows: row 0 is the midplane on the minor diameter, row 1 the face at the bore, row 2
        ' the face edge at blank less two chamfers, row 3 the chamfer end and row 4 the midplane
        ' at the blank. With nut length 1, bore 0.9 and blank 1.5 they are (0, 0.88), (0.5, 0.9),
        ' (0.5, 1.5 - 2c), (0.5 - c, 1.5) and (0, 1.5).
        dblEndCircles(0, 1) = ACME.dblMinorDiameter
        dblEndCircles(1, 0) = ACME.dblNutLength / 2
        dblEndCircles(1, 1) = ACME.dblNutBoreDiameter
        dblEndCircles(2, 0) = ACME.dblNutLength / 2
        dblEndCircles(2, 1) = ACME.dblNutBlankDiameter - dblChamferScrew * 2
        dblEndCircles(3, 0) = ACME.dblNutLength / 2 - dblChamferScrew
        dblEndCircles(3, 1) = ACME.dblNutBlankDiameter
        dblEndCircles(4, 0) = 0
        dblEndCircles(4, 1) = ACME.dblNutBlankDiameter

        ' Annular end face from the bore plus two chamfers out to the blank less two chamfers.
        DrawRoutines.DrawRingFace3dRev2(G, pnCylinder, ACME.dblNutBoreDiameter + dblChamferScrew * 2, ACME.dblNutBlankDiameter - dblChamferScrew * 2, 0, 0, ACME.dblNutLength / 2,
               ACME.dblNutLength / 2, False, 0, 0,
               myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale, 0.25, False, Default1.objOptions.Shaded_Display_Near_Side.GetHashCode)

        DrawRoutines.DrawCircle3d(G, pnCylinder, dblEndCircles(3, 1), myAP.dblX, -myAP.dblY, myAP.dblZ + ACME.dblNutLength / 2 - dblChamferScrew, 0, sngEW, sngNS, 60, Scale / ACME.Inch, 0.25, False, 0)

        DrawRoutines.DrawRingFace3dRev2(G, pnCylinder, ACME.dblNutBoreDiameter + dblChamferScrew * 2, ACME.dblNutBlankDiameter - dblChamferScrew * 2, 0, 0, -ACME.dblNutLength / 2,
               -ACME.dblNutLength / 2, True, 0, 0,
               myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale, 0.25, False, Default1.objOptions.Shaded_Display_Near_Side.GetHashCode)

        DrawRoutines.DrawCircle3d(G, pnCylinder, dblEndCircles(3, 1), myAP.dblX, -myAP.dblY, myAP.dblZ - ACME.dblNutLength / 2 + dblChamferScrew, 0, sngEW, sngNS, 60, Scale / ACME.Inch, 0.25, False, 0)

        For I = 0 To 3 ' Draw updates
            ' This loop starts at row 0, unlike DrawScrew, so pair (0,1) also draws edges from the
            ' minor diameter at the midplane to the bore at the face. Pair (1,2) shares a position
            ' and is skipped.
            If Not dblEndCircles(I, 0) = dblEndCircles(I + 1, 0) Then
                DrawRoutines.DrawEdgesBetween2Circles(G, pnCylinder, "Z"c, dblEndCircles(I, 1), myAP.dblX, -myAP.dblY, myAP.dblZ + dblEndCircles(I + 1, 0), dblEndCircles(I + 1, 1), myAP.dblX,
                    -myAP.dblY, myAP.dblZ + dblEndCircles(I, 0), 0, sngEW, sngNS, Scale / ACME.Inch)  ' right side
            End If
        Next
        ' Bottom
        For I = 4 To 1 Step -1 ' Draw updates
            ' Mirror of the loop above at negative z, ending with pair (1,0).
            If Not dblEndCircles(I, 0) = dblEndCircles(I - 1, 0) Then
                DrawRoutines.DrawEdgesBetween2Circles(G, pnCylinder, "Z"c, dblEndCircles(I, 1), myAP.dblX, -myAP.dblY, myAP.dblZ - dblEndCircles(I - 1, 0), dblEndCircles(I - 1, 1), myAP.dblX,
                    -myAP.dblY, myAP.dblZ - dblEndCircles(I, 0), 0, sngEW, sngNS, Scale / ACME.Inch)  ' right side
            End If
        Next

        ' draw the bore of the nut
        With ACME
            ' Plain bore at the nut bore diameter from -L/2 to +L/2, using the 1/32 chamfer.
            DrawRoutines.DrawBoreRev2(G, pnCylinder, "X"c, .dblNutBoreDiameter, dblChamferScrew, (-ACME.dblNutLength / 2),
                (ACME.dblNutLength / 2), HubBore.BoreKeyway.Bore_only, 0, 0, myAP.sngMateCompensateAngle, 0, 0, 0, 0, 0,
                myAP.dblX, -myAP.dblY, myAP.dblZ, myAP.dblBevelShaftAngle, myAP.sngMateCompensateAngle, sngEW, sngNS, Scale)
        End With

        If Not Default1.blnMouseDownSmoothing Then
            Dim pnHelix As New Pen(Color.FromArgb(Default1.objOptions.Color_Pitch_Line_Intensity.GetHashCode,
                Default1.objOptions.Color_Pitch_Line), 1 / G.DpiX)

            Dim pat() As Single = {2.0F, 2.0F, 15.0F, 2.0F, 2.0F, 2.0F}
            pnHelix.DashPattern = pat
            ' Turns over half the nut for each start. Unlike the screw, the full value goes to
            ' both helix calls.
            Dim dblPitch As Single = ACME.dblNutLength / 2 / ACME.dblPitch / ACME.intStarts
            If Formulas.IsEven(ACME.intStarts) Then
                If ACME.intStarts = 4 Or ACME.intStarts = 8 Then
                    sngStarting = Math.PI / ACME.intStarts
                Else
                    sngStarting = 0
                End If
            Else
                sngStarting = 4.712389
            End If

            Dim dblStep = 6.283185307179586 / ACME.intStarts
            For sngPitch = 0 To 6.283185307179586 - dblStep + 0.001 Step dblStep
                ' Both helices of each start begin at the nut's own z position and run in opposite
                ' directions.
                DrawRoutines.DrawHelixByPitchAndRevolutions(G, pnHelix, ACME.dblPitchDiameter, 0, -myAP.dblZ, ACME.dblLead, dblPitch, sngPitch + sngStarting, 1, ACME.blnCCW,
                    myAP.dblX, -myAP.dblY, 0, -myAP.sngMateCompensateAngle,
                    sngEW, sngNS, Rotation / DegToRad, 20, Scale / ACME.Inch, 0.25)

                DrawRoutines.DrawHelixByPitchAndRevolutions(G, pnHelix, ACME.dblPitchDiameter, 0, -myAP.dblZ, ACME.dblLead, dblPitch, sngPitch + sngStarting, -1, ACME.blnCCW,
                    myAP.dblX, -myAP.dblY, 0, -myAP.sngMateCompensateAngle,
                    sngEW, sngNS, Rotation / DegToRad, 20, Scale / ACME.Inch, 0.25)
            Next
            pnHelix.Dispose()
        End If
        pnCylinder.Dispose()
    End Sub
#End Region
#Region " MODELING  "
    'ACME HELIX(GEAR) = STARTS / PITCH     (helical factor is 1)
#Region " partmodeling  ACME"
    ''' <summary>
    ''' Builds the screw part as a 360 degree revolve of colScrewRevolve, plus a helix-swept cut of
    ''' colScrewToothEntities. It adds a circular pattern of that cut and an auxiliary sketch, and
    ''' each read builds new objects.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property PartCADScrew() As PartFeaturesALL
        Get
            Dim intRotation As Single = 360
            Dim o As New PartFeaturesALL
            o.Units = Inch
            o.PartName = strName & ".Gear"

            ' Construction line on revolve
            Dim objLine As New LineCI
            objLine.Xs = 0
            objLine.Ys = 0
            objLine.Xe = 1
            objLine.Ye = 0
            objLine.Construction = True
            objLine.Restraint(0) = EntitiesCI.Restraints.Fixed
            ' The fixed construction line from (0,0) to (1,0) is the revolve axis, along the X
            ' direction in which the revolve profile is laid out.
            o.SketchRevolveBase.Axis = objLine

            o.SketchRevolveBase.Name = strName

            o.SketchRevolveBase.Degrees = intRotation
            o.SketchRevolveBase.IsCut = False
            o.SketchRevolveBase.SketchCI.Entities = colScrewRevolve

            'helixcoding
            o.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            o.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName

            With o.WormHelix  ' simply worm helix
                .StartPlane = PartFeaturesALL.PlanesCI.Front
                .dblHelixDiameter = dblPitchDiameter
                Dim shtOffset As Short
                ' Plane offset is a whole number of pitches just past half the screw: length 2 and
                ' pitch 0.2 give 1 / 0.2 + 1 = 6, so 1.2. Assigning to Short rounds a fractional
                ' count to the nearest whole number, with banker's rounding on .5.
                shtOffset = dblScrewLength / 2 / dblPitch + 1

                .dblPlaneOffset = shtOffset * dblPitch
                .HelixPlane = PartFeaturesALL.PlanesCI.WormHelixPlane
                .HelixName = "GearHelix" & strName
                ' Worm lead is pitch times starts, the same as dblLead.
                .dblWormLead = dblPitch * intStarts
                'hand code
                If Hand_Direction() = Direction.Right_Hand Then
                    ' Both hands set Reversed and FlipPlaneDirection alike; only Clockwise
                    ' differs, True for right hand.
                    .Reversed = True
                    .FlipPlaneDirection = False
                    .Clockwise = True
                Else
                    .Reversed = True
                    .FlipPlaneDirection = False
                    .Clockwise = False
                End If

                .SketchName = "SketchHelix" & strName
                .intWormThreads = intStarts
                .CutName = "ToothCut" & strName
                .IsCut = True

                ' The tooth profile computes its axial offset with the same formula as shtOffset,
                ' so it sits at the helix plane distance.
                .SketchCI.Entities = colScrewToothEntities

                .SketchCI.SketchName = "SketchTooth" & strName

                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Top   ' works fine with a top plane relief

                .ToothPlaneName = "ToothPlane" & strName
                .HelixPlaneName = "HelixPlane" & strName
            End With

            o.SketchExtrudeTooth.Name = "ToothExtrudeCut"

            o.Pattern.Name = "Pattern" & strName
            o.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            ' 2π divided by intNumberOfTeeth, which equals intStarts. With 2 starts the copies are
            ' π apart at the pitch radius.
            o.Pattern.RepeatIncrement = 6.283185307179586# / intNumberOfTeeth
            o.Pattern.dblPatternRadius = dblPitchDiameter / 2
            o.Pattern.PatternType = EntitiesCI.PatternType.Circular
            o.Pattern.TeethToPattern = intStarts

            ' Auxiliary construction circle on the Front plane with both depths 0.
            o.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketchScrew
            o.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
            o.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            o.AuxiliarySketch.Depth1 = 0
            o.AuxiliarySketch.Depth2 = 0

            Return o
        End Get
    End Property
    ''' <summary>
    ''' Builds the nut part the same way as PartCADScrew, but from colNutRevolve and
    ''' colNutToothEntities. It names the part .Worm, also sets HelicalGearTooth.HelixPlaneName, and
    ''' names its pattern PatternThread.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property PartCADNut() As PartFeaturesALL
        Get
            Dim intRotation As Single = 360
            Dim o As New PartFeaturesALL
            o.Units = Inch
            o.PartName = strName & ".Worm"

            ' Construction line on revolve
            Dim objLine As New LineCI
            objLine.Xs = 0
            objLine.Ys = 0
            objLine.Xe = 1
            objLine.Ye = 0
            objLine.Construction = True
            objLine.Restraint(0) = EntitiesCI.Restraints.Fixed
            o.SketchRevolveBase.Axis = objLine

            o.SketchRevolveBase.Name = strName

            o.SketchRevolveBase.Degrees = intRotation
            o.SketchRevolveBase.IsCut = False
            ' colNutRevolve spans bore to blank radius, so the revolved body is hollow.
            o.SketchRevolveBase.SketchCI.Entities = colNutRevolve

            'helixcoding
            o.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            o.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName

            o.HelicalGearTooth.HelixPlaneName = "HelixPlane" & strName
            With o.WormHelix  ' simply worm helix
                .StartPlane = PartFeaturesALL.PlanesCI.Front
                .dblHelixDiameter = dblPitchDiameter
                Dim shtOffset As Short
                ' Same whole-pitch offset rule as the screw, using half the nut length.
                shtOffset = dblNutLength / 2 / dblPitch + 1

                .dblPlaneOffset = shtOffset * dblPitch
                .HelixPlane = PartFeaturesALL.PlanesCI.WormHelixPlane
                .HelixName = "GearHelix" & strName
                .dblWormLead = dblPitch * intStarts
                'hand code
                If Hand_Direction() = Direction.Right_Hand Then
                    .Reversed = True
                    .FlipPlaneDirection = False
                    .Clockwise = True
                Else
                    .Reversed = True
                    .FlipPlaneDirection = False
                    .Clockwise = False
                End If

                .SketchName = "SketchHelix" & strName
                .intWormThreads = intStarts
                .CutName = "ToothCut" & strName
                .IsCut = True

                .SketchCI.Entities = colNutToothEntities

                .SketchCI.SketchName = "SketchTooth" & strName

                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Top   ' works fine with a top plane relief

                .ToothPlaneName = "ToothPlane" & strName
                .HelixPlaneName = "HelixPlane" & strName
            End With

            o.SketchExtrudeTooth.Name = "ToothExtrudeCut"

            o.Pattern.Name = "PatternThread" & strName
            o.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            ' Uses intStarts directly. intNumberOfTeeth returns the same value, so both parts
            ' pattern alike.
            o.Pattern.RepeatIncrement = 6.283185307179586# / intStarts
            o.Pattern.dblPatternRadius = dblPitchDiameter / 2
            o.Pattern.PatternType = EntitiesCI.PatternType.Circular
            o.Pattern.TeethToPattern = intStarts

            o.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketchNut
            o.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
            o.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            o.AuxiliarySketch.Depth1 = 0
            o.AuxiliarySketch.Depth2 = 0

            Return o
        End Get
    End Property
#End Region ' part modeling for ACME
#Region " PART Nut Tooth Entities RACK CUTTER "
    ''' <summary>
    ''' Builds the nut's closed tooth-cut profile: a trapezoid with its wide side at radius PD/2 -
    ''' 1.25 addenda and its narrow side at the root radius. Both root corners are rounded by arcs.
    ''' Six entities come back chained end to start: line, arc, line along the root, arc, line and
    ''' closing line.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property colNutToothEntities() As Collection
        Get
            Dim cilnLine As New LineCI
            Dim cilnArc As New ArcByCSECI
            Dim colToothEntities As New Collection
            Dim dblToothX(3) As Double
            Dim dblToothY(3) As Double
            Dim dblCutAngle As Double
            Dim dblCutDepth As Double
            Dim dblFactor As Double
            Dim dblPointsX(6) As Double
            Dim dblPointsY(6) As Double
            ' The nut root lies outside the pitch circle at PD/2 + dedendum, 0.56 for pitch
            ' diameter 1 and pitch 0.2 on plain ACME.
            Dim dblRootRadius As Double = dblPitchDiameter / 2 + dblDedendum
            Dim dblTanPressure As Double = Math.Tan(dblPressureAngle * DegToRad)
            ' Half widths are a quarter pitch shifted along the 14.5 degree flank, with tan 14.5°
            ' ≈ 0.2586. With pitch 0.2, addendum 0.05 and dedendum 0.06, the root half width is
            ' 0.05 - 0.0155 = 0.0345 and the crest half width 0.05 + 0.0162 = 0.0662.
            Dim dblRootHalfWidth As Double = dblPitch / 4 - dblDedendum * dblTanPressure
            Dim dblCrestHalfWidth As Double = dblPitch / 4 + dblAddendum * dblTanPressure * 1.25
            Dim shtPitchCount As Short = dblNutLength / 2 / dblPitch + 1
            ' Uses the same Short rounding as the helix plane offset in PartCADNut, so the profile
            ' lies on that plane.
            Dim dblAxialOffset As Double = shtPitchCount * dblPitch

            ' Define the crest and root corners of the thread
            dblToothX(0) = dblPitchDiameter / 2 - dblAddendum * 1.25
            ' Corners 0 and 1 form the wide side at the crest radius, and 2 and 3 the narrow side
            ' at the root radius. Y values are axial until the swap below.
            dblToothX(1) = dblToothX(0)
            dblToothX(2) = dblRootRadius
            dblToothX(3) = dblToothX(2)
            dblToothY(0) = dblCrestHalfWidth + dblAxialOffset
            dblToothY(1) = -dblCrestHalfWidth + dblAxialOffset
            dblToothY(2) = -dblRootHalfWidth + dblAxialOffset
            dblToothY(3) = dblRootHalfWidth + dblAxialOffset

            ' Half of the 75.5 degree complement of the flank angle, 37.75 degrees, used to place
            ' the fillet centres.
            dblCutAngle = (90 - dblPressureAngle) / 2 * DegToRad
            ' Reduce the root fillets until they no longer overlap
            For dblFactor = 1 To 0.1 Step -0.1
                ' Fillet depth starts at a quarter addendum (0.0125 at addendum 0.05) and shrinks
                ' by tenths until the two root-side arc ends no longer meet.
                dblCutDepth = dblAddendum * dblFactor * 0.25
                ' Point 1 is the arc centre. It is moved from root corner 2 axially by tan(37.75°)
                ' × depth (about 0.0097) and radially inward by the depth. Point 2 is the arc's
                ' end on the flank and point 3 its end on the root line.
                dblPointsY(1) = dblToothY(2) + Math.Tan(dblCutAngle) * dblCutDepth
                dblPointsY(2) = dblPointsY(1) - Math.Cos(dblPressureAngle * DegToRad) * dblCutDepth
                dblPointsY(3) = dblPointsY(1)
                dblPointsX(1) = dblToothX(2) - dblCutDepth
                dblPointsX(2) = dblPointsX(1) + Math.Sin(dblPressureAngle * DegToRad) * dblCutDepth
                dblPointsX(3) = dblToothX(2)
                dblPointsY(4) = dblToothY(3) - Math.Tan(dblCutAngle) * dblCutDepth
                dblPointsY(6) = dblPointsY(4) + Math.Cos(dblPressureAngle * DegToRad) * dblCutDepth
                dblPointsY(5) = dblPointsY(4)
                dblPointsX(4) = dblToothX(3) - dblCutDepth
                dblPointsX(6) = dblPointsX(4) + Math.Sin(dblPressureAngle * DegToRad) * dblCutDepth
                dblPointsX(5) = dblToothX(3)
                ' The end of the first fillet must lie below the start of the second along the
                ' root. At the sizes above, Y(3) is offset - 0.0248 and Y(4) is offset + 0.0248,
                ' so the first pass with factor 1 is kept. If no pass meets the test, the last
                ' pass's points are used.
                If dblPointsY(3) < dblPointsY(4) Then
                    Exit For
                End If
            Next

            ' Swap the coordinates for the sketch plane
            For dblFactor = 0 To 3
                Formulas.SwapDbl(dblToothX(dblFactor), dblToothY(dblFactor))
            Next
            For dblFactor = 1 To 6
                Formulas.SwapDbl(dblPointsX(dblFactor), dblPointsY(dblFactor))
            Next

            ' Starts at crest corner 1 and goes to flank point 2, so the final closing line ends
            ' back at corner 1 and the loop is closed. Y values are negated on output.
            colToothEntities.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colToothEntities.Item(colToothEntities.Count)
            cilnLine.Xs = dblToothX(1)
            cilnLine.Ys = -dblToothY(1)
            cilnLine.Xe = dblPointsX(2)
            cilnLine.Ye = -dblPointsY(2)

            colToothEntities.Add(New ArcByCSECI, Nothing, Nothing, Nothing)
            cilnArc = colToothEntities.Item(colToothEntities.Count)
            cilnArc.Xs = dblPointsX(2)
            cilnArc.Ys = -dblPointsY(2)
            cilnArc.Xe = dblPointsX(3)
            cilnArc.Ye = -dblPointsY(3)
            cilnArc.Xc = dblPointsX(1)
            cilnArc.Yc = -dblPointsY(1)
            ' Both fillet arcs use direction -1. The first runs from the flank to the root, and
            ' the second from the root back to the other flank.
            cilnArc.Direction = -1

            colToothEntities.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colToothEntities.Item(colToothEntities.Count)
            cilnLine.Xs = dblPointsX(3)
            cilnLine.Ys = -dblPointsY(3)
            cilnLine.Xe = dblPointsX(5)
            cilnLine.Ye = -dblPointsY(5)

            colToothEntities.Add(New ArcByCSECI, Nothing, Nothing, Nothing)
            cilnArc = colToothEntities.Item(colToothEntities.Count)
            cilnArc.Xs = dblPointsX(5)
            cilnArc.Ys = -dblPointsY(5)
            cilnArc.Xe = dblPointsX(6)
            cilnArc.Ye = -dblPointsY(6)
            cilnArc.Xc = dblPointsX(4)
            cilnArc.Yc = -dblPointsY(4)
            cilnArc.Direction = -1

            ' Runs up the second flank to crest corner 0; the closing line then runs along the
            ' crest to corner 1.
            colToothEntities.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colToothEntities.Item(colToothEntities.Count)
            cilnLine.Xs = dblPointsX(6)
            cilnLine.Ys = -dblPointsY(6)
            cilnLine.Xe = dblToothX(0)
            cilnLine.Ye = -dblToothY(0)

            colToothEntities.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colToothEntities.Item(colToothEntities.Count)
            cilnLine.Xs = dblToothX(0)
            cilnLine.Ys = -dblToothY(0)
            cilnLine.Xe = dblToothX(1)
            cilnLine.Ye = -dblToothY(1)

            Return colToothEntities
        End Get
    End Property
#End Region ' part entities RACK CUTTER
#Region " PART Screw Tooth Entities RACK CUTTER "
    ''' <summary>
    ''' Mirror of colNutToothEntities for the screw. The root lies inside the pitch circle and the
    ''' wide side sits outside at PD/2 + 1.25 addenda, so fillet centres move outward (+ depth)
    ''' instead of inward.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property colScrewToothEntities() As Collection
        Get
            Dim cilnLine As New LineCI
            Dim cilnArc As New ArcByCSECI
            Dim colToothEntities As New Collection
            Dim dblToothX(3) As Double
            Dim dblToothY(3) As Double
            Dim dblCutAngle As Double
            Dim dblCutDepth As Double
            Dim dblFactor As Double
            Dim dblPointsX(6) As Double
            Dim dblPointsY(6) As Double
            ' PD/2 - dedendum: 0.44 for pitch diameter 1 and pitch 0.2 on plain ACME.
            Dim dblRootRadius As Double = dblPitchDiameter / 2 - dblDedendum
            Dim dblTanPressure As Double = Math.Tan(dblPressureAngle * DegToRad)
            Dim dblRootHalfWidth As Double = dblPitch / 4 - dblDedendum * dblTanPressure
            Dim dblCrestHalfWidth As Double = dblPitch / 4 + dblAddendum * dblTanPressure * 1.25
            Dim shtPitchCount As Short = dblScrewLength / 2 / dblPitch + 1
            ' Same whole-pitch offset as PartCADScrew's helix plane: 6 × 0.2 = 1.2 for screw
            ' length 2.
            Dim dblAxialOffset As Double = shtPitchCount * dblPitch

            ' Define the crest and root corners of the thread
            dblToothX(0) = dblPitchDiameter / 2 + dblAddendum * 1.25
            dblToothX(1) = dblToothX(0)
            dblToothX(2) = dblRootRadius
            dblToothX(3) = dblToothX(2)
            dblToothY(0) = dblCrestHalfWidth + dblAxialOffset
            dblToothY(1) = -dblCrestHalfWidth + dblAxialOffset
            dblToothY(2) = -dblRootHalfWidth + dblAxialOffset
            dblToothY(3) = dblRootHalfWidth + dblAxialOffset

            dblCutAngle = (90 - dblPressureAngle) / 2 * DegToRad
            ' Reduce the root fillets until they no longer overlap
            For dblFactor = 1 To 0.1 Step -0.1
                dblCutDepth = dblAddendum * dblFactor * 0.25
                dblPointsY(1) = dblToothY(2) + Math.Tan(dblCutAngle) * dblCutDepth
                dblPointsY(2) = dblPointsY(1) - Math.Cos(dblPressureAngle * DegToRad) * dblCutDepth
                dblPointsY(3) = dblPointsY(1)
                dblPointsX(1) = dblToothX(2) + dblCutDepth
                dblPointsX(2) = dblPointsX(1) - Math.Sin(dblPressureAngle * DegToRad) * dblCutDepth
                dblPointsX(3) = dblToothX(2)
                dblPointsY(4) = dblToothY(3) - Math.Tan(dblCutAngle) * dblCutDepth
                dblPointsY(6) = dblPointsY(4) + Math.Cos(dblPressureAngle * DegToRad) * dblCutDepth
                dblPointsY(5) = dblPointsY(4)
                dblPointsX(4) = dblToothX(3) + dblCutDepth
                dblPointsX(6) = dblPointsX(4) - Math.Sin(dblPressureAngle * DegToRad) * dblCutDepth
                dblPointsX(5) = dblToothX(3)
                ' Same exit rule as the nut. The axial distances are identical, so the sizes above
                ' also stop on the first pass.
                If dblPointsY(3) < dblPointsY(4) Then
                    Exit For
                End If
            Next

            ' Swap the coordinates for the sketch plane
            For dblFactor = 0 To 3
                Formulas.SwapDbl(dblToothX(dblFactor), dblToothY(dblFactor))
            Next
            For dblFactor = 1 To 6
                Formulas.SwapDbl(dblPointsX(dblFactor), dblPointsY(dblFactor))
            Next

            ' Entity order, orientation and closure match the nut profile.
            colToothEntities.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colToothEntities.Item(colToothEntities.Count)
            cilnLine.Xs = dblToothX(1)
            cilnLine.Ys = -dblToothY(1)
            cilnLine.Xe = dblPointsX(2)
            cilnLine.Ye = -dblPointsY(2)

            colToothEntities.Add(New ArcByCSECI, Nothing, Nothing, Nothing)
            cilnArc = colToothEntities.Item(colToothEntities.Count)
            cilnArc.Xs = dblPointsX(2)
            cilnArc.Ys = -dblPointsY(2)
            cilnArc.Xe = dblPointsX(3)
            cilnArc.Ye = -dblPointsY(3)
            cilnArc.Xc = dblPointsX(1)
            cilnArc.Yc = -dblPointsY(1)
            cilnArc.Direction = -1

            colToothEntities.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colToothEntities.Item(colToothEntities.Count)
            cilnLine.Xs = dblPointsX(3)
            cilnLine.Ys = -dblPointsY(3)
            cilnLine.Xe = dblPointsX(5)
            cilnLine.Ye = -dblPointsY(5)

            colToothEntities.Add(New ArcByCSECI, Nothing, Nothing, Nothing)
            cilnArc = colToothEntities.Item(colToothEntities.Count)
            cilnArc.Xs = dblPointsX(5)
            cilnArc.Ys = -dblPointsY(5)
            cilnArc.Xe = dblPointsX(6)
            cilnArc.Ye = -dblPointsY(6)
            cilnArc.Xc = dblPointsX(4)
            cilnArc.Yc = -dblPointsY(4)
            cilnArc.Direction = -1

            colToothEntities.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colToothEntities.Item(colToothEntities.Count)
            cilnLine.Xs = dblPointsX(6)
            cilnLine.Ys = -dblPointsY(6)
            cilnLine.Xe = dblToothX(0)
            cilnLine.Ye = -dblToothY(0)

            colToothEntities.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colToothEntities.Item(colToothEntities.Count)
            cilnLine.Xs = dblToothX(0)
            cilnLine.Ys = -dblToothY(0)
            cilnLine.Xe = dblToothX(1)
            cilnLine.Ye = -dblToothY(1)

            Return colToothEntities
        End Get
    End Property
#End Region
#Region " PART Revolve Entities "
    ''' <summary>
    ''' Half-section of the nut for revolving, with X axial and Y radial. Six lines run right face,
    ''' right chamfer, outside, left chamfer, left face and back along the bore, each starting where
    ''' the previous one ends.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property colNutRevolve() As Collection
        Get
            Dim dblInch As Single = Inch
            Dim cilnLine As New LineCI
            Dim cilnArc As New ArcByCSECI
            Dim colRevolve As New Collection
            Dim dblEndCircles(4, 1) As Double
            ' Rows are (axial, radius), radii rather than the diameters DrawNut uses. For nut
            ' length 1, bore 0.9, blank 1.5 and chamfer 0.025, rows 1 to 3 are (0.5, 0.45), (0.5,
            ' 0.725) and (0.475, 0.75). Rows 0 and 4 are not read.
            dblEndCircles(0, 0) = 0
            dblEndCircles(0, 1) = dblNutBoreDiameter / 2
            dblEndCircles(1, 0) = dblNutLength / 2
            dblEndCircles(1, 1) = dblNutBoreDiameter / 2
            dblEndCircles(2, 0) = dblNutLength / 2
            dblEndCircles(2, 1) = dblNutBlankDiameter / 2 - dblChamfer
            dblEndCircles(3, 0) = dblNutLength / 2 - dblChamfer
            dblEndCircles(3, 1) = dblNutBlankDiameter / 2
            dblEndCircles(4, 0) = 0
            dblEndCircles(4, 1) = dblNutBlankDiameter / 2

            ' Right face: vertical restraint and the Side1 dimension, placed at twice its end
            ' point.
            colRevolve.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colRevolve(colRevolve.Count)
            cilnLine.Xs = dblEndCircles(1, 0)
            cilnLine.Ys = dblEndCircles(1, 1)
            cilnLine.Xe = dblEndCircles(2, 0)
            cilnLine.Ye = dblEndCircles(2, 1)
            cilnLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            cilnLine(0) = EntitiesCI.DimensionOrient.Horizontal
            cilnLine.DimensionPartner(0) = 0
            cilnLine.DimensionName(0) = "Side1"
            cilnLine.DimX(0) = cilnLine.Xe * 2
            cilnLine.DimY(0) = cilnLine.Ye * 2

            ' The chamfer line carries two free-length dimensions, ChamferX and ChamferY, both
            ' placed at half its start point.
            colRevolve.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colRevolve(colRevolve.Count)
            cilnLine.Xs = dblEndCircles(2, 0)
            cilnLine.Ys = dblEndCircles(2, 1)
            cilnLine.Xe = dblEndCircles(3, 0)
            cilnLine.Ye = dblEndCircles(3, 1)
            cilnLine(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
            cilnLine.DimensionName(0) = "ChamferX"
            cilnLine.DimX(0) = cilnLine.Xs / 2
            cilnLine.DimY(0) = cilnLine.Ys / 2
            cilnLine(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
            cilnLine.DimensionName(1) = "ChamferY"
            cilnLine.DimX(1) = cilnLine.Xs / 2
            cilnLine.DimY(1) = cilnLine.Ys / 2

            ' The outside line spans both chamfer ends and carries OutsideDiameter.
            colRevolve.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colRevolve(colRevolve.Count)
            cilnLine.Xs = dblEndCircles(3, 0)
            cilnLine.Ys = dblEndCircles(3, 1)
            cilnLine.Xe = -dblEndCircles(3, 0)
            cilnLine.Ye = dblEndCircles(3, 1)
            cilnLine(0) = EntitiesCI.DimensionOrient.Vertical
            cilnLine.DimensionPartner(0) = -1
            cilnLine.DimensionName(0) = "OutsideDiameter"
            cilnLine.DimX(0) = cilnLine.Xs * 2
            cilnLine.DimY(0) = cilnLine.Ye / 2

            ' Left chamfer: Equal and Perpendicular relations, both with partner 2, instead of its
            ' own named dimensions.
            colRevolve.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colRevolve(colRevolve.Count)
            cilnLine.Xs = -dblEndCircles(3, 0)
            cilnLine.Ys = dblEndCircles(3, 1)
            cilnLine.Xe = -dblEndCircles(2, 0)
            cilnLine.Ye = dblEndCircles(2, 1)
            cilnLine(0) = EntitiesCI.DimensionOrient.Equal
            cilnLine.DimensionPartner(0) = 2
            cilnLine.DimX(0) = cilnLine.Xs / 2
            cilnLine.DimY(0) = cilnLine.Ys / 2
            cilnLine(1) = EntitiesCI.DimensionOrient.Perpendicular
            cilnLine.DimensionPartner(1) = 2

            ' Left face: vertical restraint and the WormLength dimension.
            colRevolve.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colRevolve(colRevolve.Count)
            cilnLine.Xs = -dblEndCircles(2, 0)
            cilnLine.Ys = dblEndCircles(2, 1)
            cilnLine.Xe = -dblEndCircles(1, 0)
            cilnLine.Ye = dblEndCircles(1, 1)
            cilnLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            cilnLine(0) = EntitiesCI.DimensionOrient.Horizontal
            cilnLine.DimensionPartner(0) = 4
            cilnLine.DimensionName(0) = "WormLength"
            cilnLine.DimX(0) = cilnLine.Xs * 2
            cilnLine.DimY(0) = cilnLine.Ye / 2

            ' The bore line closes the loop from the left face back to the start of the right face
            ' and is fixed.
            colRevolve.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colRevolve(colRevolve.Count)
            cilnLine.Xs = -dblEndCircles(1, 0)
            cilnLine.Ys = dblEndCircles(1, 1)
            cilnLine.Xe = dblEndCircles(1, 0)
            cilnLine.Ye = dblEndCircles(1, 1)
            cilnLine.Restraint(0) = EntitiesCI.Restraints.Fixed

            Return colRevolve
        End Get
    End Property
    ''' <summary>
    ''' Screw half-section: the same six-line loop as colNutRevolve, but the inner edge lies on the
    ''' axis at radius 0. The revolve therefore gives a solid bar of diameter dblScrewOD.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property colScrewRevolve() As Collection
        Get
            Dim dblInch As Single = Inch
            Dim cilnLine As New LineCI
            Dim cilnArc As New ArcByCSECI
            Dim colRevolve As New Collection
            Dim dblEndCircles(4, 1) As Double
            dblEndCircles(0, 0) = 0
            dblEndCircles(0, 1) = 0
            ' For screw length 2, OD 1.1 and chamfer 0.025, rows 1 to 3 are (1, 0), (1, 0.525) and
            ' (0.975, 0.55).
            dblEndCircles(1, 0) = dblScrewLength / 2
            dblEndCircles(1, 1) = 0
            dblEndCircles(2, 0) = dblScrewLength / 2
            dblEndCircles(2, 1) = dblScrewOD / 2 - dblChamfer
            dblEndCircles(3, 0) = dblScrewLength / 2 - dblChamfer
            dblEndCircles(3, 1) = dblScrewOD / 2
            dblEndCircles(4, 0) = 0
            dblEndCircles(4, 1) = dblScrewOD / 2

            colRevolve.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colRevolve(colRevolve.Count)
            cilnLine.Xs = dblEndCircles(1, 0)
            cilnLine.Ys = dblEndCircles(1, 1)
            cilnLine.Xe = dblEndCircles(2, 0)
            cilnLine.Ye = dblEndCircles(2, 1)
            cilnLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            cilnLine(0) = EntitiesCI.DimensionOrient.Horizontal
            cilnLine.DimensionPartner(0) = 0
            cilnLine.DimensionName(0) = "Side1"
            cilnLine.DimX(0) = cilnLine.Xe * 2
            cilnLine.DimY(0) = cilnLine.Ye * 2

            colRevolve.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colRevolve(colRevolve.Count)
            cilnLine.Xs = dblEndCircles(2, 0)
            cilnLine.Ys = dblEndCircles(2, 1)
            cilnLine.Xe = dblEndCircles(3, 0)
            cilnLine.Ye = dblEndCircles(3, 1)
            cilnLine(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
            cilnLine.DimensionName(0) = "ChamferX"
            cilnLine.DimX(0) = cilnLine.Xs / 2
            cilnLine.DimY(0) = cilnLine.Ys / 2
            cilnLine(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
            cilnLine.DimensionName(1) = "ChamferY"
            cilnLine.DimX(1) = cilnLine.Xs / 2
            cilnLine.DimY(1) = cilnLine.Ys / 2

            colRevolve.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colRevolve(colRevolve.Count)
            cilnLine.Xs = dblEndCircles(3, 0)
            cilnLine.Ys = dblEndCircles(3, 1)
            cilnLine.Xe = -dblEndCircles(3, 0)
            cilnLine.Ye = dblEndCircles(3, 1)
            cilnLine(0) = EntitiesCI.DimensionOrient.Vertical
            cilnLine.DimensionPartner(0) = -1
            cilnLine.DimensionName(0) = "OutsideDiameter"
            cilnLine.DimX(0) = cilnLine.Xs * 2
            cilnLine.DimY(0) = cilnLine.Ye / 2

            colRevolve.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colRevolve(colRevolve.Count)
            cilnLine.Xs = -dblEndCircles(3, 0)
            cilnLine.Ys = dblEndCircles(3, 1)
            cilnLine.Xe = -dblEndCircles(2, 0)
            cilnLine.Ye = dblEndCircles(2, 1)
            cilnLine(0) = EntitiesCI.DimensionOrient.Equal
            cilnLine.DimensionPartner(0) = 2
            cilnLine.DimX(0) = cilnLine.Xs / 2
            cilnLine.DimY(0) = cilnLine.Ys / 2
            cilnLine(1) = EntitiesCI.DimensionOrient.Perpendicular
            cilnLine.DimensionPartner(1) = 2

            colRevolve.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colRevolve(colRevolve.Count)
            cilnLine.Xs = -dblEndCircles(2, 0)
            cilnLine.Ys = dblEndCircles(2, 1)
            cilnLine.Xe = -dblEndCircles(1, 0)
            cilnLine.Ye = dblEndCircles(1, 1)
            cilnLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            cilnLine(0) = EntitiesCI.DimensionOrient.Horizontal
            cilnLine.DimensionPartner(0) = 4
            cilnLine.DimensionName(0) = "WormLength"
            cilnLine.DimX(0) = cilnLine.Xs * 2
            cilnLine.DimY(0) = cilnLine.Ye / 2

            ' The closing line runs along the axis and is fixed, lying on the revolve axis line
            ' set in PartCADScrew.
            colRevolve.Add(New LineCI, Nothing, Nothing, Nothing)
            cilnLine = colRevolve(colRevolve.Count)
            cilnLine.Xs = -dblEndCircles(1, 0)
            cilnLine.Ys = dblEndCircles(1, 1)
            cilnLine.Xe = dblEndCircles(1, 0)
            cilnLine.Ye = dblEndCircles(1, 1)
            cilnLine.Restraint(0) = EntitiesCI.Restraints.Fixed

            Return colRevolve
        End Get
    End Property
#End Region
#End Region 'Modeling
End Class
