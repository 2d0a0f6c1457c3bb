''' <summary>
''' Models a worm and worm-wheel pair for a property grid, a 2D preview and a CAD model. The grid
''' properties parse and format text. The hidden dbl and int properties hold the geometry, so most
''' displayed values are recomputed on each read from a few stored numbers: diametral pitch, tooth
''' and thread counts, worm pitch diameter and the chosen standard. Diametral pitch is kept per inch
''' and each length formula multiplies by Inch, so leads, module, pitch diameters and lead angle are
''' views of the same numbers, and writing one of them rewrites dblDiametralPitch or
''' dblWormPitchDiameter. Many settings sit in the m_intStream and m_dblStream slot arrays, where a
''' zero slot reads as a default. The Draw routines and the PartCAD properties turn the same values
''' into preview lines and PartFeaturesALL feature sets, and setters guarded by blnLocked change
''' nothing while it is set.
''' </summary>
<Serializable(), System.ComponentModel.TypeConverter(GetType(NorlaTo.OrderedPropertyGrid.PropertySorter)),
System.ComponentModel.DefaultProperty("Gear_Standard")>
Public Class WormGearSet
    Inherits Materials
    Private m_blnFlipBackLash(0) As Boolean
    ''' <summary>
    ''' Integer slots kept in one array: 0 DIN 3972 profile, 1 gear system (0 axial), 2 pin mode (0
    ''' automatic), 3 loft sketch count, 4 enveloping system, 5 worm/wheel selection, 6 wheel cut method. A zero in each
    ''' slot gives that setting's default.
    ''' </summary>
    Private m_intStream(9) As Integer
    ''' <summary>
    ''' Double slots in use: 0 is the worm backlash, 1 the pressure angle for the two ASA standards,
    ''' 2 the cavity-cut adjustment, 4 the crowning drop, 5 the worm addendum modification
    ''' coefficient and 6 the pin diameter. Slots 1 and 2 treat zero as unset: their getters replace
    ''' it with 20 and 1 on first read.
    ''' </summary>
    Private m_dblStream(9) As Double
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
    Public Annotation As AnnotationWorm = New AnnotationWorm
    ''' <summary>
    ''' Stored as its integer in m_intStream(5), so an untouched slot means Both and the member
    ''' order fixes what saved values mean.
    ''' </summary>
    Public Enum CreateWormWheel
        Both
        Worm_Only
        Wheel_Only
    End Enum
#Region " Option Strict Routines "
    ''' <summary>
    ''' Shows and parses the worm bore chamfer in current length units; a failed parse leaves the
    ''' stored chamfer as it was. The setter also copies objRegistration.Serial_Number into
    ''' m_strStream1 on every call, whether or not blnLocked is set.
    ''' </summary>
    <System.ComponentModel.Category("z Hub Data"),
    System.ComponentModel.Description("Defines the size chamfer at both ends of the worm bore.")>
    Property Bore_Worm_Chamfer As String
        Get
            Return Format(m_dblWormBoreChamfer, strDecimals & LengthUnits)
        End Get
        Set(value As String)
            If Not blnLocked Then
                Dim dblValue As Double
                Dim blnPass As Boolean
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then m_dblWormBoreChamfer = dblValue
            End If
            m_strStream1 = objRegistration.Serial_Number
        End Set
    End Property
    Private m_dblAddModCoef As Double = 0
    ''' <summary>
    ''' Holds the Standards value that nearly every coefficient, addendum, dedendum and
    ''' outside-diameter formula below branches on.
    ''' </summary>
    Private m_strGearStandard As Standards = Standards.Coarse_Pitch_Involute_20deg
    ''' <summary>
    ''' Changing the standard rewrites no stored length; dependent getters such as dblAddendumGear
    ''' and dblNormalPressureAngle take the new branch on their next read.
    ''' </summary>
    <System.ComponentModel.Category("a Standard"), OrderedPropertyGrid.PropertyOrder(300),
   System.ComponentModel.Description("Sets the AGMA or DIN standard for the worm gear set.")>
    Property Gear_Standard As Standards
        Get
            Return m_strGearStandard
        End Get
        Set(value As Standards)
            If Not blnLocked Then
                m_strGearStandard = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Axial versus normal decides whether addenda and dedendums divide by dblDiametralPitch or by
    ''' dblDiametralPitchNormal. Slot 1 stores 0 for axial and 1 otherwise, and any nonzero value
    ''' reads back as normal.
    ''' </summary>
    <System.ComponentModel.Category("a Standard"), OrderedPropertyGrid.PropertyOrder(300),
   System.ComponentModel.Description("")>
    Public Property Gear_System() As GearSystem
        Get
            If m_intStream(1) = 0 Then
                Return GearSystem.Axial_System
            Else
                Return GearSystem.Normal_System
            End If
        End Get
        Set(ByVal value As GearSystem)
            If Not blnLocked Then
                If value = GearSystem.Axial_System Then
                    m_intStream(1) = 0
                Else
                    m_intStream(1) = 1
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raw cast of slot 0, so an untouched slot reads as Profile_I. Only dblClearanceCoef reads it,
    ''' and only under DIN_867, where Profile_I gives 0.167 and Profile_II gives 0.25.
    ''' </summary>
    <System.ComponentModel.Category("a Standard"), OrderedPropertyGrid.PropertyOrder(301),
System.ComponentModel.Description("Sets DIN 3972 profile designation.")>
    Public Property DIN_3972_Profile() As DIN3972Profiles
        Get
            Return CType(m_intStream(0), DIN3972Profiles)
        End Get
        Set(ByVal value As DIN3972Profiles)
            If Not blnLocked Then
                m_intStream(0) = CInt(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raw cast of slot 4; zero reads as Single_Enveloping. Double enveloping caps intThreads at 6,
    ''' limits dblWormLength to half the wheel pitch diameter, and switches the worm preview and
    ''' worm CAD blank to the throated routines.
    ''' </summary>
    <System.ComponentModel.Category("a Standard"), OrderedPropertyGrid.PropertyOrder(302),
    System.ComponentModel.Description("Determines whether the gear set is single or double enveloping system.")>
    Public Property Enveloping_System() As Enveloping
        Get
            Return CType(m_intStream(4), Enveloping)
        End Get
        Set(ByVal value As Enveloping)
            If Not blnLocked Then
                m_intStream(4) = CInt(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Five-decimal view of dblAddendumCoef. It shows 0 for the two ASA standards, whose addenda
    ''' are taken from circular pitch instead.
    ''' </summary>
    <System.ComponentModel.Category("a Standard"), OrderedPropertyGrid.PropertyOrder(303),
    System.ComponentModel.Description("Addendum Coefficient is a constant that is divided by the diametral pitch to determine the length of the addendum before any modification.")>
    Public ReadOnly Property Coefficient_Addendum() As String
        Get
            Return Format(dblAddendumCoef, "0.00000")
        End Get
    End Property


    ''' <summary>
    ''' For the three fine-pitch involute standards the text appends 0.002in, matching the extra
    ''' 0.002 * Inch that dblDedendumGear and dblDedendumWorm add for those standards.
    ''' </summary>
    <System.ComponentModel.Category("a Standard"), OrderedPropertyGrid.PropertyOrder(304),
    System.ComponentModel.Description("Clearance Coefficient is a constant that is divided by the diametral pitch to determine the clearance in the root of the gear tooth.")>
    Public ReadOnly Property Coefficient_Clearance() As String
        Get
            Select Case m_strGearStandard
                Case Standards.Fine_Pitch_Involute_14deg, Standards.Fine_Pitch_Involute_20deg, Standards.Fine_Pitch_Involute_25deg
                    Return Format(dblClearanceCoef, "0.00000") & " + 0.002in"
                Case Else
                    Return Format(dblClearanceCoef, "0.00000")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Five-decimal view of dblFilletCoef; dblFilletRadius divides the same coefficient by
    ''' diametral pitch.
    ''' </summary>
    <System.ComponentModel.Category("a Standard"), OrderedPropertyGrid.PropertyOrder(305),
    System.ComponentModel.Description("Fillet Coefficient is a constant that is divided by the diametral pitch to determine the radius of the hob tip that creates gear tooth root.")>
    Public ReadOnly Property Coefficient_Fillet() As String
        Get
            Return Format(dblFilletCoef, "0.00000")
        End Get
    End Property

    ''' <summary>
    ''' Raw cast of slot 6, so zero means Loft. This setter writes even while blnLocked is set.
    ''' PartCADGear passes the value on by enum cast, and it decides whether Number_of_Sketches or
    ''' Cavity_cut_tooth_adjustment shows a live value.
    ''' </summary>
    <System.ComponentModel.Category("b Part Modeling"), OrderedPropertyGrid.PropertyOrder(310),
    System.ComponentModel.Description("SOLIDWORKS users can select between two different methods for creating the tooth cut.")>
    Property Wheel_Cut_Method As CutMethod
        Get
            Return CType(m_intStream(6), CutMethod)
        End Get
        Set(value As CutMethod)
            m_intStream(6) = CInt(value)
        End Set
    End Property

    ''' <summary>
    ''' Reads 0 whenever the cut method is Cavity. Writes go through intNumOfSketches, which ignores
    ''' anything outside 5 to 21.
    ''' </summary>
    <System.ComponentModel.Category("b Part Modeling"), OrderedPropertyGrid.PropertyOrder(311),
    System.ComponentModel.Description("Sets the number of sketches to be created for the tooth cut loft. Between 5 and 21 are valid.")>
    Property Number_of_Sketches As Short
        Get
            If Wheel_Cut_Method = CutMethod.Loft Then
                Return CType(intNumOfSketches, Short)
            Else
                Return 0
            End If
        End Get
        Set(value As Short)
            intNumOfSketches = CInt(value)
        End Set
    End Property

    ''' <summary>
    ''' Reading Units has side effects: with DIN_867 selected and a non-metric unit stored, the
    ''' getter assigns metric through its own setter and calls SwitchPartScale with the object
    ''' selected in the main grid. The setter exits early when the unit is unchanged, so SwitchUnits
    ''' runs only on a real change.
    ''' </summary>
    <System.ComponentModel.Category("b Part Modeling"),
System.ComponentModel.Description("Sets the units for the component, select inches or mm.")>
    Public Overrides Property Units() As ciUnits
        Get
            If Gear_Standard = Standards.DIN_867 Then
                If m_intUnits <> ciUnits.Metric Then
                    Me.Units = ciUnits.Metric
                    SwitchPartScale(Startup.objDraleLor.grdData.SelectedObject)
                End If
            End If
            Return m_intUnits
        End Get
        Set(ByVal value As ciUnits)
            If Not blnLocked Then
                If value = m_intUnits Then Exit Property
                m_intUnits = value
                SwitchUnits(m_intUnits)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loft section count in slot 3. Each read repairs the slot: anything below 5, including the
    ''' initial 0, becomes 9, and anything above 21 becomes 21. Writes outside 5 to 21 are ignored,
    ''' so 4 or 22 keep the previous count.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property intNumOfSketches() As Integer
        Get
            'Loft Feature
            If m_intStream(3) < 5 Then
                m_intStream(3) = 9
            End If
            If m_intStream(3) > 21 Then m_intStream(3) = 21
            Return m_intStream(3)
        End Get
        Set(value As Integer)
            If value > 4 And value < 22 Then
                m_intStream(3) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows two decimals only under the Cavity cut method, otherwise "n/a". The setter hands on
    ''' the parsed number without checking blnPass; dblAdvancedTweek then drops anything outside 0.5
    ''' to 2, which includes the 0 left by a failed parse.
    ''' </summary>
    <System.ComponentModel.Category("b Part Modeling"), OrderedPropertyGrid.PropertyOrder(312),
System.ComponentModel.Description("Depending on the number of teeth, starts and pitch diameter  of the worm this value may need to be adjusted to properly create the cavity cut. Values between 0.5 and 2.0 are valid.  Typically, the greater the number of teeth the higher the value.  Recommended starting values are < 50 teeth, .75; < 100 teeth, 1.0; < 200 teeth, > 200 teeth, 2.0")>
    Public Property Cavity_cut_tooth_adjustment() As String
        Get
            If Wheel_Cut_Method = CutMethod.Cavity Then
                Return Format(dblAdvancedTweek, "0.00")
            Else
                Return "n/a"
            End If
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractSimpleValue(value, dblValue, 5, blnPass)
                dblAdvancedTweek = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raw cast of slot 5; zero means Both. DrawWormGearSet tests it to decide which bodies to
    ''' draw. It is written even while blnLocked is set.
    ''' </summary>
    <System.ComponentModel.Category("b Part Modeling"), OrderedPropertyGrid.PropertyOrder(312),
    System.ComponentModel.Description("Select if the worm and/or the wheel should be created.")>
    Public Property Create_Worm_and_or_Wheel() As CreateWormWheel
        Get
            Return CType(m_intStream(5), CreateWormWheel)
        End Get
        Set(ByVal value As CreateWormWheel)
            m_intStream(5) = CInt(value)
        End Set
    End Property


    Public Enum TeethToPattern
        All
        First_10
        None
    End Enum

    Private m_TeethToPattern As TeethToPattern = TeethToPattern.All
    ''' <summary>
    ''' PartCADGear passes intTeethToPattern, the count derived from this choice, to the circular
    ''' pattern rather than the enum itself.
    ''' </summary>
    <System.ComponentModel.Category("b Part Modeling"), OrderedPropertyGrid.PropertyOrder(313),
    System.ComponentModel.Description("Sets the number of teeth to pattern when creating the model in CAD.  The default is the number of teeth.  Set this to a lower number to speed up the model creation if the number of teeth in the component is large.")>
    Public Property Teeth_To_Pattern() As TeethToPattern
        Get
            Return m_TeethToPattern
        End Get
        Set(ByVal value As TeethToPattern)
            If Not blnLocked Then
                m_TeethToPattern = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Slot 2 starts at 0, which the getter replaces with 1 on first read. The setter ignores
    ''' values outside 0.5 to 2, so 2.5 keeps the previous value.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property dblAdvancedTweek As Double
        Get
            If m_dblStream(2) = 0 Then m_dblStream(2) = 1
            Return m_dblStream(2)
        End Get
        Set(value As Double)
            If value >= 0.5 And value <= 2 Then
                m_dblStream(2) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Writes dblDiametralPitch directly, so pitch diameter, leads, module, addenda and center
    ''' distance all follow on their next read. An exception raised while parsing is shown in a
    ''' message box instead of reaching the grid.
    ''' </summary>
    <System.ComponentModel.Category("c Pitch & Lead"), OrderedPropertyGrid.PropertyOrder(320),
    System.ComponentModel.Description("Diametral Pitch (transverse) is used in imperial system gears.")>
    Public Property Diametral_Pitch() As String
        Get
            Return Format(dblDiametralPitch, "0.00000")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                Try
                    ExtractSimpleValue(value, dblValue, 4, blnPass)
                    If blnPass Then dblDiametralPitch = dblValue
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End Set
    End Property

    ''' <summary>
    ''' The grid value is turned into transverse pitch by multiplying by the cosine of the current
    ''' lead angle. For example, 10.198 at 11.31 degrees gives about 10.
    ''' </summary>
    <System.ComponentModel.Category("c Pitch & Lead"), OrderedPropertyGrid.PropertyOrder(321),
System.ComponentModel.Description("Diametral Pitch (transverse) is used in imperial system gears.")>
    Public Property Diametral_Pitch_Normal() As String
        Get
            Return Format(dblDiametralPitchNormal, "0.00000")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                Try
                    ExtractSimpleValue(value, dblValue, 4, blnPass)
                    If blnPass Then
                        ' A new diametral pitch changes the worm lead and therefore the computed
                        ' lead angle. Saving the angle first and writing it back makes
                        ' dblWormHelixAngle's setter recompute the worm pitch diameter, so the
                        ' angle stays where it was.
                        Dim tmp As Double = dblWormHelixAngle
                        dblDiametralPitch = dblValue * Math.Cos(dblWormHelixAngle * Constantes.DegToRad)
                        dblWormHelixAngle = tmp
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End Set
    End Property

    ''' <summary>
    ''' Module is stored only as diametral pitch: dblModule's setter turns 2 into 25.4 / 2 = 12.7,
    ''' and the getter reads back 25.4 / 12.7 = 2. The lock is checked after parsing, so a locked
    ''' object parses the text and then discards it.
    ''' </summary>
    <System.ComponentModel.Category("c Pitch & Lead"), OrderedPropertyGrid.PropertyOrder(322),
    System.ComponentModel.Description("Module is used in metric system gears.  Module = 25.4 / diametral pitch.")>
    Public Property Modular() As String
        Get
            Return Format(dblModule, "0.00000")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            ExtractSimpleValue(value, dblValue, 5, blnPass)
            If blnPass Then
                If Not blnLocked Then
                    dblModule = dblValue
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Normal module is dblModule times the cosine of the worm lead angle, e.g. 2.54 * 0.9806 =
    ''' 2.491 at 11.31 degrees.
    ''' </summary>
    <System.ComponentModel.Category("c Pitch & Lead"), OrderedPropertyGrid.PropertyOrder(323),
System.ComponentModel.Description("Module is used in metric system gears.  Module = 25.4 / diametral pitch.")>
    Public Property Module_Normal() As String
        Get
            Return Format(dblModuleNormal, "0.00000")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractSimpleValue(value, dblValue, 5, blnPass)
                If blnPass Then
                    ' Dividing by the cosine gives the transverse module. The lead angle is then
                    ' restored the same way Diametral_Pitch_Normal does it, so the worm pitch
                    ' diameter moves instead of the angle.
                    Dim tmp As Double = dblWormHelixAngle
                    dblModule = dblValue / Math.Cos(dblWormHelixAngle * Constantes.DegToRad)
                    dblWormHelixAngle = tmp
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gear lead equals the circular pitch, so a written lead rewrites diametral pitch: 0.31416 in
    ''' with Inch = 1 gives pi / 0.31416 = 10.
    ''' </summary>
    <System.ComponentModel.Category("c Pitch & Lead"), OrderedPropertyGrid.PropertyOrder(324),
    System.ComponentModel.Description("Defines the lead for the gear.")>
    Public Property Lead_Gear() As String
        Get
            Return Format(dblGearLead, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then dblGearLead = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Worm lead is the gear lead times the thread count. Writing it divides by intThreads before
    ''' converting, so 0.62832 in with two threads also sets diametral pitch 10.
    ''' </summary>
    <System.ComponentModel.Category("c Pitch & Lead"), OrderedPropertyGrid.PropertyOrder(325),
    System.ComponentModel.Description("Defines the lead for the worm.  Fifteen standard lead angles have been established to provide adequate coverage: 0.5, 1, 1.5, 2, 3, 4, 5, 7, 9, 11, 14, 17, 21, 25 and 30 degrees.")>
    Public Property Lead_Worm() As String
        Get
            Return Format(dblWormLead, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then dblWormLead = dblValue
            End If
        End Set
    End Property


    ''' <summary>
    ''' The angle is derived from lead and worm pitch diameter, so entering one stores no angle:
    ''' dblWormHelixAngle's setter keeps the lead and moves the worm pitch diameter to match.
    ''' </summary>
    <System.ComponentModel.Category("c Pitch & Lead"), OrderedPropertyGrid.PropertyOrder(326),
    System.ComponentModel.Description("Defines the angle of the worm lead.")>
    Public Property Lead_Worm_Angle() As String
        Get
            Return Format(dblWormHelixAngle, "0.00000deg")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then dblWormHelixAngle = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' CInt rounds the parsed value, and intNumberOfTeeth then keeps only counts from 1 to 999.
    ''' </summary>
    <System.ComponentModel.Category("e Gear Data"), OrderedPropertyGrid.PropertyOrder(330),
    System.ComponentModel.Description("Defines the number of teeth for the gear.")>
    Public Property Number_of_Teeth() As String
        Get
            Return CStr(intNumberOfTeeth)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractSimpleValue(value, dblValue, 4, blnPass)
                If blnPass Then
                    If value < 1000 Then
                        intNumberOfTeeth = CInt(dblValue)
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' CInt rounds the parsed count, and intThreads then clamps it to 1..20, so 0 becomes 1 and 25
    ''' becomes 20.
    ''' </summary>
    <System.ComponentModel.Category("e Gear Data"), OrderedPropertyGrid.PropertyOrder(331),
    System.ComponentModel.Description("Defines the number of threads for the worm.")>
    Public Property Number_of_Threads() As String
        Get
            Return CStr(intThreads)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractSimpleValue(value, dblValue, 4, blnPass)
                If blnPass Then
                    If value < 1000 Then
                        intThreads = CInt(dblValue)
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Wheel pitch diameter is not stored. A new value changes diametral pitch for the current
    ''' tooth count, e.g. 6 in with 60 teeth gives 60 / 6 = 10, and leads, module and the worm lead
    ''' angle move with it.
    ''' </summary>
    <System.ComponentModel.Category("e Gear Data"), OrderedPropertyGrid.PropertyOrder(332),
    System.ComponentModel.Description("Pitch Diameter is a theoretical diameter of the gear.")>
    Public Property Diameter_Pitch_Gear() As String
        Get
            Return Format(dblPitchDiameter, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then dblDiametralPitch = (intNumberOfTeeth) / (dblValue / Inch)
            End If
        End Set
    End Property

    ''' <summary>
    ''' In the axial system the worm pitch diameter is written once. In the normal system, normal
    ''' pitch depends on the lead angle, which depends on the worm pitch diameter. The loop
    ''' therefore sets the diameter and re-applies the original normal pitch ten times, each pass
    ''' bringing transverse pitch closer to a value consistent with both. The final write leaves the
    ''' entered diameter in place.
    ''' </summary>
    <System.ComponentModel.Category("e Gear Data"), OrderedPropertyGrid.PropertyOrder(333),
    System.ComponentModel.Description("Pitch Diameter is a theoretical diameter of the worm.")>
    Public Property Diameter_Pitch_Worm() As String
        Get
            Return Format(dblWormPitchDiameter, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then
                    If Gear_System = GearSystem.Axial_System Then
                    Else
                        Dim tmp As Double = dblDiametralPitchNormal
                        Dim crtr As Short
                        For crtr = 1 To 10 'This loop allows for helical changed by the results of this property change to....set back to the orginal value.
                            dblWormPitchDiameter = dblValue
                            Diametral_Pitch_Normal = tmp.ToString
                        Next
                    End If
                    dblWormPitchDiameter = dblValue
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Outside diameter is derived. Entering one sets the worm pitch diameter to OD minus two worm
    ''' addenda, e.g. 1.2 in with a 0.1 in addendum gives 1.0 in.
    ''' </summary>
    <System.ComponentModel.Category("e Gear Data"), OrderedPropertyGrid.PropertyOrder(334),
    System.ComponentModel.Description("Defines the outside diameter of the gear.")>
    Public Property Worm_Outside_Diameter() As String
        Get
            Return Format(dblWormOD, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If blnLocked = False Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then dblWormOD = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Center distance is derived from both pitch diameters. A new value keeps the wheel and moves
    ''' the worm: twice the distance beyond the wheel pitch radius becomes the worm pitch diameter,
    ''' e.g. 3.6 with a 6 in wheel gives (3.6 - 3) * 2 = 1.2. Values that would leave the worm no
    ''' larger than two worm addenda are ignored. The addendum modifications that dblCenterDistance
    ''' adds are not subtracted here.
    ''' </summary>
    <System.ComponentModel.Category("e Gear Data"), OrderedPropertyGrid.PropertyOrder(335),
    System.ComponentModel.Description("Defines the distance between the centers of the worm and gear.")>
    Public Property Center_Distance() As String
        Get
            Return Format(dblCenterDistance, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim dblDistance As Double
            Dim blnPass As Boolean
            If blnLocked = False Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then
                    dblDistance = (dblValue - dblPitchDiameter / 2) * 2
                    If dblDistance > dblAddendumWorm * 2 Then dblWormPitchDiameter = dblDistance
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' dblGearFaceWidth ignores zero and negative widths, so such entries leave the old width.
    ''' </summary>
    <System.ComponentModel.Category("e Gear Data"), OrderedPropertyGrid.PropertyOrder(336),
    System.ComponentModel.Description("Face Width is the length of the tooth parallel to the shaft.")>
    Public Property Face_Width() As String
        Get
            Return Format(dblGearFaceWidth, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then dblGearFaceWidth = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' dblWormLength rejects non-positive lengths and, for double enveloping, lengths over half the
    ''' wheel pitch diameter.
    ''' </summary>
    <System.ComponentModel.Category("e Gear Data"), OrderedPropertyGrid.PropertyOrder(337),
    System.ComponentModel.Description("Defines the length of the worm.")>
    Public Property Length_Worm() As String
        Get
            Return Format(dblWormLength, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then dblWormLength = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Right hand makes blnCCW true. The hand also sets the sign of the axial offsets in
    ''' colWheelToothEntitiesREV3 and the guide-curve points, and the helix Clockwise flag in
    ''' PartCADWorm.
    ''' </summary>
    <System.ComponentModel.Category("e Gear Data"), OrderedPropertyGrid.PropertyOrder(338),
    System.ComponentModel.Description("Sets the direction for the gear teeth.  The teeth on a left hand gear on a horizontal surface lean to the left.")>
    Public Property Direction_Gear() As Direction
        Get
            Return m_Direction
        End Get
        Set(ByVal value As Direction)
            If Not blnLocked Then
                m_Direction = value
            End If
        End Set
    End Property

    <System.ComponentModel.Category("e Gear Data"), OrderedPropertyGrid.PropertyOrder(339),
    System.ComponentModel.Description("Defines the outside diameter of the gear.  This is a read only value.")>
    Public ReadOnly Property Gear_Outside_Diameter() As String
        Get
            Select Case m_strGearStandard
                Case Standards.Coarse_Pitch_ASA_B6_9_1956
                    Return Format(dblGearOD, strDecimals) & "*/" & Format(dblGearODbyLeadAngles, strDecimals & LengthUnits)
                Case Else
                    Return Format(dblGearOD, strDecimals & LengthUnits)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A pure ratio, so no unit suffix is appended.
    ''' </summary>
    <System.ComponentModel.Category("e Gear Data"), OrderedPropertyGrid.PropertyOrder(340),
    System.ComponentModel.Description("Defines the contact ratio for the worm gear set.  ")>
    Public ReadOnly Property Contact_Ratio() As String
        Get
            Return Format(dblContactRatio, strDecimals)

        End Get
    End Property

    ''' <summary>
    ''' Works in millimetres, with dblInchFactor = Inch / 25.4 converting current lengths. The
    ''' result is (dbl2 + dbl7 - dbl8) / dbl9: dbl2 is a rack-side term (module minus wheel
    ''' coefficient times module, over sin a), dbl7 the path from the wheel tip circle down to the
    ''' base circle, dbl8 the pitch-radius term r sin a, and dbl9 the base pitch pi m cos a, all
    ''' using the transverse pressure angle.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblContactRatio() As Double
        Get
            Dim dblInchFactor As Double = Inch / 25.4
            Dim dbl3 As Double = dblCirclePitch / dblInchFactor * Math.Cos(dblPressureAngle * Constantes.DegToRad)
            Dim dblPressAngleRad As Double = dblPressureAngle * Constantes.DegToRad
            Dim dbl2 As Double = (dblModule - (0 + dblAddModCoef_Wheel) * dblModule) / Math.Sin(dblPressAngleRad)
            Dim dbl5 As Double = (dblPitchDiameter / dblInchFactor / 2 + dblAddendumGear / dblInchFactor) ^ 2
            Dim dbl6 As Double = (dblBaseDiameter / dblInchFactor / 2) ^ 2

            ' If the tip radius falls inside the base radius, the square root argument is negative
            ' and the ratio becomes NaN.
            Dim dbl7 As Double = Math.Sqrt(dbl5 - dbl6)
            Dim dbl8 As Double = dblPitchDiameter / dblInchFactor / 2 * Math.Sin(dblPressAngleRad)
            Dim dbl9 As Double = Math.PI * dblModule * Math.Cos(dblPressAngleRad)
            Return ((dbl2) + (dbl7) - (dbl8)) / (dbl9)
        End Get
    End Property

#End Region

#Region " Advanced: Pressure Angles "

    ''' <summary>
    ''' Only the two ASA standards accept input; every other standard has a fixed normal angle and
    ''' ignores the value. Accepted angles must lie strictly between 14 and 35 degrees.
    ''' </summary>
    <System.ComponentModel.Category("f Pressure Angles"),
     System.ComponentModel.Description("Normal Pressure Angle is the angle of the tooth at the pitch diameter.")>
    Public Property Pressure_Angle_Normal() As String
        Get
            Return Format(dblNormalPressureAngle, strDecimals & "0.0" & Angle_Units)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                Select Case m_strGearStandard
                    Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                        ExtractDegreeValue(value, dblValue, 4, blnPass)
                        If blnPass Then
                            If dblValue > 14 And dblValue < 35 Then
                                ' Slot 1 holds the angle that dblPressureAngle returns, and
                                ' dblNormalPressureAngle divides it by the cosine of the lead
                                ' angle. Multiplying here makes the entered value read back
                                ' unchanged, e.g. 20 at 11.31 degrees stores 19.61.
                                m_dblStream(1) = dblValue * Math.Cos(dblWormHelixAngle * Constantes.DegToRad)
                            End If
                        End If
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same ASA-only rule and 14..35 window as the normal angle, but the value goes into slot 1 as
    ''' entered. For the other standards the shown angle is computed from the fixed normal angle.
    ''' </summary>
    <System.ComponentModel.Category("f Pressure Angles"),
     System.ComponentModel.Description("Pressure Angle is the angle of the tooth at the pitch diameter.")>
    Public Property Pressure_Angle() As String
        Get
            Return Format(dblPressureAngle, strDecimals & "0.0" & Angle_Units)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                Select Case m_strGearStandard
                    Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                        ExtractDegreeValue(value, dblValue, 4, blnPass)
                        If blnPass Then
                            If dblValue > 14 And dblValue < 35 Then
                                m_dblStream(1) = dblValue
                            End If
                        End If
                End Select
            End If
        End Set
    End Property

#End Region

#Region " Advanced Propeties for worm "

    ''' <summary>
    ''' Reading the text also maintains warning slot 24 of strError: a drop below 0.0005 in current
    ''' units posts a warning, and anything larger clears it. The setter does not check blnLocked.
    ''' </summary>
    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(354),
    System.ComponentModel.Description("Defines 1/2 of the increase of tooth space at 30 degrees from center of the worm.  Crowning is important to prevent abnormal tooth contact  do to incorrect assembly and to provide for the forming of an oil film.")>
    Public Property Crowning_Drop() As String
        Get
            Dim shtIndex As Short = 24
            If dblCrowningDrop < 0.0005 Then
                strError(shtIndex) = "A crowning drop has not been specified.  A crowning drop should be specified if the models will be used for manufacturing."
            Else
                strError(shtIndex) = ""
            End If
            Return Format(dblCrowningDrop, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
            If blnPass Then
                dblCrowningDrop = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept in slot 4. PartCADGear scales it by each section angle over 30 degrees, so a section at
    ''' 30 degrees receives the full drop and one at 15 degrees half of it.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property dblCrowningDrop() As Double
        Get
            Return m_dblStream(4)
        End Get
        Set(value As Double)
            m_dblStream(4) = value
        End Set
    End Property

    ''' <summary>
    ''' Coefficients of magnitude 2 or more are rejected. Under the ASA standards a stored
    ''' coefficient is kept but dblAddModCoef_Wheel reads it as 0.
    ''' </summary>
    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(350),
    System.ComponentModel.Description("Addendum Modification Coefficient is the ratio of change of the worm tooth. A positive value increases the addendum of the worm wheel.")>
    Public Property Addendum_Modification_Coefficient_Wheel() As String
        Get
            Return Format(dblAddModCoef_Wheel, strDecimals)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractSimpleValue(value, dblValue, 4, blnPass)
                If blnPass Then
                    If Math.Abs(dblValue) < 2 Then
                        dblAddModCoef_Wheel = dblValue
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Entered as a length, e.g. 0.02 in against a 0.1 in normal addendum stores coefficient 0.2.
    ''' Under the ASA standards it always reads back 0.
    ''' </summary>
    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(351),
    System.ComponentModel.Description("Addendum Modification is the amount of addendum change of a worm tooth. A positive value increases the addendum of the worm wheel.")>
    Public Property Addendum_Modification_Wheel() As String
        Get
            Return Format(dblAddendumModificationWheel, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then
                    If dblDiametralPitch = 0 Then
                    Else
                        ' The coefficient is the entered length divided by the normal addendum, as the
                        ' getter multiplies it. A DP of 0 leaves it unchanged.
                        dblAddendumModificationWheel = dblValue
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same limit of magnitude below 2 as the wheel coefficient. The value lands in m_dblStream(5),
    ''' and the ASA standards read it as 0.
    ''' </summary>
    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(350),
    System.ComponentModel.Description("Addendum Modification Coefficient is the ratio of change of the worm tooth. A positive value increases the addendum of the worm wheel.")>
    Public Property Addendum_Modification_Coefficient_Worm() As String
        Get
            Return Format(dblAddModCoef_Worm, strDecimals)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractSimpleValue(value, dblValue, 4, blnPass)
                If blnPass Then
                    If Math.Abs(dblValue) < 2 Then
                        dblAddModCoef_Worm = dblValue
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Entered as a length and turned into a coefficient by dblAddendumModificationWorm, e.g. -0.01
    ''' in over a 0.1 in normal addendum stores -0.1.
    ''' </summary>
    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(351),
    System.ComponentModel.Description("Addendum Modification is the amount of addendum change of a worm tooth. A positive value increases the addendum of the worm wheel.")>
    Public Property Addendum_Modification_Worm() As String
        Get
            Return Format(dblAddendumModificationWorm, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then
                    If dblDiametralPitch = 0 Then
                    Else
                        dblAddendumModificationWorm = dblValue
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Length form of the worm coefficient: normal addendum times coefficient, or 0 under ASA. The
    ''' setter divides back out, and skips when the normal addendum is 0 or blnLocked is set.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property dblAddendumModificationWorm() As Double
        Get
            Select Case m_strGearStandard
                Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                    Return 0
                Case Else
                    Return dblNormalAddendum * dblAddModCoef_Worm
            End Select
        End Get
        Set(value As Double)
            If Not blnLocked Then
                If dblNormalAddendum <> 0 Then dblAddModCoef_Worm = value / dblNormalAddendum
            End If
        End Set
    End Property

    ''' <summary>
    ''' Wheel counterpart; its setter has the zero-addendum guard but no blnLocked check. This
    ''' length is added to the center distance and the wheel addendum and subtracted from the wheel
    ''' dedendum.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property dblAddendumModificationWheel() As Double
        Get
            Select Case m_strGearStandard
                Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                    Return 0
                Case Else
                    Return dblNormalAddendum * dblAddModCoef_Wheel
            End Select
        End Get
        Set(value As Double)
            If dblNormalAddendum <> 0 Then dblAddModCoef_Wheel = value / dblNormalAddendum
        End Set
    End Property

    ''' <summary>
    ''' Addendum coefficient over pitch, in current units. With coefficient 1 and DP 10 the axial
    ''' system gives 0.1 in, and the normal system 1 / 10.198 = 0.098 in at 11.31 degrees. It is 0
    ''' under ASA, whose coefficient is 0.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblNormalAddendum() As Double
        Get
            'Calc addendum
            If Gear_System = GearSystem.Axial_System Then
                Return dblAddendumCoef / dblDiametralPitch * Inch
            Else
                Return dblAddendumCoef / dblDiametralPitchNormal * Inch
            End If
        End Get
    End Property

    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(355),
    System.ComponentModel.Description("Addendum is the length of the tooth from the pitch diameter to the major diameter.")>
    Public ReadOnly Property Addendum_Gear() As String
        Get
            Return Format(dblAddendumGear, strDecimals & LengthUnits)
        End Get
    End Property

    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(356),
    System.ComponentModel.Description("Addendum is the length of the tooth from the pitch diameter to the major diameter.")>
    Public ReadOnly Property Addendum_Worm() As String
        Get
            Return Format(dblAddendumWorm, strDecimals & LengthUnits)
        End Get
    End Property

    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(357),
    System.ComponentModel.Description("Dedendum is the length of the tooth between the pitch diameter and the minor diameter.")>
    Public ReadOnly Property Dedendum_Gear() As String
        Get
            Return Format(dblDedendumGear, strDecimals & LengthUnits)
        End Get
    End Property

    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(358),
    System.ComponentModel.Description("Dedendum is the length of the tooth between the pitch diameter and the minor diameter.")>
    Public ReadOnly Property Dedendum_Worm() As String
        Get
            Return Format(dblDedendumWorm, strDecimals & LengthUnits)
        End Get
    End Property

    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(362),
    System.ComponentModel.Description("Whole Depth is the depth of the tooth (from the major diameter to the minor diameter).")>
    Public ReadOnly Property Whole_Depth() As String
        Get
            Return Format(dblWholeDepth, strDecimals & LengthUnits)
        End Get
    End Property

    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(361),
    System.ComponentModel.Description("Fillet Radius defines the radius on the tip of the cutter, which forms a trochoidal curve tangent to the tooth root.")>
    Public ReadOnly Property Fillet_Radius() As String
        Get
            Return Format(dblFilletRadius, strDecimals & LengthUnits)
        End Get
    End Property

    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(359),
    System.ComponentModel.Description("Tooth Thickness is the arc thickness of the tooth at the pitch diameter.")>
    Public ReadOnly Property Tooth_Thickness_Gear() As String
        Get
            Return Format(dblToothThicknessGear, strDecimals & "0" & LengthUnits)
        End Get
    End Property

    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(360),
    System.ComponentModel.Description("Tooth Thickness is the arc thickness of the tooth at the pitch diameter.")>
    Public ReadOnly Property Tooth_Thickness_Worm() As String
        Get
            Return Format(dblToothThicknessWorm, strDecimals & "0" & LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' Marks the object dirty only when the value really changes. The gear backlash is subtracted
    ''' from dblToothThicknessGear and passed to the temporary wheel Spur in
    ''' colWheelToothEntitiesREV3.
    ''' </summary>
    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(352),
    System.ComponentModel.Description("Backlash (transverse) is the thinning (or thickening if a negative value) of the tooth profile after any modification to the tooth form.")>
    Public Property Backlash_Gear() As String
        Get
            Return Format(dblBacklashGear, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then
                    If Not dblBacklashGear = dblValue Then IsDirty = True
                    dblBacklashGear = dblValue
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Worm backlash lives in slot 0. It thins dblToothThicknessWorm and enters the over-pins
    ''' measurement.
    ''' </summary>
    <System.ComponentModel.Category("g Tooth Form"), OrderedPropertyGrid.PropertyOrder(353),
    System.ComponentModel.Description("Backlash (transverse) is the thinning (or thickening if a negative value) of the tooth profile after any modification to the tooth form.")>
    Public Property Backlash_Worm() As String
        Get
            Return Format(dblBacklashWorm, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then
                    If Not dblBacklashWorm = dblValue Then IsDirty = True
                    dblBacklashWorm = dblValue
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Category("h Inspection"), OrderedPropertyGrid.PropertyOrder(42),
    System.ComponentModel.Description("Measures the tooth thickness minus the total tooth thickness tolerance.")>
    Public ReadOnly Property Worm_Measurement_Over_3_Pins() As String
        Get
            Return Format(dblOver3Pins, strDecimals & "0" & LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' Computed in millimetres and divided by 25.4 for inch units. Starting from the worm pitch
    ''' diameter, it subtracts (pi * normal module + backlash term) / (2 tan an), adds the pin
    ''' diameter times (1 / sin an + 1), and subtracts a term built from the pin diameter, cos an
    ''' and the squared sine of the lead angle.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblOver3Pins() As Double
        Get
            Dim backlash As Double = ((dblBacklashWorm * (25.4 / Inch) * 2) * (Math.Cos(dblWormHelixAngle * Constantes.DegToRad)))
            Dim dblOver3PinsMM As Double = (dblWormPitchDiameter * (25.4 / Inch) - (((Math.PI * dblModuleNormal) + backlash) / (2 * Math.Tan(dblNormalPressureAngle * Constantes.DegToRad))) + (dblPinDiameterMM * ((1 / Math.Sin(dblNormalPressureAngle * Constantes.DegToRad)) + 1) - (((dblPinDiameterMM * Math.Cos(dblNormalPressureAngle * Constantes.DegToRad)) * (Math.Sin(dblWormHelixAngle * Constantes.DegToRad)) ^ 2) / (2 * dblPinDiameterMM))))
            If Units = ciUnits.Inches Then
                Return dblOver3PinsMM / 25.4
            Else
                Return dblOver3PinsMM
            End If
        End Get
    End Property

    ''' <summary>
    ''' The getter writes warning slot 39 of strError while a manual diameter is in use and clears
    ''' it otherwise. Any successfully parsed entry switches off automatic sizing, so later pitch
    ''' changes no longer resize the pin until blnUseAutoPin is set back to true.
    ''' </summary>
    <System.ComponentModel.Category("h Inspection"), OrderedPropertyGrid.PropertyOrder(40),
    System.ComponentModel.Description("Pin Diameter defines the diameter of the pins or wires used with Measurement over Pins.  Reset the pin diameter calculation in the Tools menu.")>
    Public Property Pin_Diameter() As String
        Get
            Dim shtIndex As Short = 39
            strError(shtIndex) = ""
            If blnUseAutoPin = False Then strError(shtIndex) = "The pin diameter is using a manually specified value."
            Return Format(dblPinDiameter, "0.00000" & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            ExtractLinearValue(value, dblValue, 5, LengthUnits, blnPass)
            If blnPass Then
                blnUseAutoPin = False
                dblPinDiameter = dblValue
                If Math.Round(dblPinDiameter, 5) <> Math.Round(dblValue, 5) Then blnUseAutoPin = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Converts the pin diameter to millimetres; with Inch = 1 the factor is 25.4.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblPinDiameterMM() As Double
        Get
            Return dblPinDiameter * (25.4 / Inch)
        End Get
    End Property


    ''' <summary>
    ''' In automatic mode every read recomputes pi * module / (2 cos a) in mm, divides by 25.4 for
    ''' inch units, and overwrites slot 6. For example, module 2.54 at 20.36 degrees gives 4.256 mm,
    ''' or 0.1676 in. In manual mode the stored value is returned untouched.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property dblPinDiameter() As Double
        Get
            If blnUseAutoPin Then
                m_dblStream(6) = (Math.PI * dblModule) / (2 * Math.Cos(dblPressureAngle * Constantes.DegToRad))
                If Units = ciUnits.Inches Then m_dblStream(6) /= 25.4
            End If
            Return m_dblStream(6)
        End Get
        Set(value As Double)
            m_dblStream(6) = value
        End Set
    End Property

    ''' <summary>
    ''' Slot 2 uses 0 for automatic, so a new object starts in automatic mode.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property blnUseAutoPin() As Boolean
        Get
            If m_intStream(2) = 0 Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = True Then
                m_intStream(2) = 0
            Else
                m_intStream(2) = 1
            End If
        End Set
    End Property
#End Region

#Region " Advanced: Hub Bore "
    ''' <summary>
    ''' Default worm bore is 0.375 of an inch, scaled by Inch when the field is initialised.
    ''' </summary>
    Private m_dblWormBore As Double = 0.375 * Inch
    <System.ComponentModel.Category("z Hub Data"),
    System.ComponentModel.Description("Defines the diameter of the bore for the worm.")>
    Property Bore_Worm() As String
        Get
            Return Format(m_dblWormBore, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            Dim blnPass As Boolean
            If Not blnLocked Then
                ExtractLinearValue(value, dblValue, 4, LengthUnits, blnPass)
                If blnPass Then
                    m_dblWormBore = dblValue
                End If
            End If
        End Set
    End Property

    Private m_WormKeyway As HubBore.BoreKeyway = HubBore.BoreKeyway.ANSI_Rectangular_Keyway
    ''' <summary>
    ''' This setter does not check blnLocked.
    ''' </summary>
    <System.ComponentModel.Category("z Hub Data"),
    System.ComponentModel.Description("Specifies the type of keyway for the worm, if any.")>
    Public Property Keyway_Worm() As HubBore.BoreKeyway
        Get
            Return m_WormKeyway
        End Get
        Set(ByVal value As HubBore.BoreKeyway)
            m_WormKeyway = value
        End Set
    End Property



    Private m_dblWormBoreChamfer As Double = 0.015 * Inch
    <System.ComponentModel.Browsable(False)>
    Property dblWormBoreChamfer As Double
        Get
            Return m_dblWormBoreChamfer
        End Get
        Set(value As Double)
            m_dblWormBoreChamfer = value
        End Set
    End Property


    Private m_KeywayPosition As KeywayPos = KeywayPos.On_Space_Center
    <System.ComponentModel.Category("z Hub Data"),
    System.ComponentModel.Description("Sets the angular position of the keyway relative to the Tooth Center or the Space Center.")>
    Property Keyway_Position() As KeywayPos
        Get
            Return m_KeywayPosition
        End Get
        Set(value As KeywayPos)
            If Not blnLocked Then
                m_KeywayPosition = value
            End If
        End Set
    End Property
    Private m_dblInvoluteTrochoidRadius(1) As Double
    ''' <summary>
    ''' Backed by a two-element array, so any index other than 0 or 1 throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Default Public Property dblInvoluteTrochoidRadius(ByVal index As Integer) As Double
        Get
            Return m_dblInvoluteTrochoidRadius(index)
        End Get
        Set(ByVal Value As Double)
            m_dblInvoluteTrochoidRadius(index) = Value
        End Set
    End Property
#End Region

#Region " Class Coding "
#Region " Public Functions "
    ''' <summary>
    ''' First_10 gives the smaller of 10 and the tooth count, All gives the tooth count, and None
    ''' gives 0. For example, 60 teeth with First_10 patterns 10.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property intTeethToPattern() As Short
        Get
            If Teeth_To_Pattern = TeethToPattern.First_10 Then
                If intNumberOfTeeth > 10 Then
                    Return 10
                Else
                    Return CShort(intNumberOfTeeth)
                End If
            ElseIf Teeth_To_Pattern = TeethToPattern.All Then
                Return CShort(intNumberOfTeeth)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gear lead equals the circular pitch, pi / DP * Inch, e.g. 0.31416 at DP 10 with Inch = 1.
    ''' The setter inverts the same formula into diametral pitch.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property dblGearLead() As Double
        Get
            Return Math.PI / dblDiametralPitch * Inch
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then
                dblDiametralPitch = Math.PI / Value * Inch
            End If
        End Set
    End Property

    ''' <summary>
    ''' The thread count multiplies the single-thread lead, so two threads at DP 10 give 0.62832 in.
    ''' The setter divides by intThreads before inverting.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property dblWormLead() As Double
        Get
            Return dblGearLead * intThreads
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then
                dblDiametralPitch = Math.PI / (Value / intThreads) * Inch
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lead angle from tan = lead / (pi * worm pitch diameter): lead 0.62832 and diameter 1 give
    ''' tan 0.2, or 11.31 degrees. It returns 0 when either input is 0, and every cosine-based
    ''' normal conversion then leaves values unscaled.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property dblWormHelixAngle() As Double
        Get
            Dim dblAngle As Double
            If dblWormPitchDiameter = 0 Or dblWormLead = 0 Then Return 0
            Dim dblTan As Double = dblWormLead / (Math.PI * dblWormPitchDiameter)
            dblAngle = Math.Atan(dblTan) / Constantes.DegToRad
            Return dblAngle
        End Get
        Set(ByVal value As Double)
            If Not blnLocked Then
                ' Keeps the lead and solves for the worm pitch diameter, e.g. 11.31 degrees with
                ' lead 0.62832 gives 0.62832 / (pi * 0.2) = 1.0.
                dblWormPitchDiameter = dblWormLead / (Math.PI * Math.Tan(value * Constantes.DegToRad))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Wheel pitch diameter is teeth / DP * Inch, e.g. 60 / 10 = 6 in. The setter keeps the tooth
    ''' count and changes pitch.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property dblPitchDiameter() As Double
        Get
            Return (intNumberOfTeeth) / dblDiametralPitch * Inch
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then
                dblDiametralPitch = intNumberOfTeeth / Value * Inch
            End If
        End Set
    End Property

    ''' <summary>
    ''' OD is the worm pitch diameter plus two worm addenda; the setter keeps the addendum and moves
    ''' the pitch diameter.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property dblWormOD() As Double
        Get
            Return dblAddendumWorm * 2 + dblWormPitchDiameter
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then
                dblWormPitchDiameter = Value - dblAddendumWorm * 2
            End If
        End Set
    End Property

    ''' <summary>
    ''' For double enveloping, the worm top follows a circle whose radius is the wheel pitch radius
    ''' minus the addendum, so at the chamfer the OD grows by twice the sagitta. Example: wheel
    ''' pitch diameter 6, addendum 0.1, worm length 1.5, chamfer 0.05 give radius 2.9 and half-chord
    ''' 0.7. The sagitta is 2.9 - sqrt(8.41 - 0.49) = 0.0858, so the result is 1.2 + 0.1715 =
    ''' 1.3715. A half-chord larger than the radius gives NaN.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    ReadOnly Property dblWormODatChamfer() As Double
        Get
            If Enveloping_System = Enveloping.Single_Enveloping Then
                Return dblWormOD
            Else
                Dim dblPitchRad As Double = dblPitchDiameter / 2 - dblAddendum
                Dim dblFlatRad As Double = dblWormLength / 2 - dblWormChamferDoubleEnveloping
                Dim dblRecess As Double = dblPitchRad - Math.Sqrt((dblPitchRad ^ 2 - dblFlatRad ^ 2))
                Return (dblRecess * 2 + dblWormOD)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same construction with the half-chord at a quarter of the worm length, which gives the
    ''' diameter midway along each half. With the numbers above the half-chord is 0.325 and the
    ''' sagitta 0.0183.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    ReadOnly Property dblWormODHalfWayToChamfer() As Double
        Get
            If Enveloping_System = Enveloping.Single_Enveloping Then
                Return dblWormOD
            Else
                Dim dblPitchRad As Double = dblPitchDiameter / 2 - dblAddendum
                Dim dblFlatRad As Double = dblWormLength / 4 - dblWormChamferDoubleEnveloping
                Dim dblRecess As Double = dblPitchRad - Math.Sqrt((dblPitchRad ^ 2 - dblFlatRad ^ 2))
                Return (dblRecess * 2 + dblWormOD)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Default worm pitch diameter is one inch. The setter ignores writes while locked, including
    ''' those made through derived setters such as Center_Distance, dblWormOD and dblWormHelixAngle.
    ''' </summary>
    Private m_dblWormPitchDiameter As Double = 1 * Inch
    <System.ComponentModel.Browsable(False)>
    Property dblWormPitchDiameter() As Double
        Get
            Return m_dblWormPitchDiameter
        End Get
        Set(ByVal Value As Double)
            If Not blnLocked Then
                m_dblWormPitchDiameter = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Adds both addendum modifications to the mean of the two pitch diameters, e.g. (1 + 6) / 2 =
    ''' 3.5 with no modification.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblCenterDistance() As Double
        Get
            Return (dblWormPitchDiameter + dblPitchDiameter) / 2 + dblAddendumModificationWheel + dblAddendumModificationWorm
        End Get
    End Property

    ''' <summary>
    ''' Only coarse-pitch ASA has a branch; any other standard falls out of the Select and returns
    ''' 0. Above 20 degrees of lead angle the circular-pitch term is scaled by the cosine of that
    ''' angle.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblGearODbyLeadAngles() As Double
        Get
            Select Case m_strGearStandard
                Case Standards.Coarse_Pitch_ASA_B6_9_1956
                    If dblWormHelixAngle <= 20 Then
                        Return dblPitchDiameter + 0.9549000000000001 * dblCirclePitch
                    Else
                        Return dblPitchDiameter + 0.9549000000000001 * dblCirclePitch * Math.Cos(dblWormHelixAngle * Constantes.DegToRad)
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Coarse ASA adds a circular-pitch term whose factor changes above two threads. Fine ASA
    ''' derives the OD from twice the center distance. The other standards compute a throated OD.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblGearOD() As Double
        Get
            Select Case m_strGearStandard
                Case Standards.Coarse_Pitch_ASA_B6_9_1956
                    If intThreads <= 2 Then
                        Return dblPitchDiameter + 2 * dblAddendum + 0.4775 * dblCirclePitch
                    Else
                        Return dblPitchDiameter + 2 * dblAddendum + 0.3183 * dblCirclePitch
                    End If
                Case Standards.Fine_Pitch_ASA_B6_9_1956
                    Return dblCenterDistance * 2 - dblWormPitchDiameter + 2 * dblAddendum
                Case Else
                    ' The radial distance is the throat radius about the worm axis (worm pitch
                    ' radius minus wheel addendum). The recess at a quarter of the face width is
                    ' capped at 0.707106781 of that radius, and the sagitta it gives is capped at
                    ' one addendum. Example: radius 0.4 and face width 1 give recess 0.25 and
                    ' sagitta 0.4 - sqrt(0.16 - 0.0625) = 0.0878, so the OD is 6 + 0.2 + 0.1755 =
                    ' 6.3755.
                    Dim dblRadialDist As Double = dblWormPitchDiameter / 2 - dblAddendumGear
                    Dim Flat As Double = dblGearFaceWidth / 4
                    Dim dblRecess As Double

                    If Flat > dblRadialDist * 0.707106781 Then
                        dblRecess = dblRadialDist * 0.707106781
                    Else
                        dblRecess = Flat
                    End If


                    Dim dblPitchDia As Double = dblPitchDiameter + dblAddendumGear * 2
                    Dim dblTempOD As Double = dblRadialDist - Math.Sqrt(dblRadialDist ^ 2 - dblRecess ^ 2)
                    If dblTempOD > dblAddendumGear Then dblTempOD = dblAddendumGear
                    Return dblPitchDia + dblTempOD * 2
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The ASA standards divide slot 1 by the cosine of the lead angle; the involute standards
    ''' return fixed normal angles of 25, 14.5 or 20 degrees.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblNormalPressureAngle() As Double
        Get
            Select Case m_strGearStandard
                Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                    ' Seeding 20 into an empty slot here and in dblPressureAngle makes both
                    ' getters agree from the first read.
                    If m_dblStream(1) = 0 Then m_dblStream(1) = 20
                    Return m_dblStream(1) / Math.Cos(dblWormHelixAngle * Constantes.DegToRad)
                Case Standards.Coarse_Pitch_Involute_25deg, Standards.Fine_Pitch_Involute_25deg
                    Return 25
                Case Standards.Fine_Pitch_Involute_14deg
                    Return 14.5
                Case Else
                    Return 20
            End Select
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblPressureAngle() As Double
        Get
            Select Case m_strGearStandard
                Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                    If m_dblStream(1) = 0 Then m_dblStream(1) = 20
                    Return m_dblStream(1)
                Case Else
                    ' For non-ASA standards the transverse angle comes from tan at = tan an / cos
                    ' of the lead angle, e.g. 20 degrees at 11.31 gives 20.36.
                    Return Math.Atan(Math.Tan(dblNormalPressureAngle * Constantes.DegToRad) / Math.Cos(dblWormHelixAngle * Constantes.DegToRad)) / Constantes.DegToRad
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The ASA branches use fixed circular-pitch factors and are the same in both systems. The
    ''' others divide the coefficient by axial or normal pitch and add the wheel modification, e.g.
    ''' 1 / 10 + 0 = 0.1 in.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblAddendumGear() As Double
        Get
            If Gear_System = GearSystem.Axial_System Then
                Select Case m_strGearStandard
                    Case Standards.Coarse_Pitch_ASA_B6_9_1956
                        If intThreads <= 2 Then
                            Return dblCirclePitch * 0.318
                        Else
                            Return dblCirclePitch * 0.286
                        End If
                    Case Standards.Fine_Pitch_ASA_B6_9_1956
                        'Worm wheel addendum is based on the normal circle pitch (transverse).
                        Return 0.3183 * dblCirclePitch * Math.Cos(dblWormHelixAngle * Constantes.DegToRad)

                    Case Else
                        Return dblAddendumCoef / dblDiametralPitch * Inch + dblAddendumModificationWheel
                End Select
            Else
                'Worm wheel..normal
                Select Case m_strGearStandard
                    Case Standards.Coarse_Pitch_ASA_B6_9_1956
                        If intThreads <= 2 Then
                            Return dblCirclePitch * 0.318
                        Else
                            Return dblCirclePitch * 0.286
                        End If
                    Case Standards.Fine_Pitch_ASA_B6_9_1956
                        'Worm wheel addendum is based on the normal circle pitch (transverse).
                        Return 0.3183 * dblCirclePitch * Math.Cos(dblWormHelixAngle * Constantes.DegToRad)

                    Case Else
                        Return dblAddendumCoef / dblDiametralPitchNormal * Inch + dblAddendumModificationWheel
                End Select
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblAddendum() As Double
        Get
            Return dblAddendumGear
        End Get
    End Property

    ''' <summary>
    ''' Mirrors dblAddendumGear but adds the worm modification, so worm and wheel addenda differ
    ''' only through their coefficients.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblAddendumWorm() As Double
        Get
            If Gear_System = GearSystem.Axial_System Then
                Select Case m_strGearStandard
                    Case Standards.Coarse_Pitch_ASA_B6_9_1956
                        If intThreads <= 2 Then
                            Return dblCirclePitch * 0.318
                        Else
                            Return dblCirclePitch * 0.286
                        End If
                    Case Standards.Fine_Pitch_ASA_B6_9_1956
                        'Worm addendum is based on the normal circle pitch (normal).
                        Return 0.3183 * dblCirclePitch * Math.Cos(dblWormHelixAngle * Constantes.DegToRad)
                    Case Else
                        Return dblAddendumCoef / dblDiametralPitch * Inch + dblAddendumModificationWorm
                End Select
            Else
                'Worm..norm
                Select Case m_strGearStandard
                    Case Standards.Coarse_Pitch_ASA_B6_9_1956
                        If intThreads <= 2 Then
                            Return dblCirclePitch * 0.318
                        Else
                            Return dblCirclePitch * 0.286
                        End If
                    Case Standards.Fine_Pitch_ASA_B6_9_1956
                        'Worm addendum is based on the normal circle pitch (normal).
                        Return 0.3183 * dblCirclePitch * Math.Cos(dblWormHelixAngle * Constantes.DegToRad)
                    Case Else
                        Return dblAddendumCoef / dblDiametralPitchNormal * Inch + dblAddendumModificationWorm
                End Select
            End If

        End Get
    End Property

    ''' <summary>
    ''' ASA takes whole depth minus addendum. The involute standards take (addendum + clearance
    ''' coefficient) / pitch, plus 0.002 * Inch for fine pitch, minus the wheel modification, so
    ''' addendum plus dedendum stays fixed as the modification changes. Example, coarse 20 degrees
    ''' at DP 10: (1 + 0.25) / 10 = 0.125 in.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblDedendumGear() As Double
        Get
            If Gear_System = GearSystem.Axial_System Then
                Select Case m_strGearStandard
                    Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                        Return dblWholeDepth - dblAddendum
                    Case Standards.Fine_Pitch_Involute_14deg, Standards.Fine_Pitch_Involute_20deg, Standards.Fine_Pitch_Involute_25deg
                        Return (dblAddendumCoef + dblClearanceCoef) / dblDiametralPitch * Inch + 0.002 * Inch - dblAddendumModificationWheel
                    Case Standards.Stub_Involute_20deg, Standards.Coarse_Pitch_Involute_25deg
                        Return (dblAddendumCoef + dblClearanceCoef) / dblDiametralPitch * Inch - dblAddendumModificationWheel
                    Case Else
                        Return (dblAddendumCoef + dblClearanceCoef) / dblDiametralPitch * Inch - dblAddendumModificationWheel
                End Select
            Else
                'Wheels dedendum...normal
                Select Case m_strGearStandard
                    Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                        Return dblWholeDepth - dblAddendum
                    Case Standards.Fine_Pitch_Involute_14deg, Standards.Fine_Pitch_Involute_20deg, Standards.Fine_Pitch_Involute_25deg
                        Return (dblAddendumCoef + dblClearanceCoef) / dblDiametralPitchNormal * Inch + 0.002 * Inch - dblAddendumModificationWheel
                    Case Else
                        Return (dblAddendumCoef + dblClearanceCoef) / dblDiametralPitchNormal * Inch - dblAddendumModificationWheel
                End Select
            End If
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblDedendum() As Double
        Get
            Return dblDedendumGear
        End Get
    End Property

    ''' <summary>
    ''' Worm version of dblDedendumGear, subtracting the worm modification. The ASA branch subtracts
    ''' dblAddendum, which returns the wheel addendum.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblDedendumWorm() As Double
        Get
            If Gear_System = GearSystem.Axial_System Then
                Select Case m_strGearStandard
                    Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                        Return dblWholeDepth - dblAddendum
                    Case Standards.Fine_Pitch_Involute_14deg, Standards.Fine_Pitch_Involute_20deg, Standards.Fine_Pitch_Involute_25deg
                        Return (dblAddendumCoef + dblClearanceCoef) / dblDiametralPitch * Inch + 0.002 * Inch - dblAddendumModificationWorm
                    Case Standards.Stub_Involute_20deg, Standards.Coarse_Pitch_Involute_25deg
                        Return (dblAddendumCoef + dblClearanceCoef) / dblDiametralPitch * Inch - dblAddendumModificationWorm
                    Case Else
                        Return (dblAddendumCoef + dblClearanceCoef) / dblDiametralPitch * Inch - dblAddendumModificationWorm
                End Select
            Else
                'worm normal
                Select Case m_strGearStandard
                    Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                        Return dblWholeDepth - dblAddendum
                    Case Standards.Fine_Pitch_Involute_14deg, Standards.Fine_Pitch_Involute_20deg, Standards.Fine_Pitch_Involute_25deg
                        Return (dblAddendumCoef + dblClearanceCoef) / dblDiametralPitchNormal * Inch + 0.002 * Inch - dblAddendumModificationWorm
                    Case Else
                        Return (dblAddendumCoef + dblClearanceCoef) / dblDiametralPitchNormal * Inch - dblAddendumModificationWorm
                End Select
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the transverse pressure angle, e.g. 6 * cos 20.36 = 5.625.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblBaseDiameter() As Double
        Get
            Return dblPitchDiameter * Math.Cos(dblPressureAngle * Constantes.DegToRad)
        End Get
    End Property

    ''' <summary>
    ''' e.g. 6 - 2 * 0.125 = 5.75 at DP 10 with 60 teeth.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblMinorDiameter() As Double
        Get
            Return dblPitchDiameter - (dblDedendumGear * 2)
        End Get
    End Property

    Private m_dblBacklash As Double = 0
    <System.ComponentModel.Browsable(False)>
    Property dblBacklashGear() As Double
        Get
            Return m_dblBacklash
        End Get
        Set(ByVal Value As Double)
            m_dblBacklash = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Property dblBacklashWorm() As Double
        Get
            Return m_dblStream(0)
        End Get
        Set(ByVal Value As Double)
            m_dblStream(0) = Value
        End Set
    End Property

    ''' <summary>
    ''' Half the circular pitch, plus 2 * tan(transverse angle) * wheel modification, minus
    ''' backlash. With DP 10 and no modification or backlash this is 0.15708 in.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblToothThicknessGear() As Double
        Get
            Return Math.PI / 2 * Inch / dblDiametralPitch + Math.Tan(dblPressureAngle * Constantes.DegToRad) * dblAddendumModificationWheel * 2 - dblBacklashGear
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblToothThickness() As Double
        Get
            Return dblToothThicknessGear
        End Get
    End Property

    ''' <summary>
    ''' Worm counterpart, using the worm modification and the worm backlash.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblToothThicknessWorm() As Double
        Get
            Return Math.PI / 2 * Inch / dblDiametralPitch + Math.Tan(dblPressureAngle * Constantes.DegToRad) * dblAddendumModificationWorm * 2 - dblBacklashWorm
        End Get
    End Property

    ''' <summary>
    ''' Delegates to Formulas.GetTrueInvoluteFormDiameter with this object; drawn as the third
    ''' auxiliary circle.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblFormDiameter() As Double
        Get
            Return Formulas.GetTrueInvoluteFormDiameter(Me)
        End Get
    End Property

    ''' <summary>
    ''' The ASA standards always read 0 even if a coefficient is stored, which zeroes every
    ''' modification term for them.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property dblAddModCoef_Wheel() As Double
        Get
            Select Case m_strGearStandard
                Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                    Return 0
                Case Else
                    Return m_dblAddModCoef
            End Select
        End Get
        Set(value As Double)
            m_dblAddModCoef = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property dblAddModCoef_Worm() As Double
        Get
            Select Case m_strGearStandard
                Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                    Return 0
                Case Else
                    Return m_dblStream(5)
            End Select
        End Get
        Set(value As Double)
            m_dblStream(5) = value
        End Set
    End Property

    ''' <summary>
    ''' Fixed at 1.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblHelicalFactor() As Double
        Get
            Return 1
        End Get
    End Property
    ''' <summary>
    ''' ASA uses circular-pitch factors, the fine-pitch form adding 0.002 * Inch; the others use (2a
    ''' + c) / DP, e.g. (2 + 0.25) / 10 = 0.225 in. The setter returns at once, so assignments are
    ''' ignored.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property dblWholeDepth() As Double
        Get
            Select Case m_strGearStandard
                Case Standards.Coarse_Pitch_ASA_B6_9_1956
                    If intThreads <= 2 Then
                        Return dblCirclePitch * 0.686
                    Else
                        Return dblCirclePitch * 0.623
                    End If
                Case Standards.Fine_Pitch_ASA_B6_9_1956
                    Return (0.7003 * dblCirclePitch * Math.Cos(dblWormHelixAngle * Constantes.DegToRad) + 0.002 * Inch)
                Case Else
                    Return (2 * dblAddendumCoef + dblClearanceCoef) / dblDiametralPitch * Inch
            End Select
        End Get
        Set(ByVal value As Double)
            Return

        End Set
    End Property
    ''' <summary>
    ''' Fillet coefficient over pitch, e.g. 0.3 / 10 = 0.03 in. Assignments are ignored.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property dblFilletRadius() As Double
        Get
            Return dblFilletCoef / dblDiametralPitch * Inch
        End Get

        Set(ByVal value As Double)
            Return

        End Set
    End Property

    ''' <summary>
    ''' Same formula as dblGearLead. The setter converts back to diametral pitch without a lock
    ''' check.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property dblCirclePitch() As Double
        Get
            Return Math.PI / dblDiametralPitch * Inch
        End Get
        Set(ByVal Value As Double)
            dblDiametralPitch = Math.PI / Value * Inch
        End Set
    End Property
#End Region 'Public Functions
#Region " Read/Write Properties "
    ''' <summary>
    ''' The ASA standards return 0, which makes the coefficient-based normal addendum and
    ''' modification lengths vanish for them; stub gives 0.8 and every other standard 1.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblAddendumCoef() As Double
        Get
            Select Case m_strGearStandard
                Case Standards.Coarse_Pitch_ASA_B6_9_1956
                    If intThreads <= 2 Then
                        Return (0)
                    Else
                        Return 0
                    End If
                Case Standards.Fine_Pitch_ASA_B6_9_1956
                    Return 0 'N/A
                Case Standards.Stub_Involute_20deg
                    Return (0.8)
                Case Else
                    Return 1
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Every Standards member has its own branch; only DIN_867 depends on the DIN 3972 profile.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblClearanceCoef() As Double
        Get
            Select Case m_strGearStandard
                Case Standards.Coarse_Pitch_ASA_B6_9_1956
                    If intThreads <= 2 Then
                        Return 0
                    Else
                        Return 0
                    End If
                Case Standards.Fine_Pitch_ASA_B6_9_1956
                    Return 0
                Case Standards.Coarse_Pitch_Involute_20deg
                    Return 0.25
                Case Standards.Coarse_Pitch_Involute_25deg
                    Return (0.25)
                Case Standards.DIN_867
                    Select Case DIN_3972_Profile
                        Case DIN3972Profiles.Profile_I
                            Return (0.167)
                        Case DIN3972Profiles.Profile_II
                            Return (0.25)
                        Case Else
                            Return (0.25)
                    End Select
                Case Standards.Fine_Pitch_Involute_14deg
                    Return 0.2
                Case Standards.Fine_Pitch_Involute_20deg
                    Return 0.2
                Case Standards.Fine_Pitch_Involute_25deg
                    Return 0.2
                Case Standards.Stub_Involute_20deg
                    Return (0.2)
            End Select
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblFilletCoef() As Double
        Get
            Select Case m_strGearStandard
                Case Standards.Fine_Pitch_ASA_B6_9_1956, Standards.Coarse_Pitch_ASA_B6_9_1956
                    Return 0.25
                Case Standards.Coarse_Pitch_Involute_20deg, Standards.Coarse_Pitch_Involute_25deg, Standards.DIN_867
                    Return 0.3
                Case Standards.Fine_Pitch_Involute_14deg, Standards.Fine_Pitch_Involute_20deg, Standards.Fine_Pitch_Involute_25deg
                    Return 0.3
                Case Standards.Stub_Involute_20deg
                    Return 0.26666
            End Select
        End Get
    End Property
    Private m_dblGearFaceWidth As Double = 1 * Inch
    <System.ComponentModel.Browsable(False)>
    Public Property dblWormBore() As Double
        Get
            Return m_dblWormBore
        End Get
        Set(ByVal Value As Double)
            m_dblWormBore = Value
        End Set
    End Property

    ''' <summary>
    ''' With a 6 in wheel, a double-enveloping worm accepts lengths up to 3 in and silently keeps
    ''' its old length above that.
    ''' </summary>
    Private m_dblWormLength As Double = 1.5 * Inch
    <System.ComponentModel.Browsable(False)>
    Public Property dblWormLength() As Double
        Get
            Return m_dblWormLength
        End Get
        Set(ByVal Value As Double)
            If Value > 0 Then
                If Enveloping_System = Enveloping.Double_Enveloping Then
                    If Value <= dblPitchDiameter / 2 Then
                        m_dblWormLength = Value
                    End If
                Else
                    m_dblWormLength = Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Diametral pitch is the central stored value and is always per inch; each length derived from
    ''' it multiplies by Inch, so SwitchUnits does not rescale it.
    ''' </summary>
    Private m_dblDiametralPitch As Double = 10
    <System.ComponentModel.Browsable(False)>
    Public Property dblDiametralPitch() As Double
        Get
            Return m_dblDiametralPitch
        End Get
        Set(ByVal Value As Double)
            m_dblDiametralPitch = Value
        End Set
    End Property

    ''' <summary>
    ''' Normal pitch is transverse pitch over the cosine of the lead angle, e.g. 10 / 0.9806 =
    ''' 10.198.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblDiametralPitchNormal() As Double
        Get
            Return dblDiametralPitch / Math.Cos(dblWormHelixAngle * Constantes.DegToRad)
        End Get
    End Property
    ''' <summary>
    ''' Module in millimetres whatever the current unit: DP 10 gives 2.54.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property dblModule() As Double
        Get
            Return (25.4 / dblDiametralPitch)
        End Get
        Set(ByVal Value As Double)
            dblDiametralPitch = 25.4 / Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblModuleNormal() As Double
        Get
            Return dblModule * Math.Cos(dblWormHelixAngle * Constantes.DegToRad)
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblFaceWidth() As Double
        Get
            Return m_dblGearFaceWidth
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property dblGearFaceWidth() As Double
        Get
            Return m_dblGearFaceWidth
        End Get
        Set(ByVal Value As Double)
            If Value > 0 Then
                m_dblGearFaceWidth = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Half the face width; PartCADGear passes it to the hub sketches for both sides.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblMidPlane() As Double
        Get
            Return dblGearFaceWidth / 2
        End Get
    End Property
    ''' <summary>
    ''' 5.56 percent of the wheel face width, e.g. 0.0556 in on a 1 in face. The single-enveloping
    ''' worm preview and worm blank profile use this same wheel-based value.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblChamfer() As Double
        Get
            Return dblGearFaceWidth * 0.0556 '' 5.56 percent - All standards 
        End Get
    End Property
    ''' <summary>
    ''' Half a module converted from mm to current units, e.g. module 2.54 gives 0.05 in.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblWormChamferDoubleEnveloping() As Double
        Get
            Return dblModule * 0.5 / 25.4 * Inch
        End Get
    End Property
    ''' <summary>
    ''' Where the throat arc (radius dblAddendumRadius, centered at the center distance) meets the
    ''' outside diameter, measured along the wheel axis. The arc's depth below that center is CD -
    ''' OD / 2; ArcCos of its ratio to the radius gives the angle, and the sine gives the
    ''' half-chord. With CD 3.5, OD 6.3755 and radius 0.4, the ratio is 0.7806 and the result is
    ''' 0.25, the same recess dblGearOD used.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblStartOfReliefRadius() As Double
        Get
            Dim AdjacentSide As Double = ((dblCenterDistance - dblGearOD / 2) / dblAddendumRadius)
            AdjacentSide = Formulas.ArcCos(AdjacentSide)
            Return (dblAddendumRadius * Math.Sin(AdjacentSide))
        End Get
    End Property
    ''' <summary>
    ''' Throat arc radius, e.g. 0.5 - 0.1 = 0.4.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblAddendumRadius() As Double
        Get
            Return (dblWormPitchDiameter / 2 - dblAddendumGear)
        End Get
    End Property
    ''' <summary>
    ''' Default 60 teeth. The setter keeps 1 to 999 and drops any other value.
    ''' </summary>
    Private m_intNumberOfTeeth As Integer = 60
    <System.ComponentModel.Browsable(False)>
    Public Property intNumberOfTeeth() As Integer
        Get
            Return m_intNumberOfTeeth
        End Get
        Set(ByVal Value As Integer)
            If Value < 1000 And Value > 0 Then
                m_intNumberOfTeeth = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Default two threads. The setter clamps to 1..20. While double enveloping, the getter also
    ''' clamps to 6 and writes that back, so switching to single enveloping later does not restore a
    ''' higher count.
    ''' </summary>
    Private m_intThreads As Integer = 2
    <System.ComponentModel.Browsable(False)>
    Public Property intThreads() As Integer
        Get
            If Enveloping_System = Enveloping.Double_Enveloping Then
                If m_intThreads > 6 Then
                    m_intThreads = 6
                End If
            End If
            Return m_intThreads
        End Get
        Set(ByVal Value As Integer)
            If Value < 1 Then Value = 1
            If Value > 20 Then Value = 20
            m_intThreads = Value
        End Set
    End Property

    Private m_Direction As Direction = Direction.Right_Hand
    ''' <summary>
    ''' Right hand reads as true; the worm helix preview passes it directly and the wheel preview
    ''' passes its negation.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    ReadOnly Property blnCCW() As Boolean
        Get
            If m_Direction = Direction.Right_Hand Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Tooth point cache, not serialized and refilled by Formulas.CreateToothArray.
    ''' </summary>
    <NonSerialized()> Private m_dblDB(1) As Double
    ''' <summary>
    ''' While a model is being created the array is always regenerated. Otherwise it is regenerated
    ''' unless blnDoNotRecalculate or blnMouseDownSmoothing is set, in which case the previous array
    ''' is returned as it stands.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property myDB() As Double()
        Get
            If Startup.objDraleLor.blnCreatingModel = False Then
                If blnDoNotRecalculate = True Or blnMouseDownSmoothing = True Then
                Else
                    Formulas.CreateToothArray(Me, m_dblDB, False, 0, 0, False)
                End If
            Else
                Formulas.CreateToothArray(Me, m_dblDB, False, 0, 0, False)
            End If
            Return m_dblDB
        End Get
    End Property
#End Region 'Read/Write Properties

    Private m_sngX(0) As Single
    Private m_sngY(0) As Single
    Private m_sngZ(0) As Single
    Private m_dblRPM(0) As Double
    Private m_dblRPMInput As Double


    ''' <summary>
    ''' Many formulas branch on these members, and their order fixes the integer value that
    ''' Gear_Standard holds.
    ''' </summary>
    Public Enum Standards
        Fine_Pitch_ASA_B6_9_1956
        Coarse_Pitch_ASA_B6_9_1956
        Stub_Involute_20deg
        Coarse_Pitch_Involute_20deg
        Coarse_Pitch_Involute_25deg
        Fine_Pitch_Involute_14deg
        Fine_Pitch_Involute_20deg
        Fine_Pitch_Involute_25deg
        DIN_867
    End Enum

    Public Enum GearSystem
        Axial_System
        Normal_System
    End Enum

    Public Enum Pitches
        Diametral
        Modules
    End Enum

    ''' <summary>
    ''' Stored as its integer in slot 0, so member order decides what a saved profile means.
    ''' </summary>
    Public Enum DIN3972Profiles
        Profile_I
        Profile_II
    End Enum

    <NonSerialized()> Dim Planet_Mode As Options.PlanetMode = Options.PlanetMode.None

    ''' <summary>
    ''' Stored as its integer in slot 4; the first member is what an untouched slot reads as.
    ''' </summary>
    Public Enum Enveloping
        Single_Enveloping
        Double_Enveloping
    End Enum

    Public Enum Direction
        Right_Hand
        Left_hand
    End Enum

    ''' <summary>
    ''' Stored as its integer in slot 6 and cast to PartFeaturesALL.WormWheelCutType by value, so
    ''' member order matters on both sides.
    ''' </summary>
    Public Enum CutMethod
        Loft
        Cavity
    End Enum

    ''' <summary>
    ''' Rebuilds four concentric construction circles at the origin on every read: pitch, base, form
    ''' and minor diameter. Each has a diameter dimension whose label sits at a decreasing height of
    ''' 1, 0.75, 0.5 and 0.25 times the pitch diameter. The setter stores into m_colAuxiliarySketch,
    ''' which this getter does not read.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property colAuxiliarySketchGear() As Microsoft.VisualBasic.Collection
        Get
            Dim col3 As New Microsoft.VisualBasic.Collection
            Dim objCircle As New CircleCI

            col3.Add(New CircleCI)
            ' Each circle is added first and then fetched back as the last item, so it is
            ' configured in place inside the collection.
            objCircle = CType(col3.Item(col3.Count), CircleCI)
            objCircle.Xc = 0
            objCircle.Yc = 0
            objCircle.Zc = 0
            objCircle.Diameter = dblPitchDiameter
            objCircle.DimensionName(0) = "PitchDiameter"
            objCircle.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter 'Diameter
            objCircle.DimX(0) = dblPitchDiameter
            objCircle.DimY(0) = dblPitchDiameter
            objCircle.Construction = True
            objCircle.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Concentric
            objCircle.DimensionPartner(1) = 0

            col3.Add(New CircleCI)
            objCircle = CType(col3.Item(col3.Count), CircleCI)
            objCircle.Xc = 0
            objCircle.Yc = 0
            objCircle.Zc = 0
            objCircle.Diameter = dblBaseDiameter
            objCircle.DimensionName(0) = "Base Diameter"
            objCircle.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter 'Diameter
            objCircle.DimX(0) = dblPitchDiameter
            objCircle.DimY(0) = dblPitchDiameter * 0.75
            objCircle.Construction = True
            objCircle.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Concentric
            objCircle.DimensionPartner(1) = 0

            col3.Add(New CircleCI)
            objCircle = CType(col3.Item(col3.Count), CircleCI)
            objCircle.Xc = 0
            objCircle.Yc = 0
            objCircle.Zc = 0
            objCircle.Diameter = dblFormDiameter
            objCircle.DimensionName(0) = "Form Diameter"
            objCircle.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter 'Diameter
            objCircle.DimX(0) = dblPitchDiameter
            objCircle.DimY(0) = dblPitchDiameter * 0.5
            objCircle.Construction = True
            objCircle.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Concentric
            objCircle.DimensionPartner(1) = 0

            col3.Add(New CircleCI)
            objCircle = CType(col3.Item(col3.Count), CircleCI)
            objCircle.Xc = 0
            objCircle.Yc = 0
            objCircle.Zc = 0
            objCircle.Diameter = dblMinorDiameter
            objCircle.DimensionName(0) = "Minor Diameter"
            objCircle.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter 'Diameter
            objCircle.DimX(0) = dblPitchDiameter
            objCircle.DimY(0) = dblPitchDiameter * 0.25
            objCircle.Construction = True
            objCircle.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Concentric
            objCircle.DimensionPartner(1) = 0
            Return col3
        End Get
        Set(ByVal Value As Microsoft.VisualBasic.Collection)
            m_colAuxiliarySketch = Value
        End Set
    End Property

    ''' <summary>
    ''' A single construction circle at the worm pitch diameter. Its setter writes the same
    ''' m_colAuxiliarySketch field as the gear version.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property colAuxiliarySketchWorm() As Microsoft.VisualBasic.Collection
        Get
            Dim col3 As New Microsoft.VisualBasic.Collection
            Dim objCircle As New CircleCI

            Dim sngInch As Single

            sngInch = Inch

            col3.Add(New CircleCI)
            objCircle = CType(col3.Item(col3.Count), CircleCI)
            objCircle.Xc = 0
            objCircle.Yc = 0
            objCircle.Zc = 0
            objCircle.Diameter = dblWormPitchDiameter
            objCircle.DimensionName(0) = "PitchDiameter"
            objCircle.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter 'Diameter
            objCircle.DimX(0) = dblWormPitchDiameter
            objCircle.DimY(0) = dblWormPitchDiameter
            objCircle.Construction = True
            objCircle.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Concentric
            objCircle.DimensionPartner(1) = 0

            Return col3
        End Get
        Set(ByVal Value As Microsoft.VisualBasic.Collection)
            m_colAuxiliarySketch = Value
        End Set
    End Property

    Public Bushing As NorlaTo.Bushing = New NorlaTo.Bushing

    Private m_colAuxiliarySketch As Microsoft.VisualBasic.Collection

    ''' <summary>
    ''' Sets only the name; all other state comes from field initialisers and the base class.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        strName = Name
    End Sub

    ''' <summary>
    ''' Rescales stored lengths after a unit change. It proceeds only when Value equals the current
    ''' Units, which holds when the Units setter calls it after updating m_intUnits. Diametral pitch
    ''' and the tooth and thread counts carry no unit and are left alone.
    ''' </summary>
    Public Sub SwitchUnits(ByVal Value As ciUnits)

        If Not Value = Units Then Exit Sub

        Dim dblMultiplier As Single

        ' The factor depends on Inch: 0.03937008 when Inch equals 1, otherwise 25.4. Every length
        ' below is multiplied by it, so a 1 in worm pitch diameter becomes 25.4 under the second
        ' factor.
        If Inch = 1 Then
            dblMultiplier = 0.03937008!
        Else
            dblMultiplier = 25.4
        End If


        With Me
            ' Writes go through the property setters, so their guards still apply: the worm pitch
            ' diameter is skipped while locked, and dblWormLength and dblGearFaceWidth drop a
            ' non-positive result.
            .dblWormPitchDiameter *= dblMultiplier
            .dblWormLength *= dblMultiplier
            .dblWormBore *= dblMultiplier
            .dblGearFaceWidth *= dblMultiplier

            'Chamfer, bore and hubs
            .dblWormBoreChamfer *= dblMultiplier
            .dblBoreChamfer = .dblBoreChamfer + 1 - 1
        End With
        ' Bore, bore chamfer and the hub diameter, fillet and projection for both sides are scaled
        ' by the same factor.
        dblBore(Me) *= dblMultiplier
        dblBoreChamfer *= dblMultiplier
        dblHubDiameterSide(1) *= dblMultiplier
        dblHubFilletSide(1) *= dblMultiplier
        dblHubProjectionSide(1) *= dblMultiplier
        dblHubDiameterSide(2) *= dblMultiplier
        dblHubFilletSide(2) *= dblMultiplier
        dblHubProjectionSide(2) *= dblMultiplier

    End Sub

    ''' <summary>
    ''' Draws the worm unless only the wheel is requested, choosing the revolve routine by
    ''' enveloping system. It then draws the wheel body, tooth paths and hub unless only the worm is
    ''' requested, with the hub placed at the center distance and the east-west angle turned by 90
    ''' degrees.
    ''' </summary>
    Public Sub DrawWormGearSet(ByVal WGS As WormGearSet, ByVal myAP As AssyPosition, ByVal G As System.Drawing.Graphics, ByVal myPen As System.Drawing.Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)

        If Create_Worm_and_or_Wheel = CreateWormWheel.Both Or Create_Worm_and_or_Wheel = CreateWormWheel.Worm_Only Then
            If Enveloping_System = Enveloping.Single_Enveloping Then
                DrawWormRevolve(WGS, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
            Else 'Enveloping_System = Enveloping.Double_Enveloping
                DrawWormRevolveDoubleEnveloping(WGS, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
            End If
        End If

        If Create_Worm_and_or_Wheel = CreateWormWheel.Both Or Create_Worm_and_or_Wheel = CreateWormWheel.Wheel_Only Then
            DrawWormGearRevolve(WGS, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
            DrawGearTeeth(WGS, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
            DrawRoutines.DrawHub(G, WGS, myAP, WGS.dblCenterDistance, myAP.sngMateAngle, 0, sngEW + 90, sngNS, Scale, myPen, 1)
        End If


    End Sub

    ''' <summary>
    ''' Draws dashed cycloidal tooth lines around the wheel, then one worm tooth section and one
    ''' wheel tooth section.
    ''' </summary>
    Public Sub DrawGearTeeth(ByVal WGS As WormGearSet, ByVal myAP As AssyPosition, ByVal G As System.Drawing.Graphics, ByVal myPen As System.Drawing.Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)

        Dim shtTooth As Short
        Dim objCenterPen As New System.Drawing.Pen(System.Drawing.Color.FromArgb(objOptions.Color_Pitch_Line_Intensity.GetHashCode(), objOptions.Color_Pitch_Line), 1 / G.DpiX)
        Dim dash1 As Single() = {2, 2, 15, 2, 2, 2}
        objCenterPen.DashPattern = dash1

        Dim WormRotationAngle, WheelRotationAngle As Single

        Dim dblOrientation As Single

        ' Worm rotation across half the face width is the axial travel face width * tan(lead
        ' angle) / 2 divided by the gear lead and the thread count. Wheel rotation per worm turn
        ' is threads / teeth, e.g. 2 / 60, negated for a left-hand set.
        WormRotationAngle = CSng((WGS.dblGearFaceWidth * Math.Tan(WGS.dblWormHelixAngle * Constantes.DegToRad) / 2) / WGS.dblGearLead / WGS.intThreads)
        WheelRotationAngle = CSng(WGS.intThreads / WGS.intNumberOfTeeth)
        If WGS.Direction_Gear = Direction.Left_hand Then
            WheelRotationAngle = -WheelRotationAngle
        End If

        If WGS.dblGearFaceWidth < 0.05 Then WGS.dblGearFaceWidth = WGS.dblGearFaceWidth + 1 - 1

        ' Skipped while the mouse-down smoothing flag is set. The loop runs teeth + 1 times with
        ' orientation stepping 360 / teeth from 0 to 360 degrees, so the last pass lands on the
        ' first.
        If blnMouseDownSmoothing = False Then
            For shtTooth = 0 To WGS.intNumberOfTeeth
                dblOrientation = shtTooth / WGS.intNumberOfTeeth * 360
                ' Each tooth gets two curves, with 1 and -1 as the side argument. The diameter
                ' passed is the worm pitch diameter enlarged by twice the wheel modification.
                DrawRoutines.DrawCycloidalHelix(G, objCenterPen, WGS.dblWormPitchDiameter + 2 * WGS.dblAddendumModificationWheel, WGS.dblCenterDistance, -myAP.dblZ, WGS.intThreads, WGS.intNumberOfTeeth, WormRotationAngle, 90, 1, Not WGS.blnCCW, -myAP.dblX, -myAP.dblY, -myAP.dblZ, -myAP.sngMateCompensateAngle * WheelRotationAngle, myAP.sngMateAngle, sngEW, sngNS, dblOrientation, 60, Scale / WGS.Inch, 0.25)
                DrawRoutines.DrawCycloidalHelix(G, objCenterPen, WGS.dblWormPitchDiameter + 2 * WGS.dblAddendumModificationWheel, WGS.dblCenterDistance, -myAP.dblZ, WGS.intThreads, WGS.intNumberOfTeeth, WormRotationAngle, 90, -1, Not WGS.blnCCW, -myAP.dblX, -myAP.dblY, -myAP.dblZ, -myAP.sngMateCompensateAngle * WheelRotationAngle, myAP.sngMateAngle, sngEW, sngNS, dblOrientation, 60, Scale / WGS.Inch, 0.25)
            Next
        End If

        DrawWormTooth(WGS, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        DrawWheelTooth(WGS, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        objCenterPen.Dispose()

    End Sub
    ''' <summary>
    ''' Draws the display worm tooth twice, half a circular pitch either side of the axis, as
    ''' straight segments through the endpoints of its first five entities; the arcs appear as
    ''' chords.
    ''' </summary>
    Public Sub DrawWormTooth(ByVal WGS As WormGearSet, ByVal myAP As AssyPosition, ByVal G As System.Drawing.Graphics, ByVal myPen As System.Drawing.Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        Dim objCollection As Microsoft.VisualBasic.Collection
        Dim objLine1, objLine2, objLine3 As LineCI
        Dim objArc2, objArc4 As ArcByCSECI
        Dim dblY As Single

        ' False selects the display profile, without the 1.25 tip extension or the lead offset.
        ' The casts below rely on colWormToothEntities adding line, arc, line, arc, line in that
        ' order.
        objCollection = colWormToothEntities(False)

        objLine1 = CType(objCollection.Item(1), LineCI)
        objArc2 = CType(objCollection.Item(2), ArcByCSECI)
        objLine2 = CType(objCollection.Item(3), LineCI)
        objArc4 = CType(objCollection.Item(4), ArcByCSECI)
        objLine3 = CType(objCollection.Item(5), LineCI)

        'Specific to worm gear sets

        dblY = CSng(WGS.dblCirclePitch / 2)


        ' Points are passed as (Z, X, Y - offset), turning the sketch frame into the drawing
        ' frame. The connecting calls join each line's end to the next line's start across the
        ' arcs.
        DrawRoutines.DrawLine3dRev2(G, myPen, objLine1.Zs, objLine1.Xs, objLine1.Ys - dblY, objLine1.Ze, objLine1.Xe, objLine1.Ye - dblY, 0, 0, 0, 0, 0, sngEW, sngNS, myAP.sngMateAngle * Constantes.DegToRad, Scale / WGS.Inch, 1)
        DrawRoutines.DrawLine3dRev2(G, myPen, objLine1.Ze, objLine1.Xe, objLine1.Ye - dblY, objLine2.Zs, objLine2.Xs, objLine2.Ys - dblY, 0, 0, 0, 0, 0, sngEW, sngNS, myAP.sngMateAngle * Constantes.DegToRad, Scale / WGS.Inch, 1)
        DrawRoutines.DrawLine3dRev2(G, myPen, objLine2.Zs, objLine2.Xs, objLine2.Ys - dblY, objLine2.Ze, objLine2.Xe, objLine2.Ye - dblY, 0, 0, 0, 0, 0, sngEW, sngNS, myAP.sngMateAngle * Constantes.DegToRad, Scale / WGS.Inch, 1)
        DrawRoutines.DrawLine3dRev2(G, myPen, objLine2.Ze, objLine2.Xe, objLine2.Ye - dblY, objLine3.Zs, objLine3.Xs, objLine3.Ys - dblY, 0, 0, 0, 0, 0, sngEW, sngNS, myAP.sngMateAngle * Constantes.DegToRad, Scale / WGS.Inch, 1)
        DrawRoutines.DrawLine3dRev2(G, myPen, objLine3.Zs, objLine3.Xs, objLine3.Ys - dblY, objLine3.Ze, objLine3.Xe, objLine3.Ye - dblY, 0, 0, 0, 0, 0, sngEW, sngNS, myAP.sngMateAngle * Constantes.DegToRad, Scale / WGS.Inch, 1)

        DrawRoutines.DrawLine3dRev2(G, myPen, objLine1.Zs, objLine1.Xs, objLine1.Ys + dblY, objLine1.Ze, objLine1.Xe, objLine1.Ye + dblY, 0, 0, 0, 0, 0, sngEW, sngNS, myAP.sngMateAngle * Constantes.DegToRad, Scale / WGS.Inch, 1)
        DrawRoutines.DrawLine3dRev2(G, myPen, objLine1.Ze, objLine1.Xe, objLine1.Ye + dblY, objLine2.Zs, objLine2.Xs, objLine2.Ys + dblY, 0, 0, 0, 0, 0, sngEW, sngNS, myAP.sngMateAngle * Constantes.DegToRad, Scale / WGS.Inch, 1)
        DrawRoutines.DrawLine3dRev2(G, myPen, objLine2.Zs, objLine2.Xs, objLine2.Ys + dblY, objLine2.Ze, objLine2.Xe, objLine2.Ye + dblY, 0, 0, 0, 0, 0, sngEW, sngNS, myAP.sngMateAngle * Constantes.DegToRad, Scale / WGS.Inch, 1)
        DrawRoutines.DrawLine3dRev2(G, myPen, objLine2.Ze, objLine2.Xe, objLine2.Ye + dblY, objLine3.Zs, objLine3.Xs, objLine3.Ys + dblY, 0, 0, 0, 0, 0, sngEW, sngNS, myAP.sngMateAngle * Constantes.DegToRad, Scale / WGS.Inch, 1)
        DrawRoutines.DrawLine3dRev2(G, myPen, objLine3.Zs, objLine3.Xs, objLine3.Ys + dblY, objLine3.Ze, objLine3.Xe, objLine3.Ye + dblY, 0, 0, 0, 0, 0, sngEW, sngNS, myAP.sngMateAngle * Constantes.DegToRad, Scale / WGS.Inch, 1)

    End Sub
    ''' <summary>
    ''' Draws the wheel tooth spline as a polyline through its x,y pairs, each pair mapped to (0,
    ''' -y, x).
    ''' </summary>
    Public Sub DrawWheelTooth(ByVal WGS As WormGearSet, ByVal myAP As AssyPosition, ByVal G As System.Drawing.Graphics, ByVal myPen As System.Drawing.Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        Dim objCollection As Microsoft.VisualBasic.Collection
        Dim objSpline As SplineCI
        Dim dbl2 As System.Array
        Dim shtCount As Short

        objCollection = colWheelToothEntities(0, False)

        objSpline = CType(objCollection.Item(1), SplineCI)

        dbl2 = objSpline.DB

        ' Stops at Length - 3 so the pair at +2 and +3 always exists; with an odd number of values
        ' the final single value is left out.
        For shtCount = 0 To dbl2.Length - 3 Step 2
            DrawRoutines.DrawLine3dRev2(G, myPen, 0, -dbl2(shtCount + 1), dbl2(shtCount), 0, -dbl2(shtCount + 3), dbl2(shtCount + 2), 0, 0, 0, 0, 0, sngEW, sngNS, myAP.sngMateAngle * Constantes.DegToRad, Scale / WGS.Inch, 1)
        Next

    End Sub

    ''' <summary>
    ''' Draws the wheel rim from a half-section table as ring faces, circles and connecting edges,
    ''' then the pitch circle and center mark.
    ''' </summary>
    Public Shared Sub DrawWormGearRevolve(ByVal WGS As WormGearSet, ByVal myAP As AssyPosition, ByVal G As System.Drawing.Graphics, ByVal myPen As System.Drawing.Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        Dim myPen2 As Pen
        Dim shtCounter As Short
        myPen2 = New Pen(Color.FromArgb(120, myPen.Color), 1 / G.DpiX)
        ' Rows hold (axial position, diameter): 0 and 1 are inner diameters from the shading
        ' helpers, 2 the face corner below the chamfer, 3 the chamfer end at the OD, 4 the relief
        ' start at the OD, 5 the throat diameter on the mid plane and 6 the center distance.
        Dim dblA(6, 1) As Double
        ' Turns the view by 90 degrees, because the wheel axis is perpendicular to the worm's.
        sngEW += 90

        dblA(0, 0) = 0
        dblA(0, 1) = WGS.dblShadingID1stSide(WGS)
        dblA(1, 0) = WGS.dblGearFaceWidth / 2
        dblA(1, 1) = WGS.dblShadingID2ndSide(WGS)
        dblA(2, 0) = WGS.dblGearFaceWidth / 2
        dblA(2, 1) = WGS.dblGearOD - WGS.dblChamfer * 2
        dblA(3, 0) = WGS.dblGearFaceWidth / 2 - WGS.dblChamfer
        dblA(3, 1) = WGS.dblGearOD
        dblA(4, 0) = WGS.dblStartOfReliefRadius
        dblA(4, 1) = WGS.dblGearOD
        dblA(5, 0) = 0
        dblA(5, 1) = (WGS.dblCenterDistance - WGS.dblAddendumRadius - WGS.dblAddendumModificationWheel) * 2
        dblA(6, 0) = 0
        dblA(6, 1) = WGS.dblCenterDistance

        ' The first pass draws the ring face between rows 1 and 2 and then sets the counter to 2,
        ' so the following passes draw circles only for rows 3 and 4.
        For shtCounter = 1 To 4
            If shtCounter = 1 Then
                'This part draws from inside of faceplate towards the outside of the faceplate. True, True
                With WGS
                    DrawRoutines.DrawRingFace3dRev2(G, myPen2, dblA(shtCounter, 1), dblA(shtCounter + 1, 1), 0, .dblCenterDistance, dblA(shtCounter, 0), dblA(shtCounter, 0), False, 0, 0, -myAP.dblZ, -myAP.dblY, myAP.dblX, sngEW, sngNS, 60, Scale / .Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode())
                End With
                shtCounter = 2
            Else
                'This part draws from out inside of the outer faceplate to the original bounding edge. False, False
                DrawRoutines.DrawCircle3d(G, myPen2, dblA(shtCounter, 1), -myAP.dblZ, WGS.dblCenterDistance - myAP.dblY, dblA(shtCounter, 0) + myAP.dblX, myAP.sngMateAngle, sngEW, sngNS, 60, Scale / WGS.Inch, 0.25, False, 0)
            End If
        Next

        ' Row 1 is refilled from the second-side shading diameter before the mirrored side is
        ' drawn.
        dblA(1, 1) = WGS.dblShadingID2ndSide(WGS)
        ' Mirrored side in reverse order: circles for rows 5, 4 and 3 at negated axial positions,
        ' then the ring face at row 2 starting from the row 0 inner diameter.
        For shtCounter = 5 To 2 Step -1
            If shtCounter = 2 Then
                'This part draws from inside of faceplate towards the outside of the faceplate. True, True
                With WGS
                    DrawRoutines.DrawRingFace3dRev2(G, myPen2, dblA(shtCounter - 2, 1), dblA(shtCounter, 1), 0, .dblCenterDistance, -dblA(shtCounter - 1, 0), -dblA(shtCounter - 1, 0), True, 0, 0, -myAP.dblZ, -myAP.dblY, myAP.dblX, sngEW, sngNS, 60, Scale / .Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode())
                End With
            Else
                'This part draws from out inside of the outer faceplate to the original bounding edge. False, False
                DrawRoutines.DrawCircle3d(G, myPen2, dblA(shtCounter, 1), -myAP.dblZ, WGS.dblCenterDistance - myAP.dblY, -dblA(shtCounter, 0) + myAP.dblX, myAP.sngMateAngle, sngEW, sngNS, 60, Scale / WGS.Inch, 0.25, False, 0)
            End If
        Next

        ' Edges join successive rows only where their axial positions differ; the first side is
        ' placed at positions subtracted from myAP.dblX and the second at positions added to it.
        For shtCounter = 1 To 4
            If Not dblA(shtCounter, 0) = dblA(shtCounter + 1, 0) Then DrawRoutines.DrawEdgesBetween2Circles(G, myPen2, "Z"c, dblA(shtCounter + 1, 1), -myAP.dblZ, WGS.dblCenterDistance - myAP.dblY, myAP.dblX - dblA(shtCounter, 0), dblA(shtCounter, 1), -myAP.dblZ, WGS.dblCenterDistance - myAP.dblY, myAP.dblX - dblA(shtCounter + 1, 0), myAP.sngMateAngle, sngEW, sngNS, Scale / WGS.Inch)
        Next
        For shtCounter = 5 To 2 Step -1
            'This part draws from in-board vertical line towards outboard side.
            If Not dblA(shtCounter, 0) = dblA(shtCounter - 1, 0) Then DrawRoutines.DrawEdgesBetween2Circles(G, myPen2, "Z"c, dblA(shtCounter - 1, 1), -myAP.dblZ, WGS.dblCenterDistance - myAP.dblY, myAP.dblX + dblA(shtCounter, 0), dblA(shtCounter, 1), -myAP.dblZ, WGS.dblCenterDistance - myAP.dblY, myAP.dblX + dblA(shtCounter - 1, 0), myAP.sngMateAngle, sngEW, sngNS, Scale / WGS.Inch)
        Next


        Dim myPen4 As Pen = New Pen(myPen.Color, 1 / G.DpiX)
        Dim dash0 As Single() = {8, 4, 2, 4}
        myPen4.DashPattern = dash0

        ' The pitch circle and center point are left out during mouse-down smoothing.
        If blnMouseDownSmoothing = False Then
            Dim objCenterPen As New System.Drawing.Pen(System.Drawing.Color.FromArgb(objOptions.Color_Pitch_Line_Intensity.GetHashCode(), objOptions.Color_Pitch_Line), 1 / G.DpiX)
            Dim dash1 As Single() = {2, 2, 15, 2, 2, 2}
            objCenterPen.DashPattern = dash1
            DrawRoutines.DrawCircle3d(G, objCenterPen, WGS.dblPitchDiameter, -myAP.dblZ, WGS.dblCenterDistance - myAP.dblY, myAP.dblX, myAP.sngMateAngle, sngEW, sngNS, 60, Scale / WGS.Inch, 0.25, False, 0)
            DrawRoutines.DrawCenterPoint3D(G, -myAP.dblZ, WGS.dblCenterDistance / WGS.Inch - myAP.dblY, -myAP.dblX, myAP.sngMateAngle, sngEW, sngNS, Scale)
            objCenterPen.Dispose()
        End If

        myPen4.Dispose()
        myPen2.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the throated worm: end rings, circles at the chamfer sections, edges through the
    ''' midway diameters to the middle, the bore, and one dashed path pair per thread.
    ''' </summary>
    Public Shared Sub DrawWormRevolveDoubleEnveloping(ByVal WGS As WormGearSet, ByVal myAP As AssyPosition, ByVal G As System.Drawing.Graphics, ByVal myPen As System.Drawing.Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        Dim myPen2 As Pen
        Dim shtCounter As Short
        myPen2 = New Pen(Color.FromArgb(120, myPen.Color), 1 / G.DpiX)
        Dim dblA(4, 1) As Double
        Dim dblWidth As Single
        Dim dblChamferWidth, dblWormPitchDiameter, dblChamferWidthHalf, dblChamferRadius As Single

        dblA(0, 0) = 0
        dblA(0, 1) = WGS.dblWormBore
        dblA(1, 0) = WGS.dblWormLength / 2
        dblA(1, 1) = WGS.dblWormBore
        dblA(2, 0) = WGS.dblWormLength / 2
        dblA(2, 1) = WGS.dblWormOD - WGS.dblChamfer * 2
        dblA(3, 0) = WGS.dblWormLength / 2 - WGS.dblChamfer
        dblA(3, 1) = WGS.dblWormOD
        dblA(4, 0) = 0
        dblA(4, 1) = WGS.dblWormOD

        ' Single-precision working values: the ring's outer diameter is the OD at the chamfer
        ' minus two double-enveloping chamfers. The local dblWormPitchDiameter holds the OD at the
        ' chamfer and dblChamferRadius the full worm OD at the middle.
        dblChamferWidth = CType(WGS.dblWormODatChamfer - WGS.dblWormChamferDoubleEnveloping * 2, Single)
        dblWormPitchDiameter = CType(WGS.dblWormODatChamfer, Single)
        dblChamferRadius = CType(WGS.dblWormOD, Single)
        dblWidth = CType(WGS.dblWormLength / 2, Single)
        dblChamferWidthHalf = CType(WGS.dblWormLength / 2 - WGS.dblWormChamferDoubleEnveloping, Single)

        'Draw Proc - Boss #1
        DrawRoutines.DrawRingFace3dRev2(G, myPen2, WGS.dblWormBore + WGS.dblWormBoreChamfer * 2, dblChamferWidth, 0, 0, dblWidth, dblWidth, False, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale / WGS.Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode())
        DrawRoutines.DrawCircle3d(G, myPen2, dblWormPitchDiameter, myAP.dblX, -myAP.dblY, myAP.dblZ + dblChamferWidthHalf, 0, sngEW, sngNS, 60, Scale / WGS.Inch, 0.25, False, 0)
        ' Edges run from the end face to the chamfer section, then to the quarter point at the
        ' midway diameter, then to the middle at the full OD; the same chain is repeated at
        ' negative positions.
        DrawRoutines.DrawEdgesBetween2Circles(G, myPen2, "Z"c, dblWormPitchDiameter, myAP.dblX, -myAP.dblY, myAP.dblZ + dblWidth, dblChamferWidth, myAP.dblX, -myAP.dblY, myAP.dblZ + dblChamferWidthHalf, 0, sngEW, sngNS, Scale / WGS.Inch)

        DrawRoutines.DrawEdgesBetween2Circles(G, myPen2, "Z"c, WGS.dblWormODHalfWayToChamfer, myAP.dblX, -myAP.dblY, myAP.dblZ + dblChamferWidthHalf, dblWormPitchDiameter, myAP.dblX, -myAP.dblY, myAP.dblZ + dblChamferWidthHalf / 2, 0, sngEW, sngNS, Scale / WGS.Inch)
        DrawRoutines.DrawEdgesBetween2Circles(G, myPen2, "Z"c, dblChamferRadius, myAP.dblX, -myAP.dblY, myAP.dblZ + dblChamferWidthHalf / 2, WGS.dblWormODHalfWayToChamfer, myAP.dblX, -myAP.dblY, myAP.dblZ, 0, sngEW, sngNS, Scale / WGS.Inch)
        DrawRoutines.DrawEdgesBetween2Circles(G, myPen2, "Z"c, WGS.dblWormODHalfWayToChamfer, myAP.dblX, -myAP.dblY, myAP.dblZ - dblChamferWidthHalf, dblWormPitchDiameter, myAP.dblX, -myAP.dblY, myAP.dblZ - dblChamferWidthHalf / 2, 0, sngEW, sngNS, Scale / WGS.Inch)
        DrawRoutines.DrawCircle3d(G, myPen2, dblWormPitchDiameter, myAP.dblX, -myAP.dblY, myAP.dblZ - dblChamferWidthHalf, 0, sngEW, sngNS, 60, Scale / WGS.Inch, 0.25, False, 0)
        DrawRoutines.DrawEdgesBetween2Circles(G, myPen2, "Z"c, dblChamferRadius, myAP.dblX, -myAP.dblY, myAP.dblZ - dblChamferWidthHalf / 2, WGS.dblWormODHalfWayToChamfer, myAP.dblX, -myAP.dblY, myAP.dblZ, 0, sngEW, sngNS, Scale / WGS.Inch)

        'Draw Proc - Boss #2
        DrawRoutines.DrawRingFace3dRev2(G, myPen2, WGS.dblWormBore + WGS.dblWormBoreChamfer * 2, dblChamferWidth, 0, 0, -dblWidth, -dblWidth, True, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale / WGS.Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode())
        DrawRoutines.DrawEdgesBetween2Circles(G, myPen2, "Z"c, dblWormPitchDiameter, myAP.dblX, -myAP.dblY, myAP.dblZ - dblWidth, dblChamferWidth, myAP.dblX, -myAP.dblY, myAP.dblZ - dblChamferWidthHalf, 0, sngEW, sngNS, Scale / WGS.Inch)

        With WGS
            ' The bore circle uses dblWormBore over the full worm length, while the key width and
            ' height are looked up from Keyway and dblBore(WGS).
            DrawRoutines.DrawBoreRev2(G, myPen2, "X"c, .dblWormBore, .dblWormBoreChamfer, -WGS.dblWormLength / 2, WGS.dblWormLength / 2, .Keyway, .dblKeyWidth(.Keyway, .dblBore(WGS), WGS.Inch), .dblKeyHeight(.Keyway, .dblBore(WGS), .Inch), myAP.sngMateCompensateAngle, 0, 0, 0, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, myAP.dblBevelShaftAngle, myAP.sngMateCompensateAngle, sngEW, sngNS, Scale / WGS.Inch)
        End With

        If blnMouseDownSmoothing = False Then
            Dim objCenterPen As New System.Drawing.Pen(System.Drawing.Color.FromArgb(objOptions.Color_Pitch_Line_Intensity.GetHashCode(), objOptions.Color_Pitch_Line), 1 / G.DpiX)
            Dim dash1 As Single() = {2, 2, 15, 2, 2, 2}
            objCenterPen.DashPattern = dash1

            Dim sngLead As Single
            Dim dblRotationInterval As Double
            Dim dblPlaneOffset As Double
            Dim dblOrientation As Single
            Dim dblMaxOrientation As Double
            Dim MyAddedAngle As Single

            sngLead = CType((WGS.dblWormLength / 2) / WGS.dblWormLead, Single)

            ' One path pair per thread, spaced 2 pi / threads apart and offset by half that
            ' spacing.
            dblRotationInterval = 2 * Math.PI / WGS.intThreads
            MyAddedAngle = CType(Math.PI / WGS.intThreads, Single)

            ' The bound is one step short of a full turn plus 0.001, so Single rounding still
            ' gives exactly intThreads passes; two threads give orientations 0 and pi.
            dblMaxOrientation = 2 * Math.PI - dblRotationInterval + 0.001
            For dblOrientation = 0 To dblMaxOrientation Step dblRotationInterval
                DrawRoutines.DrawDoubleEnvelopingWormPath(G, objCenterPen, -myAP.dblZ, WGS, myAP.dblX, -myAP.dblY, 0, -myAP.sngMateCompensateAngle, sngEW, sngNS, Rotation / Constantes.DegToRad, 20, Scale / WGS.Inch, 0.25, dblOrientation + MyAddedAngle, 1)
                DrawRoutines.DrawDoubleEnvelopingWormPath(G, objCenterPen, -myAP.dblZ, WGS, myAP.dblX, -myAP.dblY, 0, -myAP.sngMateCompensateAngle, sngEW, sngNS, Rotation / Constantes.DegToRad, 20, Scale / WGS.Inch, 0.25, dblOrientation + MyAddedAngle, -1)
            Next
            objCenterPen.Dispose()
        End If

        myPen2.Dispose()
    End Sub

    ''' <summary>
    ''' Single-enveloping worm: rings and chamfer circles at both ends, edges between successive
    ''' rows of a half-section table, the bore, and dashed helices per thread.
    ''' </summary>
    Public Shared Sub DrawWormRevolve(ByVal WGS As WormGearSet, ByVal myAP As AssyPosition, ByVal G As System.Drawing.Graphics, ByVal myPen As System.Drawing.Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        Dim myPen2 As Pen
        Dim shtCounter As Short
        myPen2 = New Pen(Color.FromArgb(120, myPen.Color), 1 / G.DpiX)
        ' Rows hold (axial position, diameter) from the bore at the end face to the OD at the
        ' middle. Rows 1 and 2 share an axial position, so no edge is drawn between them.
        Dim dblA(4, 1) As Double

        dblA(0, 0) = 0
        dblA(0, 1) = WGS.dblWormBore
        dblA(1, 0) = WGS.dblWormLength / 2
        dblA(1, 1) = WGS.dblWormBore
        dblA(2, 0) = WGS.dblWormLength / 2
        dblA(2, 1) = WGS.dblWormOD - WGS.dblChamfer * 2
        dblA(3, 0) = WGS.dblWormLength / 2 - WGS.dblChamfer
        dblA(3, 1) = WGS.dblWormOD
        dblA(4, 0) = 0
        dblA(4, 1) = WGS.dblWormOD

        'Draw Proc - Boss #1
        DrawRoutines.DrawRingFace3dRev2(G, myPen2, WGS.dblWormBore + WGS.dblWormBoreChamfer * 2, WGS.dblWormOD - WGS.dblChamfer * 2, 0, 0, WGS.dblWormLength / 2, WGS.dblWormLength / 2, False, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale / WGS.Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode())
        DrawRoutines.DrawCircle3d(G, myPen2, dblA(3, 1), myAP.dblX, -myAP.dblY, myAP.dblZ + WGS.dblWormLength / 2 - WGS.dblChamfer, 0, sngEW, sngNS, 60, Scale / WGS.Inch, 0.25, False, 0)

        'Draw Proc - Boss #2
        DrawRoutines.DrawRingFace3dRev2(G, myPen2, WGS.dblWormBore + WGS.dblWormBoreChamfer * 2, WGS.dblWormOD - WGS.dblChamfer * 2, 0, 0, -WGS.dblWormLength / 2, -WGS.dblWormLength / 2, True, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 60, Scale / WGS.Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode())
        DrawRoutines.DrawCircle3d(G, myPen2, dblA(3, 1), myAP.dblX, -myAP.dblY, myAP.dblZ - WGS.dblWormLength / 2 + WGS.dblChamfer, 0, sngEW, sngNS, 60, Scale / WGS.Inch, 0.25, False, 0)

        ' The first loop walks the positive half; the second walks the mirrored half at negated
        ' positions.
        For shtCounter = 0 To 3
            If Not dblA(shtCounter, 0) = dblA(shtCounter + 1, 0) Then
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen2, "Z"c, dblA(shtCounter, 1), myAP.dblX, -myAP.dblY, myAP.dblZ + dblA(shtCounter + 1, 0), dblA(shtCounter + 1, 1), myAP.dblX, -myAP.dblY, myAP.dblZ + dblA(shtCounter, 0), 0, sngEW, sngNS, Scale / WGS.Inch)
            End If
        Next

        For shtCounter = 4 To 1 Step -1
            If Not dblA(shtCounter, 0) = dblA(shtCounter - 1, 0) Then
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen2, "Z"c, dblA(shtCounter, 1), myAP.dblX, -myAP.dblY, myAP.dblZ - dblA(shtCounter - 1, 0), dblA(shtCounter - 1, 1), myAP.dblX, -myAP.dblY, myAP.dblZ - dblA(shtCounter, 0), 0, sngEW, sngNS, Scale / WGS.Inch)
            End If
        Next

        With WGS
            DrawRoutines.DrawBoreRev2(G, myPen2, "X"c, .dblWormBore, .dblWormBoreChamfer, -WGS.dblWormLength / 2, WGS.dblWormLength / 2, .Keyway, .dblKeyWidth(.Keyway, .dblBore(WGS), WGS.Inch), .dblKeyHeight(.Keyway, .dblBore(WGS), .Inch), myAP.sngMateCompensateAngle, 0, 0, 0, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, myAP.dblBevelShaftAngle, myAP.sngMateCompensateAngle, sngEW, sngNS, Scale / WGS.Inch)
        End With

        If blnMouseDownSmoothing = False Then
            Dim objCenterPen As New System.Drawing.Pen(System.Drawing.Color.FromArgb(objOptions.Color_Pitch_Line_Intensity.GetHashCode(), objOptions.Color_Pitch_Line), 1 / G.DpiX)
            Dim dash1 As Single() = {2, 2, 15, 2, 2, 2}
            objCenterPen.DashPattern = dash1

            Dim sngLead As Single
            Dim dblRotationInterval As Double
            Dim dblPlaneOffset As Double
            Dim dblOrientation As Single
            Dim dblMaxOrientation As Double
            Dim MyAddedAngle As Single

            ' Number of leads in half the worm length, e.g. 0.75 / 0.62832 = 1.19.
            sngLead = CType((WGS.dblWormLength / 2) / WGS.dblWormLead, Single)

            dblRotationInterval = 2 * Math.PI / WGS.intThreads

            ' Start angle of the helix set: 4 or 8 threads start half a spacing in, other even
            ' counts at 0, and odd counts at 3 pi / 2.
            If Formulas.IsEven(WGS.intThreads) Then
                If WGS.intThreads = 4 Or WGS.intThreads = 8 Then
                    MyAddedAngle = CType(Math.PI / WGS.intThreads, Single)
                Else
                    MyAddedAngle = 0
                End If
            Else
                MyAddedAngle = CSng(3 * Math.PI / 2)
            End If

            dblMaxOrientation = 2 * Math.PI - dblRotationInterval + 0.001
            For dblOrientation = 0 To dblMaxOrientation Step dblRotationInterval

                ' Each thread draws two helices, called with 1 and -1 as the direction argument;
                ' blnCCW carries the hand.
                DrawRoutines.DrawHelixByPitchAndRevolutions(G, objCenterPen, WGS.dblWormPitchDiameter, 0, -myAP.dblZ, WGS.dblWormLead, sngLead, dblOrientation + MyAddedAngle, 1, WGS.blnCCW, myAP.dblX, -myAP.dblY, 0, -myAP.sngMateCompensateAngle, sngEW, sngNS, Rotation / Constantes.DegToRad, 20, Scale / WGS.Inch, 0.25)
                DrawRoutines.DrawHelixByPitchAndRevolutions(G, objCenterPen, WGS.dblWormPitchDiameter, 0, -myAP.dblZ, WGS.dblWormLead, sngLead, dblOrientation + MyAddedAngle, -1, WGS.blnCCW, myAP.dblX, -myAP.dblY, 0, -myAP.sngMateCompensateAngle, sngEW, sngNS, Rotation / Constantes.DegToRad, 20, Scale / WGS.Inch, 0.25)
            Next
            objCenterPen.Dispose()
        End If

        myPen2.Dispose()

    End Sub
#Region " Model CAD "
    ''' <summary>
    ''' Assembles the wheel model: a revolved rim profile, a loft cut through tooth sections taken
    ''' at several angles about the worm axis, a circular pattern, hub revolves, a bore cut,
    ''' auxiliary circles and a keyway. myAP may be Nothing.
    ''' </summary>
    Public ReadOnly Property PartCADGear(ByVal myAP As AssyPosition) As PartFeaturesALL
        Get
            Dim dblDegrees As Single = 360
            Dim objPart As New PartFeaturesALL
            With objPart
                ' CType between the two enums converts by underlying value, so CutMethod and
                ' WormWheelCutType must keep matching member order.
                .WormWheelCutMethod = CType(Wheel_Cut_Method, PartFeaturesALL.WormWheelCutType)
                .Units = Inch
                .PartName = strName & ".Gear"

                'STEP #1 - SKETCH REVOLVE
                Dim objRevolveAxis As New LineCI
                ' The revolve axis is a fixed construction line along X from 0 to 1.
                objRevolveAxis.Xs = 0
                objRevolveAxis.Ys = 0
                objRevolveAxis.Xe = 1
                objRevolveAxis.Ye = 0
                objRevolveAxis.Construction = True

                objRevolveAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
                .SketchRevolveBase.Axis = objRevolveAxis
                .SketchRevolveBase.Name = strName
                .SketchRevolveBase.Degrees = dblDegrees
                .SketchRevolveBase.IsCut = False


                .SketchRevolveBase.SketchCI.Entities = colRevolveGear
                .SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName

                'STEP #2 - TOOTH
                Dim dblDistance As Double
                Dim myGearMember As Object
                With .WormGearHelix
                    'FRONT FACE BLOCK - Main sketch - Loft Sketch #1
                    objPart.SketchLoftTooth.Name = "WheelToothCut" & strName
                    objPart.SketchLoftTooth.IsCut = True
                    'Number of sketches must be high...5 minimum...21 max. Defaults to 9.
                    objPart.SketchLoftTooth.intSketches = intNumOfSketches
                    Dim dblAngle As Double, dblAngle1 As Double, dblAngle2 As Double, dblSweep As Double, dblStart As Double
                    Dim dblInc As Double, dblDrop As Double
                    ' Two limits on the section sweep: where a circle of radius worm pitch radius
                    ' plus wheel dedendum reaches the wheel OD, and the half face width seen from
                    ' the OD depth. Each is doubled, rounded and widened by 2 degrees, and the
                    ' smaller wins.
                    dblAngle2 = dblDedendumGear + dblWormPitchDiameter / 2
                    dblAngle1 = Formulas.ArcSin((dblCenterDistance - dblGearOD / 2) / dblAngle2)
                    dblAngle1 = 90 - dblAngle1 / Constantes.DegToRad
                    dblAngle1 = Math.Abs(System.Math.Round(dblAngle1 * 2, 0)) + 2
                    dblAngle2 = Math.Atan(dblFaceWidth / 2 / (dblCenterDistance - dblGearOD / 2))
                    dblAngle2 /= Constantes.DegToRad
                    dblAngle2 = System.Math.Round(dblAngle2 * 2, 0) + 2
                    ' Example: worm pitch radius 0.5, dedendum 0.125, CD 3.5 and OD 6.3755 give
                    ' asin(0.31225 / 0.625) = 29.97 degrees, hence 122, and atan(0.5 / 0.31225) =
                    ' 58.02 degrees, hence 118. The sweep is 118 degrees starting at -59, with 9
                    ' sections 14.75 apart.
                    dblSweep = dblAngle1
                    If dblAngle2 < dblAngle1 Then dblSweep = dblAngle2 Else dblSweep = dblAngle1
                    dblStart = -dblSweep / 2
                    ' Needs at least two sections; intNumOfSketches never returns fewer than 5.
                    dblInc = dblSweep / (intNumOfSketches - 1)
                    Dim shtSketchIndex As Short
                    Dim shtSketchCount As Short
                    Dim blnPass As Boolean
                    Dim myDB() As Double
                    For shtSketchCount = 0 To intNumOfSketches - 1
                        Dim objSketch As New SketchCI
                        dblDrop = dblStart + (shtSketchCount * dblInc)
                        ' Crowning grows linearly with the section angle and reaches the full drop
                        ' at 30 degrees, e.g. 0.001 * 59 / 30 = 0.00197 at the outermost sections.
                        dblAngle = dblCrowningDrop * Math.Abs(dblDrop) / 30
                        ' A section whose tooth build fails is skipped, and shtSketchIndex
                        ' advances only on success, so the stored sketches stay contiguous.
                        objSketch.Entities = Me.colWheelToothEntitiesREV3(CType(dblDrop, Single), objSketch.dblPlanePoints, dblAngle, blnPass, myDB)
                        If blnPass Then
                            objSketch.SketchName = "WheelToothSketch" & shtSketchIndex.ToString
                            objSketch.Plane = PartFeaturesALL.PlanesCI.WormGearToothByWormAxis
                            'Worm axis distance to gear ctr line.. use for below
                            objPart.SketchLoftTooth.dblWormAxisDist = dblCenterDistance
                            objPart.SketchLoftTooth.Sketch(shtSketchIndex) = objSketch
                            objPart.SketchLoftTooth(shtSketchIndex) = 0
                            'The dblPlaneAngle has to be a dimensioned angle from the Top plane towards the front.
                            objPart.SketchLoftTooth.Sketch(shtSketchIndex).dblPlaneAngle = dblDrop
                            shtSketchIndex += 1
                        End If
                    Next
                    ' The loft count is rewritten to the number of sections actually produced,
                    ' which can be fewer than requested.
                    objPart.SketchLoftTooth.intSketches = shtSketchIndex
                End With
                myGearMember = Nothing
                If myAP IsNot Nothing Then myGearMember = myAP.objComponent
                If myGearMember IsNot Nothing Then
                    If myAP.intMateType = MateType.Joined_Part_Side_1 Or myAP.intMateType = MateType.Joined_Part_Side_2 Then
                        dblDistance = dblMidPlane + myGearMember.dblMidPlane / myGearMember.Inch * Inch
                        If myAP.intMateType = MateType.Joined_Part_Side_2 Then dblDistance = -dblDistance
                    End If
                End If

                'STEP #3 - PATTERN
                .Pattern.Name = "Pattern" & strName
                .Pattern.Plane = PartFeaturesALL.PlanesCI.Front
                ' One tooth of spacing in radians, e.g. 2 pi / 60 = 0.1047; intTeethToPattern
                ' limits how many copies are made.
                .Pattern.RepeatIncrement = 2 * Math.PI / intNumberOfTeeth
                .Pattern.dblPatternRadius = dblPitchDiameter / 2
                .Pattern.PatternType = EntitiesCI.PatternType.Circular
                .Pattern.TeethToPattern = intTeethToPattern

                'STEP #8 - HUB
                .HubRevolve1.Name = "HubRevolve1"
                .HubRevolve1.SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
                .HubRevolve1.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .HubRevolve1.SketchCI.SketchName = "HubSketchSide1"
                .HubRevolve1.Name = "HubRevolve1"
                .HubRevolve1.Degrees = dblDegrees
                ' A positive hub projection adds material; zero or negative turns the hub revolve
                ' into a cut.
                If dblHubProjectionSide(1) > 0 Then
                    .HubRevolve1.IsCut = False
                Else
                    .HubRevolve1.IsCut = True
                End If

                .HubRevolve2.Name = "HubRevolve2"
                .HubRevolve2.SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
                .HubRevolve2.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .HubRevolve2.SketchCI.SketchName = "HubSketchSide2"
                .HubRevolve2.Name = "HubRevolve2"
                .HubRevolve2.Degrees = dblDegrees
                If dblHubProjectionSide(2) > 0 Then
                    .HubRevolve2.IsCut = False
                Else
                    .HubRevolve2.IsCut = True
                End If

                'STEP #6 - BORE
                .TaperBoreRevolve.SketchCI.Entities = colBoreCutRevolveEntities(Me, 1)
                .TaperBoreRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .TaperBoreRevolve.SketchCI.SketchName = "BoreRevolveSketch"
                .TaperBoreRevolve.Degrees = dblDegrees
                .TaperBoreRevolve.IsCut = True
                .TaperBoreRevolve.Name = "BoreRevolveCut"
                ' The result of Formulas.GetChildBoreObject is cast to SplineInternal.
                .objBore = CType(Formulas.GetChildBoreObject(Me), SplineInternal)

                .AuxiliarySketch.SketchCI.Entities = colAuxiliarySketchGear
                .AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
                .AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .AuxiliarySketch.Depth1 = 0
                .AuxiliarySketch.Depth2 = 0

                'STEP #7 - KEYWAY
                .Keyway.SketchCI.Entities = colKeyway(Me, 1)
                .Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .Keyway.SketchCI.SketchName = "KeywaySketch"
                .Keyway.Name = "Keyway"
                .Keyway.IsCut = True
            End With
            Return objPart
        End Get
    End Property
    ''' <summary>
    ''' Half-section profile of the wheel rim, with x along the wheel axis and y radial. Fine-pitch
    ''' ASA wheels get a flat top at the OD between the chamfers; the others get a throat arc
    ''' centered at the center distance between the two relief start points.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property colRevolveGear() As Microsoft.VisualBasic.Collection
        Get
            Dim sngInch As Single
            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI 'ciArc
            Dim col3 As New Microsoft.VisualBasic.Collection
            Dim strAddendumText As String
            sngInch = Inch
            Dim dblCoords(6, 1) As Double

            ' Rows are (x, y): 1 the face corner on the axis, 2 the face corner below the chamfer,
            ' 3 the chamfer end at the OD radius, 4 the relief start at the OD radius, 5 the
            ' throat radius, and 6 the throat arc center at the center distance.
            dblCoords(0, 0) = 0
            dblCoords(0, 1) = 0
            dblCoords(1, 0) = dblGearFaceWidth / 2
            dblCoords(1, 1) = 0
            dblCoords(2, 0) = dblGearFaceWidth / 2
            dblCoords(2, 1) = dblGearOD / 2 - dblChamfer
            dblCoords(3, 0) = dblGearFaceWidth / 2 - dblChamfer
            dblCoords(3, 1) = dblGearOD / 2
            dblCoords(4, 0) = dblStartOfReliefRadius
            dblCoords(4, 1) = dblGearOD / 2
            dblCoords(5, 0) = 0
            dblCoords(5, 1) = dblCenterDistance - dblAddendumRadius
            dblCoords(6, 0) = 0
            dblCoords(6, 1) = dblCenterDistance

            Select Case m_strGearStandard
                Case Standards.Fine_Pitch_ASA_B6_9_1956
                    'Side one
                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = dblCoords(1, 0)
                    objLine.Ys = dblCoords(1, 1)
                    objLine.Xe = dblCoords(2, 0)
                    objLine.Ye = dblCoords(2, 1)
                    objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
                    objLine.DimensionPartner(0) = 0
                    objLine.DimensionName(0) = "Side1"

                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = dblCoords(2, 0)
                    objLine.Ys = dblCoords(2, 1)
                    objLine.Xe = dblCoords(3, 0)
                    objLine.Ye = dblCoords(3, 1)
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "ChamferX"
                    objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "ChamferY"

                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = dblCoords(3, 0)
                    objLine.Ys = dblCoords(3, 1)
                    objLine.Xe = -dblCoords(3, 0)
                    objLine.Ye = dblCoords(3, 1)
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Vertical
                    objLine.DimensionPartner(0) = -1
                    objLine.DimensionName(0) = "OutsideDiameter"
                    objLine.DimX(0) = objLine.Xs / 2
                    objLine.DimY(0) = objLine.Ys / 2

                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = -dblCoords(3, 0)
                    objLine.Ys = dblCoords(3, 1)
                    objLine.Xe = -dblCoords(2, 0)
                    objLine.Ye = dblCoords(2, 1)
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Equal
                    objLine.DimensionPartner(0) = 4
                    objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Perpendicular
                    objLine.DimensionPartner(1) = 4

                    'Side two
                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = -dblCoords(2, 0)
                    objLine.Ys = dblCoords(2, 1)
                    objLine.Xe = -dblCoords(1, 0)
                    objLine.Ye = dblCoords(1, 1)
                    objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
                    objLine.DimensionPartner(0) = 4
                    objLine.DimensionName(0) = "FaceWidth"
                    objLine.DimX(0) = objLine.Xs / 2
                    objLine.DimY(0) = objLine.Ys / 2

                    ' Closes the profile along the axis with a fixed line.
                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = -dblCoords(1, 0)
                    objLine.Ys = dblCoords(1, 1)
                    objLine.Xe = dblCoords(1, 0)
                    objLine.Ye = dblCoords(1, 1)
                    objLine.Restraint(0) = EntitiesCI.Restraints.Fixed
                Case Else
                    'Side one
                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = dblCoords(1, 0)
                    objLine.Ys = dblCoords(1, 1)
                    objLine.Xe = dblCoords(2, 0)
                    objLine.Ye = dblCoords(2, 1)
                    objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
                    objLine.DimensionPartner(0) = 0
                    objLine.DimensionName(0) = "Side1"

                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = dblCoords(2, 0)
                    objLine.Ys = dblCoords(2, 1)
                    objLine.Xe = dblCoords(3, 0)
                    objLine.Ye = dblCoords(3, 1)
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "ChamferX"
                    objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "ChamferY"

                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = dblCoords(3, 0)
                    objLine.Ys = dblCoords(3, 1)
                    objLine.Xe = dblCoords(4, 0)
                    objLine.Ye = dblCoords(4, 1)
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Vertical
                    objLine.DimensionPartner(0) = -1
                    objLine.DimensionName(0) = "OutsideDiameter"
                    objLine.DimX(0) = objLine.Xs / 2
                    objLine.DimY(0) = objLine.Ys / 2

                    ' Throat arc from (+relief, OD / 2) to (-relief, OD / 2) about (0, CD); with
                    ' relief 0.25 and CD 3.5 it has radius 0.4 and dips to 3.1 at the mid plane.
                    col3.Add(New ArcByCSECI)
                    objArc = CType(col3.Item(col3.Count), ArcByCSECI)
                    objArc.Xs = dblCoords(4, 0)
                    objArc.Ys = dblCoords(4, 1)
                    objArc.Xe = -dblCoords(4, 0)
                    objArc.Ye = dblCoords(4, 1)
                    objArc.Xc = dblCoords(6, 0)
                    objArc.Yc = dblCoords(6, 1)
                    objArc.Direction = -1
                    objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter
                    objArc.DimensionName(0) = "ThroatDiameter"
                    objArc.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Vertical
                    objArc.DimensionPartner(1) = 1
                    objArc.DimensionName(1) = "ThroatDistance"
                    objArc.DimX(0) = dblCoords(4, 0) / 2
                    objArc.DimY(0) = dblCoords(4, 1) / 2

                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = -dblCoords(4, 0)
                    objLine.Ys = dblCoords(4, 1)
                    objLine.Xe = -dblCoords(3, 0)
                    objLine.Ye = dblCoords(3, 1)
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Equal
                    objLine.DimensionPartner(0) = 2
                    objLine.DimX(0) = objLine.Xs / 2
                    objLine.DimY(0) = objLine.Ys / 2
                    objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Colinear
                    objLine.DimensionPartner(1) = 2

                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = -dblCoords(3, 0)
                    objLine.Ys = dblCoords(3, 1)
                    objLine.Xe = -dblCoords(2, 0)
                    objLine.Ye = dblCoords(2, 1)
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Equal
                    objLine.DimensionPartner(0) = 4
                    objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Perpendicular
                    objLine.DimensionPartner(1) = 4

                    'Side two
                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = -dblCoords(2, 0)
                    objLine.Ys = dblCoords(2, 1)
                    objLine.Xe = -dblCoords(1, 0)
                    objLine.Ye = dblCoords(1, 1)
                    objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
                    objLine.DimensionPartner(0) = 6
                    objLine.DimensionName(0) = "FaceWidth"
                    objLine.DimX(0) = objLine.Xs / 2
                    objLine.DimY(0) = objLine.Ys / 2

                    ' Closes the profile along the axis with a fixed line.
                    col3.Add(New LineCI)
                    objLine = CType(col3.Item(col3.Count), LineCI)
                    objLine.Xs = -dblCoords(1, 0)
                    objLine.Ys = dblCoords(1, 1)
                    objLine.Xe = dblCoords(1, 0)
                    objLine.Ye = dblCoords(1, 1)
                    objLine.Restraint(0) = EntitiesCI.Restraints.Fixed
            End Select

            Return col3
        End Get
    End Property
#End Region 'Model CAD
    ''' <summary>
    ''' Assembles the worm model: a revolved blank chosen by enveloping system, then a helical tooth
    ''' cut for single enveloping or a guide-curve cut for double, a circular pattern with one copy
    ''' per thread, a bore, an auxiliary circle and a keyway.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property PartCADWorm() As PartFeaturesALL
        Get
            Dim dblDegrees As Single = 360
            Dim objPart As New PartFeaturesALL
            With objPart
                .Units = Inch
                .PartName = strName & ".Worm"
                'STEP #1 - SKETCH REVOLVE
                Dim objRevolveAxis As New LineCI
                objRevolveAxis.Xs = 0
                objRevolveAxis.Ys = 0
                objRevolveAxis.Xe = 1
                objRevolveAxis.Ye = 0
                objRevolveAxis.Construction = True

                objRevolveAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
                .SketchRevolveBase.Axis = objRevolveAxis
                .SketchRevolveBase.Name = strName
                .SketchRevolveBase.Degrees = dblDegrees
                .SketchRevolveBase.IsCut = False
                If Enveloping_System = Enveloping.Single_Enveloping Then
                    .SketchRevolveBase.SketchCI.Entities = colRevolveWorm
                Else
                    .SketchRevolveBase.SketchCI.Entities = colRevolveWormDoubleEnveloping
                End If
                .SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName

                'STEP #1A - HELICAL GUIDE SET
                .HelicalGearTooth.HelixPlaneName = "HelixPlane" & strName

                'STEP #2 - TOOTH
                'Enveloping routines
                If Enveloping_System = Enveloping.Single_Enveloping Then
                    With .WormHelix
                        .StartPlane = PartFeaturesALL.PlanesCI.Front
                        .dblHelixDiameter = dblWormPitchDiameter
                        Dim sht As Short
                        ' The helix plane sits a whole number of leads from the middle, CShort
                        ' rounding half length / lead + 1. For example 0.75 / 0.62832 + 1 = 2.19
                        ' rounds to 2, an offset of 1.2566 in. colWormToothEntities(True) shifts
                        ' its sketch by the same lead count, so the two must stay in step.
                        sht = CShort((dblWormLength / 2) / dblWormLead + 1)
                        .dblPlaneOffset = sht * dblWormLead / Inch
                        .HelixPlane = PartFeaturesALL.PlanesCI.WormHelixPlane
                        .HelixName = "GearHelix" & strName
                        ' Lead and plane offset are divided by Inch for the CAD side; the helix
                        ' diameter is passed as stored.
                        .dblWormLead = dblWormLead / Inch
                        ' Both hands set Reversed and leave the plane unflipped; only Clockwise
                        ' differs.
                        If Direction_Gear = Direction.Right_Hand Then
                            .Reversed = True
                            .FlipPlaneDirection = False
                            .Clockwise = True
                        Else
                            .Reversed = True
                            .FlipPlaneDirection = False
                            .Clockwise = False
                        End If
                        .SketchName = "SketchHelix" & strName
                        .intWormThreads = intThreads
                        .CutName = "ToothCut" & strName
                        .IsCut = True
                        .SketchCI.Entities = colWormToothEntities(True)
                        .SketchCI.SketchName = "SketchTooth" & strName
                        .SketchCI.Plane = PartFeaturesALL.PlanesCI.Top
                        .ToothPlaneName = "ToothPlane" & strName
                        .HelixPlaneName = "HelixPlane" & strName
                    End With
                ElseIf Enveloping_System = Enveloping.Double_Enveloping Then
                    ' Double enveloping uses the guide-curve set built from swept points in place
                    ' of the helical cut.
                    .GuideCurveSet = colWormGuideCurvesDoubleEnveloping
                    .GuideCurveSet.Name = "GuideCurve"
                    .GuideCurveSet.IsCut = True
                End If
                .SketchExtrudeTooth.Name = "ToothExtrudeCut"

                'STEP #3 - PATTERN
                .Pattern.Name = "PatternThread" & strName
                .Pattern.Plane = PartFeaturesALL.PlanesCI.Front
                ' One pattern step per thread, e.g. pi for two threads, with every thread
                ' patterned.
                .Pattern.RepeatIncrement = 2 * Math.PI / intThreads
                .Pattern.dblPatternRadius = dblWormPitchDiameter / 2
                .Pattern.PatternType = EntitiesCI.PatternType.Circular
                .Pattern.TeethToPattern = CShort(intThreads)

                'STEP #6 - TAPER
                .TaperBoreRevolve.SketchCI.Entities = colBoreCutRevolveEntities(Me, 2)
                .TaperBoreRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .TaperBoreRevolve.SketchCI.SketchName = "BoreRevolveSketch"
                .TaperBoreRevolve.Degrees = dblDegrees
                .TaperBoreRevolve.IsCut = True
                .TaperBoreRevolve.Name = "BoreRevolveCut"

                'Auxiliary Sketches...not a part feature, used to hold auxiliary sketches while the
                'part feature is being drawn.
                .AuxiliarySketch.SketchCI.Entities = colAuxiliarySketchWorm
                .AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
                .AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .AuxiliarySketch.Depth1 = 0
                .AuxiliarySketch.Depth2 = 0

                'Keyway...part of bore and hub
                .Keyway.SketchCI.Entities = colKeyway(Me, 2)
                .Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .Keyway.SketchCI.SketchName = "KeywaySketch"
                .Keyway.Name = "Keyway"
                .Keyway.IsCut = True

            End With


            Return objPart
        End Get
    End Property
    ''' <summary>
    ''' Builds a hob-like cutter body: a revolve axis, a helix at the worm pitch diameter offset by
    ''' a quarter lead, and the colWormHobbEntities profile as a non-cut feature.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property PartCADHobb() As PartFeaturesALL
        Get
            Dim dblDegrees As Single = 360
            Dim objPart As New PartFeaturesALL
            With objPart

                'STEP #1 - SKETCH REVOLVE
                .Units = Inch
                .PartName = strName & ".Hobb"
                Dim objRevolveAxis As New LineCI
                objRevolveAxis.Xs = 0
                objRevolveAxis.Ys = 0
                objRevolveAxis.Xe = 1
                objRevolveAxis.Ye = 0
                objRevolveAxis.Construction = True
                objRevolveAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
                .SketchRevolveBase.Axis = objRevolveAxis
                .SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName

                'STEP #1A - HELICAL GUIDE SET
                .HelicalGearTooth.HelixPlaneName = "CutterPlane"

                'STEP #2 - TOOTH
                With .WormHelix
                    .StartPlane = PartFeaturesALL.PlanesCI.Front
                    .dblHelixDiameter = dblWormPitchDiameter
                    .dblPlaneOffset = dblWormLead / 4 / Inch
                    .HelixPlane = PartFeaturesALL.PlanesCI.WormHelixPlane
                    .HelixName = "GearHelix" & strName
                    .dblWormLead = dblWormLead / Inch
                    ' Right hand flips the plane and reverses the helix, left hand does neither,
                    ' and both run clockwise.
                    If Direction_Gear = Direction.Right_Hand Then
                        .Reversed = True
                        .FlipPlaneDirection = True
                        .Clockwise = True
                    Else
                        .Reversed = False
                        .FlipPlaneDirection = False
                        .Clockwise = True
                    End If

                    .SketchName = "SketchHelix" & strName
                    .intWormThreads = 0.5
                    .CutName = "ToothHob" & strName
                    .IsCut = False

                    .SketchCI.Entities = colWormHobbEntities
                    .SketchCI.SketchName = "SketchTooth" & strName
                    .SketchCI.Plane = PartFeaturesALL.PlanesCI.Top

                    .ToothPlaneName = "ToothPlane" & strName
                    .HelixPlaneName = "CutterPlane"
                End With
                .SketchExtrudeTooth.Name = "Hobb"
                .Pattern.Plane = PartFeaturesALL.PlanesCI.Front
                Return objPart
            End With
        End Get
    End Property
#Region " Model CAD Clean Up "
    ''' <summary>
    ''' Involute pressure angle at radius pitch radius plus offset, from cos a = base radius /
    ''' radius; the extra factor in the denominator equals 1. An offset of 0 returns the transverse
    ''' angle, e.g. acos(2.8127 / 3) = 20.36, and a radius inside the base circle gives NaN.
    ''' </summary>
    Public ReadOnly Property dblPressureAngleRev3(ByVal myFacePlaneOffset As Double) As Double
        Get
            Dim dblA As Double
            Dim dblBaseDia As Double
            Dim dblPitchRadius As Double
            Dim dblCosPressAngle As Double

            dblBaseDia = dblBaseDiameter
            dblPitchRadius = dblPitchDiameter / 2 + myFacePlaneOffset
            dblCosPressAngle = dblBaseDia / 2 / (dblPitchRadius * (dblBaseDia / 2 / (dblBaseDia / 2)))
            Return Math.Acos(dblCosPressAngle) / Constantes.DegToRad

        End Get
    End Property
    ''' <summary>
    ''' Builds one wheel tooth section on a plane turned AngleDeg about the worm axis. Two temporary
    ''' Spur objects copy this set's pitch, coefficients and backlash, with the worm modelled as a
    ''' 1000-tooth gear. The wheel modification is tuned so the pair meets at the distance seen in
    ''' that plane, and the 2D tooth points are then placed in 3D. blnPass reports success, and on
    ''' any exception the result is Nothing.
    ''' </summary>
    Public Function colWheelToothEntitiesREV3(ByVal AngleDeg As Single, ByRef myPlanePoints As System.Array, ByVal myDrop As Double, ByRef blnPass As Boolean, ByRef myDB() As Double) As Microsoft.VisualBasic.Collection
        'Creates sketches for the wheel tooth using rotated section planes to validate the location and rotation of the tooth component model.

        Dim myMatrix(2, 2) As Double

        Try
            Dim objSpur As New Spur("Temp")
            objSpur.Units = Units
            objSpur.Gear_Standard = Spur.Standards.Custom_Coefficients 'Use custom coefficiaents
            objSpur.dblPressureAngle = dblPressureAngle
            objSpur.dblAddendumCoef = dblAddendumCoef
            objSpur.dblClearanceCoef = dblClearanceCoef
            objSpur.dblDiametralPitch = dblDiametralPitch
            objSpur.intNumberOfTeeth = intNumberOfTeeth
            objSpur.dblAddModCoef = dblAddModCoef_Wheel
            objSpur.dblBacklash = dblBacklashGear
            'Worm Gear
            Dim objWorm As New Spur("1000")
            objWorm.Units = Units
            objWorm.Gear_Standard = Spur.Standards.Custom_Coefficients 'Use custom coefficiaents
            objWorm.dblPressureAngle = dblPressureAngle
            objWorm.dblAddendumCoef = dblAddendumCoef
            objWorm.dblClearanceCoef = dblClearanceCoef
            objWorm.dblDiametralPitch = dblDiametralPitch
            objWorm.dblDiametralPitch = dblDiametralPitch
            objWorm.intNumberOfTeeth = 1000
            objWorm.dblAddModCoef = dblAddModCoef_Worm
            objWorm.dblBacklash = dblBacklashWorm

            Dim X, Y As Double
            ' X and Y locate the rotated worm pitch point relative to the wheel center in the
            ' section plane.
            X = dblCenterDistance - (dblWormPitchDiameter / 2 * Math.Cos(AngleDeg * Constantes.DegToRad))
            Y = (dblWormPitchDiameter / 2 * Math.Sin(AngleDeg * Constantes.DegToRad))
            Dim objTriangleSide1 As Double = Math.Sqrt(X ^ 2 + Y ^ 2)
            Dim objTriangleAngle3 As Double
            Dim strDirection As String
            If Direction_Gear = Direction.Right_Hand Then
                ' Axial advance of the thread at this angle: lead times the fraction of a turn,
                ' scaled by (worm pitch diameter + wheel modification) / worm pitch diameter. Lead
                ' 0.62832 at 14.75 degrees gives 0.02574; left hand negates it.
                objTriangleAngle3 = dblWormLead * (AngleDeg / 360) * ((dblWormPitchDiameter + dblAddendumModificationWheel) / dblWormPitchDiameter)
            Else
                objTriangleAngle3 = -dblWormLead * (AngleDeg / 360) * ((dblWormPitchDiameter + dblAddendumModificationWheel) / dblWormPitchDiameter)
            End If
            Dim objTriangleSide4 As Double = Math.Sqrt(objTriangleSide1 ^ 2 + objTriangleAngle3 ^ 2)
            Dim objTriangleSide4Offset As Double = (objTriangleSide4 - dblPitchDiameter / 2) / 2

            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI
            Dim objSpline As New SplineCI
            Dim col3 As New Microsoft.VisualBasic.Collection
            Dim myDB2() As Double = Nothing

            Dim dblOffset As Double

            ' Solved by Formulas.ObliqueTriangleSolvecGivenCab from AngleDeg, the center distance
            ' and the worm pitch radius.
            Dim dblTotalOffset As Double = Formulas.ObliqueTriangleSolvecGivenCab(AngleDeg * Constantes.DegToRad, dblCenterDistance, dblWormPitchDiameter / 2)

            ' Target distance for the spur pair: the 1000-tooth worm's pitch radius plus that
            ' triangle result.
            Dim dblDistance As Double = (objWorm.dblPitchDiameter / 2) + dblTotalOffset

            'Create helix and tooth array.
            objWorm.dblAddModCoef = dblAddModCoef_Worm

            ' TestCenterDistance returns a wheel modification for this distance, and the stored
            ' wheel coefficient is added on top before the wheel tooth is generated.
            Dim dblWheelAddmod As Double = Formulas.TestCenterDistance(objSpur, objWorm, dblDistance)
            dblWheelAddmod += dblAddModCoef_Wheel
            objSpur.dblAddModCoef = dblWheelAddmod

            ' Sets the creating-model flag on frmDraleLor before building the array; this method
            ' does not clear it.
            frmDraleLor.blnCreatingModel = True
            ' myDrop carries the crowning value PartCADGear computed for this section.
            Formulas.CreateToothArray(objSpur, myDB2, False, 0, myDrop, False)

            Dim strZCoords As String

            Dim crtr, crtr2 As Short
            Dim shtStart As Short
            Dim dblVariance As Double
            Dim dblA As Double, dblY As Double
            Dim dblTemp0 As Double, dblTemp1 As Double, dblTemp2 As Double
            Dim dbl0 As Double, dbl1 As Double, dbl2 As Double
            Dim dblAngle As Double
            ' A missing array or one with fewer than 9 values fails the section.
            If myDB2 IsNot Nothing Then
                If myDB2.Length < 9 Then blnPass = False : Return Nothing
            Else
                blnPass = False : Return Nothing
            End If
            blnPass = True
            ' Each x,y pair becomes an x,y,z triple, so the output is 1.5 times as long as the
            ' input.
            Dim dbl3(CInt(myDB2.Length * 1.5 - 1)) As Double
            shtStart = 0
            Dim shtDir As Short
            shtDir = 1
            If Direction_Gear = Direction.Right_Hand Then shtDir = -1
            Dim dblDropCoordPitchDia As Double
            ' Odd entries, the y values, are divided by the cosine of the lead angle, widening the
            ' tooth across the section, e.g. by 1 / 0.9806 at 11.31 degrees.
            For crtr = 1 To myDB2.Length - 1 Step 2
                myDB2(crtr + 0) /= Math.Cos(dblWormHelixAngle * Constantes.DegToRad)

            Next
            ' Offset that puts the first point's radius at the wheel tip radius; it is added to
            ' each point's depth below.
            dblDropCoordPitchDia = myDB2(0) - (dblPitchDiameter / 2 + dblAddendum)

            ' For each point, dblY is its depth from the worm axis. The first coordinate is the
            ' thread advance plus y times the hand sign, and the depth is rotated by AngleDeg into
            ' the other two coordinates.
            For crtr = 0 To myDB2.Length - 2 Step 2
                dblY = dblCenterDistance - myDB2(crtr + 0) + dblDropCoordPitchDia
                dbl3(shtStart + 0) = (objTriangleAngle3 + myDB2(crtr + 1) * shtDir)
                dbl3(shtStart + 1) = (-(dblCenterDistance - dblY * Math.Cos(AngleDeg * Constantes.DegToRad)))
                dbl3(shtStart + 2) = (dblY * Math.Sin(AngleDeg * Constantes.DegToRad))
                shtStart += 3
            Next

            ' Swaps the first and third coordinate of every triple and negates the new first,
            ' reorienting the points into the CAD plane frame.
            For crtr = 0 To dbl3.Length - 2 Step 3
                Formulas.SwapDbl(dbl3(crtr + 0), dbl3(crtr + 2))
                dbl3(crtr + 0) = -dbl3(crtr + 0)
            Next
            ' Plane points are the first tooth point, a point on the worm axis at the thread
            ' advance, and the last tooth point; they are returned through myPlanePoints.
            myMatrix(0, 0) = dbl3(0)
            myMatrix(0, 1) = dbl3(1)
            myMatrix(0, 2) = dbl3(2)
            myMatrix(1, 0) = objTriangleAngle3 * shtDir
            myMatrix(1, 1) = -dblCenterDistance
            myMatrix(1, 2) = 0
            shtStart = dbl3.Length - 3
            myMatrix(2, 0) = dbl3(shtStart + 0)
            myMatrix(2, 1) = dbl3(shtStart + 1)
            myMatrix(2, 2) = dbl3(shtStart + 2)
            myPlanePoints = myMatrix
            ' A single fixed, non-construction 3D spline.
            col3.Add(New SplineCI)
            objSpline = CType(col3.Item(col3.Count), SplineCI)
            objSpline.DB = dbl3
            objSpline.Construction = False
            objSpline.Is2d = False
            objSpline.Restraint(0) = EntitiesCI.Restraints.Fixed

            Return col3

        Catch ex As Exception
            blnPass = False
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Display wheel tooth built from the cached myDB array: x is shifted to be measured from the
    ''' worm axis and y by a quarter of the worm lead. The profile is closed by two fixed lines
    ''' through a hook point beyond the tip.
    ''' </summary>
    Public ReadOnly Property colWheelToothEntities(ByVal Angle As Single, ByVal blnForCAD As Boolean) As Microsoft.VisualBasic.Collection
        Get
            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI
            Dim objSpline As New SplineCI
            Dim col3 As New Microsoft.VisualBasic.Collection
            Dim myDB() As Double = Me.myDB
            Dim dblDB(myDB.Length - 1) As Double
            Dim crtr As Short
            Dim shtSign As Short
            shtSign = 1
            If Direction_Gear = Direction.Left_hand Then shtSign = -1
            Dim dblOffset As Double

            For crtr = 0 To myDB.Length - 2 Step 2
                dblDB(crtr) = myDB(crtr + 0)
                dblDB(crtr + 1) = myDB(crtr + 1)
            Next

            ' Shift by the unmodified center distance, e.g. (6 + 1) / 2 = 3.5.
            dblOffset = (dblPitchDiameter + dblWormPitchDiameter) / 2

            For crtr = 0 To myDB.Length - 1 Step 2

                dblDB(crtr) = dblDB(crtr) - dblOffset
            Next

            ' Quarter-lead shift along y, e.g. 0.62832 / 4 = 0.15708.
            dblOffset = dblWormLead / 4

            For crtr = 1 To myDB.Length - 1 Step 2
                dblDB(crtr) = dblDB(crtr) + dblOffset
            Next

            col3.Add(New SplineCI)
            objSpline = CType(col3.Item(col3.Count), SplineCI)
            objSpline.DB = dblDB
            objSpline.Construction = False
            objSpline.Is2d = True
            objSpline.Restraint(0) = EntitiesCI.Restraints.Fixed

            'Calc curve first point - Addendum
            crtr = dblDB.Length - 1

            ' Closing hook: from the last point out to x0 plus 1.5 wheel addenda at the mid y of
            ' the first and last points, then back to the first point.
            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = dblDB(crtr - 1)
            objLine.Ys = dblDB(crtr)
            objLine.Xe = dblDB(0) + dblAddendumGear * 1.5 'Hook
            objLine.Ye = (dblDB(1) + dblDB(crtr)) / 2 'Drop addendum hook

            objLine.Restraint(0) = EntitiesCI.Restraints.Fixed

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = dblDB(0) + dblAddendumGear * 1.5 'Hook
            objLine.Ys = (dblDB(1) + dblDB(crtr)) / 2 'Drop addendum hook
            objLine.Xe = dblDB(0)
            objLine.Ye = dblDB(1)

            objLine.Restraint(0) = EntitiesCI.Restraints.Fixed

            Return col3
        End Get
    End Property

    ''' <summary>
    ''' Six-entity cutter profile: tip line, fillet arc, root line, second fillet arc, flank back to
    ''' the tip, and closing tip line. The tip is 1.25 wheel addenda inside the worm pitch radius,
    ''' the root one wheel dedendum outside it, and the fillets have a radius of 0.3 wheel addenda.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property colWormHobbEntities() As Microsoft.VisualBasic.Collection
        Get
            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI
            Dim col3 As New Microsoft.VisualBasic.Collection
            Dim x(3) As Double
            Dim y(3) As Double
            Dim dblRadius1, dblRadius2 As Double
            Dim dblX1(6) As Double
            Dim dblY1(6) As Double
            ' The angle used is the normal angle over the cosine of the lead angle, e.g. 20 /
            ' 0.9806 = 20.40; dblSinPressAngle holds the tangent of that angle.
            Dim dblPressAngle As Double = dblNormalPressureAngle / Math.Cos(dblWormHelixAngle * Constantes.DegToRad)
            Dim dblSinPressAngle As Double = Math.Tan(dblNormalPressureAngle / Math.Cos(dblWormHelixAngle * Constantes.DegToRad) * Constantes.DegToRad)

            ' Half-widths of the tooth space: half of (circular pitch minus wheel thickness),
            ' minus the flank run over the dedendum at the root, or plus the run over 1.25 addenda
            ' at the tip.
            Dim dblOffset As Double = (dblCirclePitch - dblToothThicknessGear) / 2 - (dblDedendumGear * dblSinPressAngle)

            Dim dblStartPointX As Double = (dblCirclePitch - dblToothThicknessGear) / 2 + dblAddendumGear * dblSinPressAngle * 1.25

            x(0) = dblWormPitchDiameter / 2 - (dblAddendumGear * 1.25)
            x(1) = x(0)
            x(2) = dblWormPitchDiameter / 2 + dblDedendumGear
            x(3) = x(2)

            y(0) = dblStartPointX
            y(1) = -dblStartPointX
            y(2) = -dblOffset
            y(3) = dblOffset

            'Angle of pitch diameter
            Dim dbllraDxP As Double = (90 - dblPressAngle) / 2 * Constantes.DegToRad

            ' Each fillet center lies tan((90 - a) / 2) * r from the corner, on the bisector
            ' between flank and root.
            dblRadius2 = (dblAddendumGear * 0.3)

            dblY1(1) = y(2) + (Math.Tan(dbllraDxP) * dblRadius2)
            dblY1(2) = dblY1(1) - Math.Cos(dblPressAngle * Constantes.DegToRad) * dblRadius2
            dblY1(3) = dblY1(1)

            dblX1(1) = x(2) - dblRadius2
            dblX1(2) = dblX1(1) + Math.Sin(dblPressAngle * Constantes.DegToRad) * dblRadius2
            dblX1(3) = x(2)

            ' The second fillet mirrors the first across y = 0.
            dblY1(4) = dblY1(1) * -1
            dblY1(6) = dblY1(2) * -1
            dblY1(5) = dblY1(3) * -1
            dblX1(4) = dblX1(1)
            dblX1(6) = dblX1(2)
            dblX1(5) = dblX1(3)
            Dim crtr As Integer
            ' Swaps every x and y so the profile lies along the sketch plane's axes.
            For crtr = 0 To 3
                Formulas.SwapDbl(x(crtr), y(crtr))
            Next
            For crtr = 1 To 6
                Formulas.SwapDbl(dblX1(crtr), dblY1(crtr))
            Next

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = x(1)
            objLine.Ys = y(1)
            objLine.Xe = dblX1(2)
            objLine.Ye = dblY1(2)

            col3.Add(New ArcByCSECI)
            objArc = CType(col3.Item(col3.Count), ArcByCSECI)
            objArc.Xs = dblX1(2)
            objArc.Ys = dblY1(2)
            objArc.Xe = dblX1(3)
            objArc.Ye = dblY1(3)
            objArc.Xc = dblX1(1)
            objArc.Yc = dblY1(1)
            objArc.Direction = -1

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = dblX1(3)
            objLine.Ys = dblY1(3)
            objLine.Xe = dblX1(5)
            objLine.Ye = dblY1(5)

            col3.Add(New ArcByCSECI)
            objArc = CType(col3.Item(col3.Count), ArcByCSECI)
            objArc.Xs = dblX1(5)
            objArc.Ys = dblY1(5)
            objArc.Xe = dblX1(6)
            objArc.Ye = dblY1(6)
            objArc.Xc = dblX1(4)
            objArc.Yc = dblY1(4)
            objArc.Direction = -1

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = dblX1(6)
            objLine.Ys = dblY1(6)
            objLine.Xe = x(0)
            objLine.Ye = y(0)

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = x(0)
            objLine.Ys = y(0)
            objLine.Xe = x(1)
            objLine.Ye = y(1)

            Return col3


        End Get
    End Property

    ''' <summary>
    ''' Builds a GuideCurveSetCI for the double-enveloping thread by sampling every 10 degrees of
    ''' worm rotation while the wheel turns threads / teeth as far. Each point's radius follows a
    ''' circle about the wheel center, so the thread deepens toward the worm ends. The root path
    ''' goes to Path; flank curves at fillet height and at the tip go to GuideCurve1 to 4, each
    ''' joining one side with the mirror of the other.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property colWormGuideCurvesDoubleEnveloping() As GuideCurveSetCI
        Get
            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI
            Dim col3 As New Microsoft.VisualBasic.Collection
            Dim GCS As New GuideCurveSetCI

            Dim dblAddendum As Double
            ' The working addendum is 1.25 worm addenda. dblGearPitchDiameter holds half the wheel
            ' pitch diameter, so dblInnerRadius is the unmodified center distance.
            dblAddendum = dblAddendumWorm * 1.25
            Dim dblGearPitchDiameter As Double = dblPitchDiameter / 2
            Dim dblWormPitchRadius As Double = dblWormPitchDiameter / 2
            Dim intThreads As Short = Me.intThreads
            Dim intTeeth As Short = intNumberOfTeeth
            Dim dblToothHalf As Double = dblToothThicknessWorm / 2
            Dim dblFillet As Double = dblAddendum * Math.Tan(dblPressureAngle * Constantes.DegToRad)
            Dim dblToothPlusFillet As Double = dblToothHalf + dblFillet
            dblFillet = dblDedendum * Math.Tan(dblPressureAngle * Constantes.DegToRad)
            Dim dblToothMinusFillet As Double = dblToothHalf - dblFillet
            Dim dblInnerRadius As Double = dblGearPitchDiameter + dblWormPitchRadius
            Dim dblMiddleRadius As Double = (dblWormPitchRadius + dblAddendum)
            Dim dblOuterRadius As Double = (dblWormPitchRadius - dblDedendum)
            ' Envelope limit in degrees of wheel rotation, 1.4 times atan(worm length / wheel
            ' pitch diameter), e.g. 1.4 * atan(1.5 / 6) = 19.65.
            Dim dblPercentageOfEnvelope As Double = (Math.Atan(Me.dblWormLength / Me.dblPitchDiameter)) / Constantes.DegToRad * 1.4
            Dim dblAngleBetweenTeeth As Double = dblGearPitchDiameter * (2 * Math.PI) / intTeeth
            Dim dblAngle, dblOrientation As Double
            Dim dblAngleLimit As Double = 10

            Dim dblAngleAdjustment As Double = 0
            Dim tagParentPoint As Short
            Dim shtLastPoint As Short
            Dim dblLastOrientation As Double
            Dim dblRadius As Double
            Dim objX, objY, objZ, objW As Double
            Dim col8 As New Microsoft.VisualBasic.Collection
            Dim col9 As New Microsoft.VisualBasic.Collection
            Dim col10 As New Microsoft.VisualBasic.Collection
            Dim col11 As New Microsoft.VisualBasic.Collection
            Dim col12 As New Microsoft.VisualBasic.Collection
            Dim sngDirection As Short = -1
            If Direction_Gear = Direction.Left_hand Then sngDirection = 1
            'Group 1......Root Diameter Worm
            Do While (dblAngle <= dblPercentageOfEnvelope)
                ' Wheel angle = offset + worm orientation * threads / teeth, and radius = worm
                ' pitch radius + wheel radius * (1 - cos angle). With 2 threads and 60 teeth,
                ' orientation 300 gives 10 degrees and a radius rise of 3 * (1 - 0.9848) = 0.0456.
                dblAngle = dblAngleAdjustment + ((dblOrientation * intThreads) / intTeeth)
                dblRadius = dblWormPitchRadius + (dblGearPitchDiameter - Math.Cos(dblAngle * Constantes.DegToRad) * dblGearPitchDiameter)
                objY = Math.Sin(dblOrientation * Constantes.DegToRad) * dblRadius * sngDirection
                objZ = -Math.Cos(dblOrientation * Constantes.DegToRad) * dblRadius
                objX = Math.Sin(dblAngle * Constantes.DegToRad) * dblGearPitchDiameter
                ' Stored as (Y, Z, X), with Y carrying the hand sign.
                col8.Add(New Double() {objY, objZ, objX})
                dblOrientation += dblAngleLimit
            Loop
            ' The loop adds one point past the limit before stopping. In the example, points run
            ' to 590 degrees, so shtLastPoint is 59 and item 59, at 580 degrees, is the outermost
            ' point used.
            dblLastOrientation = dblOrientation - dblAngleLimit
            shtLastPoint = CShort(dblLastOrientation / dblAngleLimit)
            ' One side is added from the outermost point inward down to item 2, then the mirror
            ' from item 1 outward with Y and X negated, giving one continuous curve through the
            ' middle.
            For tagParentPoint = shtLastPoint To 2 Step -1
                Dim myPts() As Double = CType(col8(tagParentPoint), Double())
                Dim temp() As Double = New Double(2) {}
                temp(0) = myPts(0)
                temp(1) = myPts(1)
                temp(2) = myPts(2)
                GCS.Path.Add(temp, Nothing, 1)
            Next
            For tagParentPoint = 1 To shtLastPoint
                Dim myPts() As Double = CType(col8(tagParentPoint), Double())
                Dim temp() As Double = New Double(2) {}
                temp(0) = -myPts(0)
                temp(1) = myPts(1)
                temp(2) = -myPts(2)
                GCS.Path.Add(temp, Nothing, 1)
            Next

            'Group 2..... Fillet
            dblAngleAdjustment = Math.Atan(dblToothPlusFillet / (dblGearPitchDiameter - dblDedendum)) / Constantes.DegToRad 'opposite / adjacent
            ' Fillet-height flank: the start angle is offset by atan((half tooth + fillet run) /
            ' (wheel radius - dedendum)), and the radius follows a circle of radius inner minus
            ' middle; col10 repeats it with the offset negated for the other flank.
            For dblOrientation = 0 To dblLastOrientation Step dblAngleLimit
                dblAngle = dblAngleAdjustment + ((dblOrientation * intThreads) / intTeeth)
                dblRadius = dblMiddleRadius + (dblInnerRadius - dblMiddleRadius - Math.Cos(dblAngle * Constantes.DegToRad) * (dblInnerRadius - dblMiddleRadius))
                objY = Math.Sin(dblOrientation * Constantes.DegToRad) * dblRadius * sngDirection
                objZ = -Math.Cos(dblOrientation * Constantes.DegToRad) * dblRadius
                objX = Math.Sin(dblAngle * Constantes.DegToRad) * (dblInnerRadius - dblMiddleRadius)
                col9.Add(New Double() {objY, objZ, objX})
            Next
            dblAngleAdjustment = Math.Atan(-dblToothPlusFillet / (dblGearPitchDiameter - dblDedendum)) / Constantes.DegToRad
            For dblOrientation = 0 To dblLastOrientation Step dblAngleLimit
                dblAngle = dblAngleAdjustment + ((dblOrientation * intThreads) / intTeeth)
                dblRadius = dblMiddleRadius + (dblInnerRadius - dblMiddleRadius - Math.Cos(dblAngle * Constantes.DegToRad) * (dblInnerRadius - dblMiddleRadius))
                objY = Math.Sin(dblOrientation * Constantes.DegToRad) * dblRadius * sngDirection
                objZ = -Math.Cos(dblOrientation * Constantes.DegToRad) * dblRadius
                objX = Math.Sin(dblAngle * Constantes.DegToRad) * (dblInnerRadius - dblMiddleRadius)
                col10.Add(New Double() {objY, objZ, objX})
            Next
            For tagParentPoint = shtLastPoint To 2 Step -1
                Dim myPts() As Double = CType(col9(tagParentPoint), Double())
                Dim temp() As Double = New Double(2) {}
                temp(0) = myPts(0)
                temp(1) = myPts(1)
                temp(2) = myPts(2)
                GCS.GuideCurve1.Add(temp, Nothing, 1)
            Next
            For tagParentPoint = 1 To shtLastPoint
                Dim myPts() As Double = CType(col10(tagParentPoint), Double())
                Dim temp() As Double = New Double(2) {}
                temp(0) = -myPts(0)
                temp(1) = myPts(1)
                temp(2) = -myPts(2)
                GCS.GuideCurve1.Add(temp, Nothing, 1)
            Next
            'Guide Curve 1 set of +/- points is completed. Now the second guide curve set uses the opposite sides.
            For tagParentPoint = shtLastPoint To 2 Step -1
                Dim myPts() As Double = CType(col10(tagParentPoint), Double())
                Dim temp() As Double = New Double(2) {}
                temp(0) = myPts(0)
                temp(1) = myPts(1)
                temp(2) = myPts(2)
                GCS.GuideCurve2.Add(temp, Nothing, 1)
            Next
            For tagParentPoint = 1 To shtLastPoint
                Dim myPts() As Double = CType(col9(tagParentPoint), Double())
                Dim temp() As Double = New Double(2) {}
                temp(0) = -myPts(0)
                temp(1) = myPts(1)
                temp(2) = -myPts(2)
                GCS.GuideCurve2.Add(temp, Nothing, 1)
            Next

            'Root Diameter Gear and Tip of tooth at Pitch Diameter.
            dblAngleAdjustment = Math.Atan(dblToothMinusFillet / (dblGearPitchDiameter + dblAddendum)) / Constantes.DegToRad 'opposite / adjacent
            ' Tip-level curves use (half tooth - dedendum run) / (wheel radius + addendum) for the
            ' offset, and a circle whose radius is dblInnerRadius minus dblOuterRadius.
            For dblOrientation = 0 To dblLastOrientation Step dblAngleLimit
                dblAngle = dblAngleAdjustment + ((dblOrientation * intThreads) / intTeeth)
                dblRadius = dblOuterRadius + (dblInnerRadius - dblOuterRadius - Math.Cos(dblAngle * Constantes.DegToRad) * (dblInnerRadius - dblOuterRadius))
                objY = Math.Sin(dblOrientation * Constantes.DegToRad) * dblRadius * sngDirection
                objZ = -Math.Cos(dblOrientation * Constantes.DegToRad) * dblRadius
                objX = Math.Sin(dblAngle * Constantes.DegToRad) * (dblInnerRadius - dblOuterRadius)
                col11.Add(New Double() {objY, objZ, objX})
            Next
            dblAngleAdjustment = Math.Atan(-dblToothMinusFillet / (dblGearPitchDiameter + dblAddendum)) / Constantes.DegToRad
            For dblOrientation = 0 To dblLastOrientation Step dblAngleLimit
                dblAngle = dblAngleAdjustment + ((dblOrientation * intThreads) / intTeeth)
                dblRadius = dblOuterRadius + (dblInnerRadius - dblOuterRadius - Math.Cos(dblAngle * Constantes.DegToRad) * (dblInnerRadius - dblOuterRadius))
                objY = Math.Sin(dblOrientation * Constantes.DegToRad) * dblRadius * sngDirection
                objZ = -Math.Cos(dblOrientation * Constantes.DegToRad) * dblRadius
                objX = Math.Sin(dblAngle * Constantes.DegToRad) * (dblInnerRadius - dblOuterRadius)
                col12.Add(New Double() {objY, objZ, objX})
            Next
            ' GuideCurve3 pairs col11 with mirrored col12 and GuideCurve4 the reverse, as with
            ' curves 1 and 2.
            For tagParentPoint = shtLastPoint To 2 Step -1
                Dim myPts() As Double = CType(col11(tagParentPoint), Double())
                Dim temp() As Double = New Double(2) {}
                temp(0) = myPts(0)
                temp(1) = myPts(1)
                temp(2) = myPts(2)
                GCS.GuideCurve3.Add(temp, Nothing, 1)
            Next
            For tagParentPoint = 1 To shtLastPoint
                Dim myPts() As Double = CType(col12(tagParentPoint), Double())
                Dim temp() As Double = New Double(2) {}
                temp(0) = -myPts(0)
                temp(1) = myPts(1)
                temp(2) = -myPts(2)
                GCS.GuideCurve3.Add(temp, Nothing, 1)
            Next
            For tagParentPoint = shtLastPoint To 2 Step -1
                Dim myPts() As Double = CType(col12(tagParentPoint), Double())
                Dim temp() As Double = New Double(2) {}
                temp(0) = myPts(0)
                temp(1) = myPts(1)
                temp(2) = myPts(2)
                GCS.GuideCurve4.Add(temp, Nothing, 1)
            Next
            For tagParentPoint = 1 To shtLastPoint
                Dim myPts() As Double = CType(col11(tagParentPoint), Double())
                Dim temp() As Double = New Double(2) {}
                temp(0) = -myPts(0)
                temp(1) = myPts(1)
                temp(2) = -myPts(2)
                GCS.GuideCurve4.Add(temp, Nothing, 1)
            Next

            Return GCS


        End Get
    End Property

    ''' <summary>
    ''' Axial section of one worm tooth space as six entities in the order line, arc, line, arc,
    ''' line, line, which DrawWormTooth relies on. blnForCAD lengthens the tip by a quarter addendum
    ''' and shifts the whole profile by a whole number of leads, onto the helix plane that
    ''' PartCADWorm places.
    ''' </summary>
    Public ReadOnly Property colWormToothEntities(ByVal blnForCAD As Boolean) As Microsoft.VisualBasic.Collection
        Get
            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI
            Dim col3 As New Microsoft.VisualBasic.Collection
            Dim x(3) As Double
            Dim y(3) As Double
            ' Worm root radius, e.g. 0.5 - 0.125 = 0.375.
            Dim dblAdd As Double = dblWormPitchDiameter / 2 - dblDedendumWorm
            Dim dblRadius1, dblRadius2 As Double
            Dim dblX1(6) As Double
            Dim dblY1(6) As Double
            Dim dblPressAngle As Double = dblNormalPressureAngle / Math.Cos(dblWormHelixAngle * Constantes.DegToRad)
            Dim dblSinPressAngle As Double = Math.Tan(dblNormalPressureAngle / Math.Cos(dblWormHelixAngle * Constantes.DegToRad) * Constantes.DegToRad)
            ' Half-width of the space at the root: half of (circular pitch - worm thickness) minus
            ' the flank run over the dedendum. For example (0.31416 - 0.15708) / 2 - 0.125 * tan
            ' 20.40 = 0.07854 - 0.0465 = 0.0320.
            Dim dblOffset As Double = (dblCirclePitch - dblToothThicknessWorm) / 2 - (dblDedendumWorm * dblSinPressAngle)
            Dim dblStartPointX As Double
            If blnForCAD Then
                dblStartPointX = (dblCirclePitch - dblToothThicknessWorm) / 2 + dblAddendumWorm * dblSinPressAngle * 1.25
            Else
                dblStartPointX = (dblCirclePitch - dblToothThicknessWorm) / 2 + dblAddendumWorm * dblSinPressAngle
            End If

            Dim LeadOffset As Double
            If blnForCAD Then
                Dim sht As Short
                ' Same lead count as PartCADWorm's helix plane, e.g. 2 leads = 1.25664 in.
                sht = CShort((dblWormLength / 2) / dblWormLead + 1)
                LeadOffset = sht * dblWormLead
            Else
                LeadOffset = 0
            End If
            If blnForCAD Then
                x(0) = dblWormPitchDiameter / 2 + (dblAddendumWorm * 1.25)
            Else
                x(0) = dblWormPitchDiameter / 2 + (dblAddendumWorm)
            End If
            x(1) = x(0)
            x(2) = dblAdd
            x(3) = x(2)
            ' Setup orientation points based on dblWormLead and HelixPlaneAngle for helix
            y(0) = dblStartPointX + LeadOffset
            y(1) = -dblStartPointX + LeadOffset
            y(2) = -dblOffset + LeadOffset
            y(3) = dblOffset + LeadOffset

            'Angle of pitch diameter
            Dim dbllraDxP As Double = (90 - dblPressAngle) / 2 * Constantes.DegToRad
            'Fillet radius reduced until the fillets fit
            Dim n1 As Double = 1
            ' Starts from the full fillet radius and shrinks it by a tenth of the original each
            ' pass until the fillet tangent points on the root, dblX1(3) and dblX1(4), no longer
            ' cross; if none fits, the last geometry computed is kept.
            Do
                dblRadius2 = dblFilletRadius * n1
                dblX1(1) = y(2) + (Math.Tan(dbllraDxP) * dblRadius2)
                dblX1(2) = dblX1(1) - Math.Cos(dblPressAngle * Constantes.DegToRad) * dblRadius2
                dblX1(3) = dblX1(1)

                dblY1(1) = x(2) + dblRadius2
                dblY1(2) = dblY1(1) - Math.Sin(dblPressAngle * Constantes.DegToRad) * dblRadius2
                dblY1(3) = x(2)

                dblX1(4) = y(3) - Math.Tan(dbllraDxP) * dblRadius2
                dblX1(6) = dblX1(4) + Math.Cos(dblPressAngle * Constantes.DegToRad) * dblRadius2
                dblX1(5) = dblX1(4)

                dblY1(4) = x(3) + dblRadius2
                dblY1(6) = dblY1(4) - Math.Sin(dblPressAngle * Constantes.DegToRad) * dblRadius2
                dblY1(5) = x(3)

                If dblX1(3) < dblX1(4) Then Exit Do
                n1 -= 0.1
            Loop While n1 >= 0.1
            Dim shtValue As Double

            ' Swaps into sketch axes; the entities below then negate Y.
            For shtValue = 0 To 3
                Formulas.SwapDbl(x(CInt(shtValue)), y(CInt(shtValue)))
            Next

            For shtValue = 1 To 6
                Formulas.SwapDbl(dblX1(CInt(shtValue)), dblY1(CInt(shtValue)))
            Next

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = x(1)
            objLine.Ys = -y(1)
            objLine.Xe = dblX1(2)
            objLine.Ye = -dblY1(2)

            col3.Add(New ArcByCSECI)
            objArc = CType(col3.Item(col3.Count), ArcByCSECI)
            objArc.Xs = dblX1(2)
            objArc.Ys = -dblY1(2)
            objArc.Xe = dblX1(3)
            objArc.Ye = -dblY1(3)
            objArc.Xc = dblX1(1)
            objArc.Yc = -dblY1(1)
            objArc.Direction = -1

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = dblX1(3)
            objLine.Ys = -dblY1(3)
            objLine.Xe = dblX1(5)
            objLine.Ye = -dblY1(5)

            col3.Add(New ArcByCSECI)
            objArc = CType(col3.Item(col3.Count), ArcByCSECI)
            objArc.Xs = dblX1(5)
            objArc.Ys = -dblY1(5)
            objArc.Xe = dblX1(6)
            objArc.Ye = -dblY1(6)
            objArc.Xc = dblX1(4)
            objArc.Yc = -dblY1(4)
            objArc.Direction = -1

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = dblX1(6)
            objLine.Ys = -dblY1(6)
            objLine.Xe = x(0)
            objLine.Ye = -y(0)

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = x(0)
            objLine.Ys = -y(0)
            objLine.Xe = x(1)
            objLine.Ye = -y(1)

            Return col3

        End Get
    End Property

    ''' <summary>
    ''' Double-enveloping worm blank: end faces and chamfers at the OD-at-chamfer diameter, with a
    ''' concave arc between the chamfer ends in place of a straight top.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property colRevolveWormDoubleEnveloping() As Microsoft.VisualBasic.Collection
        Get
            Dim sngInch As Single
            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI 'ciArc

            Dim col3 As New Microsoft.VisualBasic.Collection
            Dim strAddendumText As String
            sngInch = Inch
            Dim dblCoords(5, 1) As Double

            dblCoords(0, 0) = 0
            dblCoords(0, 1) = 0
            dblCoords(1, 0) = dblWormLength / 2
            dblCoords(1, 1) = 0
            dblCoords(2, 0) = dblWormLength / 2
            dblCoords(2, 1) = dblWormODatChamfer / 2 - dblWormChamferDoubleEnveloping
            dblCoords(3, 0) = dblWormLength / 2 - dblWormChamferDoubleEnveloping
            dblCoords(3, 1) = dblWormODatChamfer / 2
            dblCoords(4, 0) = 0
            dblCoords(4, 1) = dblWormOD / 2
            dblCoords(5, 0) = 0
            dblCoords(5, 1) = dblCenterDistance

            'Side one
            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = dblCoords(1, 0)
            objLine.Ys = dblCoords(1, 1)
            objLine.Xe = dblCoords(2, 0)
            objLine.Ye = dblCoords(2, 1)
            objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
            objLine.DimensionPartner(0) = 0
            objLine.DimensionName(0) = "Side1"
            objLine.DimX(0) = objLine.Xe * 2
            objLine.DimY(0) = objLine.Ye * 2

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = dblCoords(2, 0)
            objLine.Ys = dblCoords(2, 1)
            objLine.Xe = dblCoords(3, 0)
            objLine.Ye = dblCoords(3, 1)
            objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
            objLine.DimensionName(0) = "ChamferX"
            objLine.DimX(0) = objLine.Xs / 2
            objLine.DimY(0) = objLine.Ys / 2
            objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
            objLine.DimensionName(1) = "ChamferY"
            objLine.DimX(1) = objLine.Xs / 2
            objLine.DimY(1) = objLine.Ys / 2

            col3.Add(New ArcByCSECI)
            objArc = CType(col3.Item(col3.Count), ArcByCSECI)
            objArc.Xs = dblCoords(3, 0)
            objArc.Ys = dblCoords(3, 1)
            objArc.Xe = -dblCoords(3, 0)
            objArc.Ye = dblCoords(3, 1)
            ' The arc is centered at (0, center distance), so the blank's top dips toward the worm
            ' axis at the middle and meets the full worm OD there.
            objArc.Xc = dblCoords(5, 0)
            objArc.Yc = dblCoords(5, 1)
            objArc.Direction = -1

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = -dblCoords(3, 0)
            objLine.Ys = dblCoords(3, 1)
            objLine.Xe = -dblCoords(2, 0)
            objLine.Ye = dblCoords(2, 1)
            objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Equal
            objLine.DimensionPartner(0) = 2
            objLine.DimX(0) = objLine.Xs / 2
            objLine.DimY(0) = objLine.Ys / 2
            objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Perpendicular
            objLine.DimensionPartner(1) = 2

            'Side two
            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = -dblCoords(2, 0)
            objLine.Ys = dblCoords(2, 1)
            objLine.Xe = -dblCoords(1, 0)
            objLine.Ye = dblCoords(1, 1)
            objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
            objLine.DimensionPartner(0) = 4
            objLine.DimensionName(0) = "WormLength"
            objLine.DimX(0) = objLine.Xs * 2
            objLine.DimY(0) = objLine.Ye / 2

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = -dblCoords(1, 0)
            objLine.Ys = dblCoords(1, 1)
            objLine.Xe = dblCoords(1, 0)
            objLine.Ye = dblCoords(1, 1)
            objLine.Restraint(0) = EntitiesCI.Restraints.Fixed

            Return col3
        End Get
    End Property
    ''' <summary>
    ''' Single-enveloping blank: a rectangle of half length by OD radius, chamfered at both top
    ''' corners and closed along the axis.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property colRevolveWorm() As Microsoft.VisualBasic.Collection
        Get
            Dim sngInch As Single
            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI 'ciArc

            Dim col3 As New Microsoft.VisualBasic.Collection
            Dim strAddendumText As String
            sngInch = Inch
            Dim dblCoords(4, 1) As Double

            dblCoords(0, 0) = 0
            dblCoords(0, 1) = 0
            dblCoords(1, 0) = dblWormLength / 2
            dblCoords(1, 1) = 0
            dblCoords(2, 0) = dblWormLength / 2
            ' The chamfer is the wheel-based dblChamfer, e.g. 0.0556 in on a 1 in wheel face.
            dblCoords(2, 1) = dblWormOD / 2 - dblChamfer
            dblCoords(3, 0) = dblWormLength / 2 - dblChamfer
            dblCoords(3, 1) = dblWormOD / 2
            dblCoords(4, 0) = 0
            dblCoords(4, 1) = dblWormOD / 2

            'Side one
            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = dblCoords(1, 0)
            objLine.Ys = dblCoords(1, 1)
            objLine.Xe = dblCoords(2, 0)
            objLine.Ye = dblCoords(2, 1)
            objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
            objLine.DimensionPartner(0) = 0
            objLine.DimensionName(0) = "Side1"
            objLine.DimX(0) = objLine.Xe * 2
            objLine.DimY(0) = objLine.Ye * 2

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = dblCoords(2, 0)
            objLine.Ys = dblCoords(2, 1)
            objLine.Xe = dblCoords(3, 0)
            objLine.Ye = dblCoords(3, 1)
            objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
            objLine.DimensionName(0) = "ChamferX"
            objLine.DimX(0) = objLine.Xs / 2
            objLine.DimY(0) = objLine.Ys / 2
            objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
            objLine.DimensionName(1) = "ChamferY"
            objLine.DimX(1) = objLine.Xs / 2
            objLine.DimY(1) = objLine.Ys / 2

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = dblCoords(3, 0)
            objLine.Ys = dblCoords(3, 1)
            objLine.Xe = -dblCoords(3, 0)
            objLine.Ye = dblCoords(3, 1)
            objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Vertical
            objLine.DimensionPartner(0) = -1
            objLine.DimensionName(0) = "OutsideDiameter"
            objLine.DimX(0) = objLine.Xs * 2
            objLine.DimY(0) = objLine.Ye / 2

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = -dblCoords(3, 0)
            objLine.Ys = dblCoords(3, 1)
            objLine.Xe = -dblCoords(2, 0)
            objLine.Ye = dblCoords(2, 1)
            objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Equal
            objLine.DimensionPartner(0) = 2
            objLine.DimX(0) = objLine.Xs / 2
            objLine.DimY(0) = objLine.Ys / 2
            objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Perpendicular
            objLine.DimensionPartner(1) = 2

            'Side two
            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = -dblCoords(2, 0)
            objLine.Ys = dblCoords(2, 1)
            objLine.Xe = -dblCoords(1, 0)
            objLine.Ye = dblCoords(1, 1)
            objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
            objLine.DimensionPartner(0) = 4
            objLine.DimensionName(0) = "WormLength"
            objLine.DimX(0) = objLine.Xs * 2
            objLine.DimY(0) = objLine.Ye / 2

            col3.Add(New LineCI)
            objLine = CType(col3.Item(col3.Count), LineCI)
            objLine.Xs = -dblCoords(1, 0)
            objLine.Ys = dblCoords(1, 1)
            objLine.Xe = dblCoords(1, 0)
            objLine.Ye = dblCoords(1, 1)
            objLine.Restraint(0) = EntitiesCI.Restraints.Fixed

            Return col3
        End Get
    End Property

#End Region 'Model CAD Clean Up
#End Region 'Class Coding
End Class 'WormGearSet
