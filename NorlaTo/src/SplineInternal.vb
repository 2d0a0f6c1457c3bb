Imports System.ComponentModel

''' <summary>
''' Internal spline whose geometry is recalculated from the selected standard on every read. Most
''' calculated getters write their result back into the backing field. A stored or typed value only
''' survives where the getter skips recalculation, which is under No Class (or DIN tolerance
''' position No_Class). PropertySorter shows grid entries in PropertyOrder order. Browsable(False)
''' members are calculation inputs that stay out of the grid.
''' </summary>
<Serializable(), TypeConverter(GetType(OrderedPropertyGrid.PropertySorter))>
Public Class SplineInternal
    Inherits SplineInherit

    ''' <summary>
    ''' One-element Boolean array, so only index 0 exists. No member of this class reads or writes
    ''' it. It has no NonSerialized attribute, so binary serialization still writes and restores it
    ''' with the rest of the spline.
    ''' </summary>
    Private m_blnFlipBackLash(0) As Boolean
    ''' <summary>
    ''' Only the dblChordalMeasurement setter writes this field. That property's getter recomputes
    ''' the span from the current geometry on every read and never returns this field.
    ''' </summary>
    Private m_dblChordalMeasurement As Double
    ''' <summary>
    ''' Cutting method for DIN parts. No member is given a value, so they take 0, 1 and 2 in
    ''' declaration order. dblDedendumCoef maps each member to its DIN dedendum coefficient, and it
    ''' is the only reader.
    ''' </summary>
    Enum ManufacturingMethod
        Broaching
        Hobbing
        Shaping
    End Enum
    ''' <summary>
    ''' Defaults to Broaching, so a new DIN part uses the broaching dedendum coefficient until
    ''' Manufacturing_Method_DIN is changed.
    ''' </summary>
    Private m_strManufacturingMethod As ManufacturingMethod = ManufacturingMethod.Broaching

    ''' <summary>
    ''' Neither dblFilletRadius accessor touches this field. The getter derives the radius from
    ''' dblFilletCoef or from the DIN 5482 table, and the setter stores a coefficient instead of a
    ''' radius.
    ''' </summary>
    Private m_dblFilletRadius As Double = 0.03
    ''' <summary>
    ''' Holds the class as the text of its enum number (Class_5 gives "5"). m_intClass holds the
    ''' same number. The Tolerance_Class setter writes both, and the getter converts the text back,
    ''' so the two must stay in step.
    ''' </summary>
    Private m_strClass As String = enumTolerance_Class.Class_5
    ''' <summary>
    ''' Read by intClass, which selects the B92.1 machine tolerance and variation allowance. Both
    ''' tolerance-class getters also read it for the ANSI warning in slot 31.
    ''' </summary>
    Private m_intClass As Short = enumTolerance_Class.Class_5

    ''' <summary>
    ''' Inch scales an inch-based number into the current length units, so the default blank is
    ''' three inches in whatever units are active.
    ''' </summary>
    Private m_dblBlankDiameter As Double = 3 * Inch

    ''' <summary>
    ''' Excluded from serialization. No member of this class assigns it. colRevolveEntities only
    ''' empties it when it is not Nothing and always returns a collection it builds itself.
    ''' </summary>
    <NonSerialized()> Private m_colRevolveEntities As Collection

    ''' <summary>
    ''' Backing fields for the four space widths. Each getter overwrites its field from the
    ''' standard's formulas while a tolerance class or DIN position is set, so values typed through
    ''' the grid setters persist only under No Class. The DIN branch of dblMaxEffectiveSpaceWidth
    ''' returns 0 without writing its field.
    ''' </summary>
    Private m_dblMinActualSpaceWidth As Double
    Private m_dblMaxActualSpaceWidth As Double
    Private m_dblMaxEffectiveSpaceWidth As Double
    Private m_dblMinEffectiveSpaceWidth As Double


    ''' <summary>
    ''' Backing fields for the major and minor diameter limits. The DIN 5482 minimums and every SAE
    ''' branch of these four getters return their value without writing the field. The other
    ''' branches store what they compute.
    ''' </summary>
    Private m_dblMinorDiameterMin As Double
    Private m_dblMinorDiameterMax As Double
    Private m_dblMajorDiameterMax As Double
    Private m_dblMajorDiameterMin As Double
    ''' <summary>
    ''' Plain defaults that are not scaled by Inch, so 0.06 and 0.1 are read in whatever units are
    ''' current. The getters overwrite them wherever the standard's formula applies. Under B92.1 and
    ''' DIN 5482 the addendum is recomputed on every read.
    ''' </summary>
    Private m_dblAddendum As Double = 0.06
    Private m_dblDedendum As Double = 0.1

    ''' <summary>
    ''' Created by a field initializer, so each new spline gets its own annotation object.
    ''' </summary>
    Public Annotation As New AnnotationSplineInternal

    ''' <summary>
    ''' One-element array. No member of this class reads it.
    ''' </summary>
    Private m_dblRPM(0) As Double
    ''' <summary>
    ''' NonSerialized with an initializer. After binary deserialization this field is False, not
    ''' True, because field initializers do not run then. intNumberOfTeethtoGageOver still falls
    ''' back to the automatic count while its stored count is 0, so a loaded part whose count was
    ''' never set still shows an automatic value.
    ''' </summary>
    <NonSerialized()> Private m_blnUseAutoChordal As Boolean = True
    ''' <summary>
    ''' Typed gauge-over count. Zero, the default, makes intNumberOfTeethtoGageOver return the
    ''' automatic count even when blnUseAutoChordal is False.
    ''' </summary>
    Private m_intNumberOfTeethtoGageOver As Short

    ''' <summary>
    ''' Position 7 is H in enmTolerance_Position, and grade 8 is the reading Tolerance_Grade falls
    ''' back to when the stored grade is 0.
    ''' </summary>
    Private m_intDINTolerancePosition As Integer = 7
    Private m_intDINToleranceGrade As Integer = 8

    ''' <summary>
    ''' m_intStream(0) holds the JIS class (0 reads as 5) and m_intStream(5) the pin flag (0 means
    ''' automatic). No other slot is read in this class.
    ''' </summary>
    Private m_intStream(9) As Integer
    ''' <summary>
    ''' m_dblStream(0) holds the SAE nominal diameter and m_dblStream(1) a copy of the last dedendum
    ''' coefficient. No other slot is read in this class.
    ''' </summary>
    Private m_dblStream(9) As Double

    ''' <summary>
    ''' Ten string slots. No member of this class reads or writes any of them, but they are
    ''' serialized with the object because none is marked NonSerialized.
    ''' </summary>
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
    ''' Excluded from serialization, and no member of this class reads it.
    ''' </summary>
    <NonSerialized()> Private Planet_Mode As Options.PlanetMode = Options.PlanetMode.None

    ''' <summary>
    ''' The only constructor. Apart from the name and the SAE slot, every value comes from field
    ''' initializers and the base class.
    ''' </summary>
    Sub New(ByVal Name As String)
        ' strName is also the part name and the suffix of each sketch, feature and pattern name
        ' built in PartCAD.
        strName = Name
        ' Default SAE nominal diameter of 1. That size is in the allowed lists for 4, 6 and 10
        ' teeth but not for 16.
        m_dblStream(0) = 1
    End Sub
    ''' <summary>
    ''' Multiplies stored lengths by the factor between millimetres and inches. It only acts when
    ''' Value equals the units already in force, so the caller must store the new units first, as
    ''' the Units setter does.
    ''' </summary>
    Sub SwitchUnits(ByVal Value As ciUnits)
        ' The Units getter forces inches for SAE and metric for both DIN standards. A call whose
        ' Value disagrees with the forced units therefore returns here without scaling anything.
        If Value <> Units Then Exit Sub
        ' Declared Single, so both factors carry only about seven significant digits into the
        ' Double products below.
        Dim x As Single
        ' The branch depends on Inch after the switch. When Inch is 1 the factor is 1/25.4;
        ' otherwise it is 25.4.
        If Inch = 1 Then
            ' 0.03937008 is 1 / 25.4 to eight decimal places, so a stored 25.4 mm becomes about 1
            ' inch.
            x = 0.03937008
        Else
            x = 25.4
        End If
        ' Each statement in the With block goes through the public properties, so scaling runs the
        ' same getters and setters as a grid edit.
        With Me
            ' The switch uses the standard already stored. Several cases are empty, and those
            ' standards change nothing here except the blank diameter after End Select.
            Select Case .Standard
                ' DIN 5480, JIS B 1603 and SAE scale no stored length here. Their geometry comes
                ' from module or nominal-size formulas in the getters.
                Case InternationalStandard.DIN_5480
                Case InternationalStandard.JIS_B_1603
                Case InternationalStandard.ANSI_Module_B92_2M_1980_R1989
                    ' The ANSI module standard scales only the face width. Under a tolerance class
                    ' its diameters and widths come from module formulas that already convert with
                    ' Inch / 25.4.
                    .dblFaceWidth *= x
                Case InternationalStandard.SAE
                ' Each line is a read, scale and write through the property. With a tolerance
                ' class set, the getters recompute on the next read, so in practice this keeps
                ' hand-entered No Class values in step with the new units.
                Case Else
                    .dblMaxActualSpaceWidth *= x
                    .dblMaxEffectiveSpaceWidth *= x
                    .dblMinActualSpaceWidth *= x
                    .dblMinEffectiveSpaceWidth *= x
                    .dblMinorDiameterMax *= x
                    .dblMinorDiameterMin *= x
                    .dblMajorDiameterMax *= x
                    .dblMajorDiameterMin *= x
                    .dblAddendum *= x
                    .dblDedendum *= x
            End Select
            ' The blank diameter is scaled for every standard, including those whose case above
            ' does nothing.
            .dblBlankDiameter *= x
        End With
    End Sub


#Region "Nomenclature"

#Region "Category a Standard"
    ''' <summary>
    ''' Every read refreshes warning slot 60, so the warning follows the standard as soon as the
    ''' grid repaints.
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(500), Category("a Standard"), Description("Defines the international standard for the component.")> Property Standard() As InternationalStandard
        Get
            Dim intInternationalStandardError As Short
            intInternationalStandardError = 60
            ' Tests the backing field rather than the property, so this getter never calls itself.
            ' Slot 60 holds the DIN 5482 notice and is cleared for every other standard.
            If m_strStandard = InternationalStandard.DIN_5482 Then
                Me.ShowWarning(intInternationalStandardError) = "Internal and external spline profiles according to DIN 5482 apply only to orders for replacements. For new designs, spline systems DIN 5480 should be used."
            Else
                Me.ShowWarning(intInternationalStandardError) = ""
            End If
            Return m_strStandard
        End Get
        Set(ByVal Value As InternationalStandard)


            ' This branch runs only when moving into DIN 5480 from another standard. VB's And
            ' evaluates both sides, which does no harm here because both are plain comparisons.
            If Not (m_strStandard = InternationalStandard.DIN_5480) And Value = InternationalStandard.DIN_5480 Then
                ' When the current module and tooth count fail the DIN check, the part is reset to
                ' diametral pitch 12.7 (module 25.4 / 12.7 = 2) with 16 teeth.
                If Formulas.dblDINRefDiaByTeeth(dblModule, intNumberOfTeeth)(0) = 0 Then
                    ' The dblDiametralPitch setter also recomputes m_dblStubPitch from the current
                    ' m_dblAddendumCoef. The intNumberOfTeeth setter on the next line still
                    ' applies the old standard's range check.
                    dblDiametralPitch = 12.7
                    intNumberOfTeeth = 16
                    m_dblAddModCoef = -0.2
                End If
                ' Exact type test. This class gets -0.45 and a class derived from it gets +0.45,
                ' because GetType returns the runtime type.
                If Me.GetType Is GetType(SplineInternal) Then
                    m_dblAddModCoef = -0.45
                Else
                    m_dblAddModCoef = 0.45
                End If
            ElseIf Not (m_strStandard = InternationalStandard.SAE) And Value = InternationalStandard.SAE Then
                m_intFit = RootAndFit.SAE_To_Slide_No_Load
                m_strFit = RootAndFit.SAE_To_Slide_No_Load
            Else
                ' Reached for every other change, including choosing DIN 5480 or SAE again while
                ' already in it. In each of these cases the stored addendum modification
                ' coefficient is cleared to 0.
                m_dblAddModCoef = 0
            End If

            ' Stored before the unit switch below, so the Units getter and setter already see the
            ' new standard.
            m_strStandard = Value

            ' For DIN 5480 the Units setter refuses the change, but the Units getter reports
            ' metric for DIN anyway. SwitchUnits therefore never runs when moving into DIN, and
            ' stored lengths keep their old scale.
            If Value = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Or Value = InternationalStandard.DIN_5480 Or Value = InternationalStandard.JIS_B_1603 Then
                ' Units is read here under the new standard. Coming from inches into ANSI module
                ' or JIS, the setter stores Metric (unless the part is locked) and runs
                ' SwitchUnits. The new standard's case there decides what is scaled, and for JIS
                ' that is only the blank diameter.
                If Units = ciUnits.Inches Then
                    Units = ciUnits.Metric
                End If
            ElseIf Value = InternationalStandard.SAE Then
                If Units = ciUnits.Metric Then
                    Units = ciUnits.Inches
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' The getter normalises the stored fit and writes it back, so reading Root_and_Fit can change
    ''' m_intFit.
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(501), Category("a Standard"), Description("Defines the root and fit for the component.")> Property Root_and_Fit() As RootAndFit
        Get
            ' Under either DIN standard the result is chosen without writing m_intFit. The stored
            ' code therefore survives and is normalised again once the part moves to another
            ' standard.
            If Standard = InternationalStandard.DIN_5480 Then
                ' DIN 5480 keeps fit code 2 only. Every other stored code reads as flat root side
                ' fit, and DIN 5482 always reads as flat root side fit.
                If m_intFit = 2 Then
                    Return m_intFit
                Else
                    Return RootAndFit.Flat_Root_Side_Fit
                End If
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                Return RootAndFit.Flat_Root_Side_Fit
            Else
                ' The two families of codes replace each other on read. A stored 11 reads back as
                ' 1 after the part leaves SAE, and a stored 1 reads as SAE_To_Slide_No_Load after
                ' it enters SAE.
                If Standard = InternationalStandard.SAE Then
                    ' Codes 0, 1 and 2 are not kept under SAE and become SAE_To_Slide_No_Load.
                    If m_intFit = 0 Or m_intFit = 2 Or m_intFit = 1 Then
                        ' Only m_intFit is rewritten. m_strFit keeps whatever the setter last
                        ' stored.
                        m_intFit = RootAndFit.SAE_To_Slide_No_Load
                    End If
                Else
                    ' Codes 10, 11 and 12 are not kept outside SAE and become 1.
                    If m_intFit = 10 Or m_intFit = 11 Or m_intFit = 12 Then
                        m_intFit = 1
                    End If
                End If
            End If
            Return m_intFit
        End Get
        Set(ByVal value As RootAndFit)
            ' Unlike most setters here, it does not check blnLocked. It stores the code without
            ' the normalisation the getter applies, so the next read may change it.
            m_strFit = value
            m_intFit = value
        End Set
    End Property

    ''' <summary>
    ''' Only dblDedendumCoef reads this, and only for the DIN standards.
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(502), Category("a Standard"), Description("Sets the manufacturing method for the component.")> Property Manufacturing_Method_DIN() As ManufacturingMethod
        Get
            ' Returned for every standard, although only the DIN branch of dblDedendumCoef reads
            ' the method.
            Return m_strManufacturingMethod
        End Get
        Set(ByVal value As ManufacturingMethod)
            ' A locked part keeps its method, and the dropped edit shows no message.
            If Not blnLocked Then m_strManufacturingMethod = value
        End Set
    End Property

    ''' <summary>
    ''' Only DIN standards get a designation. The format "#.###" drops trailing zeros, so module 2,
    ''' reference diameter 36, 30 degrees, 16 teeth, grade 8 and position H give "DIN
    ''' 5480-N36x2x30x16x8H".
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(503), Category("a Standard"), Description("")> ReadOnly Property Designation As String
        Get
            Dim strDesignation As String

            ' Reading Root_and_Fit, dblDINReferenceDiameter, dblModule, Tolerance_Grade and
            ' Deviation here can refresh warnings or write back fields. Tolerance_Grade, for
            ' example, stores 8 when the grade is 0.
            If Me.Standard = InternationalStandard.DIN_5480 Then
                strDesignation = "DIN 5480-N"

                ' A major diameter fit inserts "A" straight after "N", as in "DIN 5480-NA36x...".
                If Root_and_Fit = RootAndFit.Flat_Root_Major_Diameter_Fit Then strDesignation &= "A"
                ' Deviation.ToString yields the enum member name, so position H appends "H". A
                ' No_Class position appends the text "No_Class".
                strDesignation &= Format(dblDINReferenceDiameter, "#.###") & "x" & Format(dblModule, "#.###") & "x" & Format(dblPressureAngle, "#.###") & "x" & intNumberOfTeeth.ToString & "x" _
                    & Tolerance_Grade.ToString & Deviation.ToString
                Return strDesignation
            ElseIf Me.Standard = InternationalStandard.DIN_5482 Then
                ' Uses the DIN 5482 tables: 16 teeth gives "A 30x27 DIN 5482".
                strDesignation = "A " & dblMajorDiameterMin.ToString & "x" & dblMinorDiameterMin.ToString & " DIN 5482"
                Return strDesignation
            Else
                strDesignation = "For DIN only"
                Return strDesignation
            End If

        End Get
    End Property

    <OrderedPropertyGrid.PropertyOrder(504), Category("a Standard"), Description("Addendum Coefficient is a constant that is divided by the diametral pitch to determine the length of the addendum before any modification.")> ReadOnly Property Coefficient_Addendum() As String
        Get
            ' DIN 5482 and SAE have no coefficient to show. For the other standards, reading
            ' dblAddendumCoef also stores it into m_dblAddendumCoef, which the dblDiametralPitch
            ' setter later divides by.
            If Standard = InternationalStandard.DIN_5482 Then
                Return "n/a"
            ElseIf Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else : Return Format(dblAddendumCoef, "0.00000")
            End If
        End Get
    End Property

    <OrderedPropertyGrid.PropertyOrder(505), Category("a Standard"), Description("Dedendum Coefficient is a constant that is divided by the diametral pitch to determine the length of the dedendum before any modification.")> ReadOnly Property Coefficient_Dedendum() As String
        Get
            ' Reading dblDedendumCoef also copies the coefficient into m_dblStream(1). This field
            ' shows four decimals, where its neighbours show five.
            If Standard = InternationalStandard.DIN_5482 Then
                Return "n/a"
            ElseIf Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else : Return Format(dblDedendumCoef, "0.0000")
            End If
        End Get
    End Property

    <OrderedPropertyGrid.PropertyOrder(506), Category("a Standard"), Description("Fillet Coefficient is a constant that is divided by the diametral pitch to determine the radius of the hob tip that creates gear tooth root.")> ReadOnly Property Coefficient_Fillet() As String
        Get
            ' Reading dblFilletCoef writes the standard's coefficient back into m_dblFilletCoef
            ' unless the class or DIN position is No Class.
            If Standard = InternationalStandard.DIN_5482 Then
                Return "n/a"
            ElseIf Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else : Return Format(dblFilletCoef, "0.00000")
            End If
        End Get
    End Property


#End Region

#Region "Category b Part Modeling"

    <Category("b Part Modeling"), Description("Sets the units for the component, select inches or mm.")> Overrides Property Units() As ciUnits
        Get
            ' Also writes the forced units back to m_intUnits: SAE is always inches, DIN 5480 and
            ' DIN 5482 always metric.
            If Standard = InternationalStandard.SAE Then
                m_intUnits = ciUnits.Inches
            ElseIf Standard = InternationalStandard.DIN_5480 Then
                m_intUnits = ciUnits.Metric
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                m_intUnits = ciUnits.Metric
            End If
            ' Other standards return the stored units unchanged, so for ANSI and JIS parts the
            ' user's choice stands.
            Return m_intUnits
        End Get
        Set(ByVal value As ciUnits)
            ' Locked parts and both DIN standards ignore a unit change. SwitchUnits only runs when
            ' the value really differs from the stored units.
            If Not blnLocked Then
                ' SAE is not blocked here. Setting Metric on an SAE part stores Metric and calls
                ' SwitchUnits(Metric). SwitchUnits then reads Units, which forces m_intUnits back
                ' to Inches, so it exits without scaling and the part stays in inches.
                If Not Standard = InternationalStandard.DIN_5480 And Not Standard = InternationalStandard.DIN_5482 Then
                    If value <> m_intUnits Then
                        m_intUnits = value
                        ' m_intUnits is written before the call because SwitchUnits checks Units
                        ' to confirm the switch and uses Inch to pick the factor.
                        SwitchUnits(m_intUnits)
                    End If
                End If
            End If
        End Set
    End Property
#End Region

#Region "Category c Pitch"
    ''' <summary>
    ''' Under SAE the pitch is shown as "n/a". Parse errors in the setter are shown in a message box
    ''' instead of reaching the grid.
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(510), Category("c Pitch"), Description("Diametral Pitch is used in imperial system gears.")> Property Pitch_Diametral() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                ' strDecimals & "00" gives two more fixed digits than strDecimals alone and no
                ' unit suffix. The raw field is shown, so under DIN 5482 this is the value the
                ' last dblDiametralPitch read stored.
                Return Format(m_dblDiametralPitch, strDecimals & "00")
            End If
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean

            Try
                ' blnIsNotNull reports whether a number was parsed. When it is False, nothing is
                ' stored and no mate is updated.
                Default1.ExtractSimpleValue(strValue, dblValue, 4, blnIsNotNull)
                If blnIsNotNull = True Then
                    ' The dblDiametralPitch setter drops a zero or negative value silently.
                    ' SetAllMateDPs below still runs, because only the parse result is checked.
                    dblDiametralPitch = dblValue
                    ' The stored stub pitch is replaced on the next read, because dblStubPitch's
                    ' getter always returns twice the diametral pitch.
                    dblStubPitch = dblDiametralPitch * 2.0#
                    SetAllMateDPs()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Set
    End Property
    <OrderedPropertyGrid.PropertyOrder(511), Category("c Pitch"), Description("Stub Diametral Pitch is used with Old American Standard.")> ReadOnly Property Pitch_Diametral_Stub() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                Return Format(dblStubPitch, "0.0000")
            End If
        End Get
    End Property


    <OrderedPropertyGrid.PropertyOrder(512), Category("c Pitch"), Description("Module is used in metric system gears.  Module = 25.4 / diametral pitch.")> Property Modular() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                ' Reading dblModule also refreshes warning slot 30, so showing this field updates
                ' the DIN preferred-series warning.
                Return Format(dblModule, "0.00000")
            End If
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean

            ' The DIN preferred-series check only warns. The typed module is accepted either way.
            Default1.ExtractSimpleValue(strValue, dblValue, 5, blnIsNotNull)
            ' A negative module gives a negative pitch, which the dblDiametralPitch setter ignores
            ' without a message.
            If blnIsNotNull = True Then
                ' The list below has the same sixteen values as dblModule uses, so a value
                ' accepted here normally also clears the warning there.
                If Me.Standard = InternationalStandard.DIN_5480 Then
                    ' Rounded to four places before matching, so 1.25001 counts as 1.25.
                    Dim dblModuleSplit As Double = Math.Round(dblValue, 4)
                    Select Case dblModuleSplit
                        ' The empty Case marks the accepted values. Only Case Else shows the
                        ' message.
                        Case 0.5, 0.6, 0.75, 0.8, 1, 1.25, 1.5, 1.75, 2, 2.5, 3, 4, 5, 6, 8, 10
                        Case Else
                            MessageBox.Show("The value is not in the preferred series for DIN splines.", "NorlaTo")
                    End Select
                End If
                ' Module and diametral pitch are two views of one field: module 2 gives 25.4 / 2 =
                ' 12.7.
                dblDiametralPitch = 25.4 / dblValue
                ' Unlike Pitch_Diametral, this setter does not call SetAllMateDPs afterwards.
                dblStubPitch = dblDiametralPitch * 2.0#
            End If
        End Set
    End Property
    <OrderedPropertyGrid.PropertyOrder(513), Category("c Pitch"), Description("Circular Pitch is the arc length of a single pitch at the pitch diameter.")> Property Pitch_Circular() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                Return Format(dblCirclePitch, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean

            ' Stored through dblCirclePitch, which solves for the diametral pitch as pi times Inch
            ' divided by the value.
            Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
            If blnIsNotNull = True Then
                ' Under DIN 5482 the next dblDiametralPitch read replaces the new pitch with the
                ' value derived from the tooth count.
                dblCirclePitch = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' The intNumberOfTeethtoGageOver setter clears this flag, and only this setter can set it
    ''' again.
    ''' </summary>
    <Browsable(False)> Public Property blnUseAutoChordal() As Boolean
        Get
            Return m_blnUseAutoChordal
        End Get
        Set(ByVal Value As Boolean)
            m_blnUseAutoChordal = Value
        End Set
    End Property

#End Region

#End Region

#Region "Properties"

#Region "Pins"
    ''' <summary>
    ''' Kept inverted in m_intStream(5), so a zeroed slot (new or older data) means automatic pin
    ''' size.
    ''' </summary>
    <Browsable(False)> Property blnUseAutoPin() As Boolean
        Get
            ' Any non-zero value in the slot, not just 1, reads as a typed pin size.
            If m_intStream(5) = 0 Then Return True Else Return False
        End Get
        Set(ByVal value As Boolean)
            ' The Pin_Diameter setter is the only caller in this class, and it passes False.
            If value = True Then m_intStream(5) = 0 Else m_intStream(5) = 1
        End Set
    End Property
#End Region

#Region "Modifications"
    ''' <summary>
    ''' Returns the addendum shift for the current standard. DIN 5480 uses x times the module, and 0
    ''' under No_Class. DIN 5482 uses a table by tooth count. Standards with no branch, such as SAE,
    ''' return the Double default 0.
    ''' </summary>
    <Browsable(False)> Property dblAddendumModification() As Double
        Get
            Dim index As Integer
            ' The ANSI and JIS branches all return 0, and SAE falls through to 0. Only the DIN
            ' standards can give a non-zero shift.
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                Return 0
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                Return 0
            ElseIf Standard = InternationalStandard.DIN_5480 Then
                ' Under No_Class the shift reads as 0 while m_dblAddModCoef keeps its value.
                ' dblFormDiameter, which reads this property, loses the shift.
                ' dblDINReferenceDiameter and dblDinBasicSpaceWidth read dblAddModCoef directly
                ' and keep it.
                If Deviation = enmTolerance_Position.No_Class Then
                    Return 0
                Else
                    ' Example: x -0.45 at module 2 gives -0.9, the shift used in the
                    ' dblFormDiameter and dblAddendum examples.
                    Return dblAddModCoef * dblModule
                End If
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                ' Keyed on 8 to 44 teeth without 11, the same range intNumberOfTeeth enforces for
                ' DIN 5482.
                index = intNumberOfTeeth
                ' dblAddModCoef divides these tabled shifts by the tabled module to get a
                ' coefficient. 16 teeth, for example, give 0.327 with module 1.75.
                Select Case index
                    Case 8
                        Return 0.5
                    Case 9
                        Return 0.7
                    Case 10
                        Return 0.4
                    Case 12
                        Return -0.2
                    Case 13
                        Return 0
                    Case 14
                        Return 0.55
                    Case 15
                        Return 0.302
                    Case 16
                        Return 0.327
                    Case 17
                        Return 0.102
                    Case 18
                        Return 0.675
                    Case 19
                        Return 0
                    Case 20
                        Return 0.049
                    Case 21
                        Return 0.099
                    Case 22
                        Return -0.181
                    Case 23
                        Return 0.119
                    Case 24
                        Return -0.181
                    Case 25
                        Return -0.231
                    Case 26
                        Return 0.019
                    Case 27
                        Return 0.518
                    Case 28
                        Return 0.768
                    Case 29
                        Return -0.434
                    Case 30
                        Return 0.015
                    Case 31
                        Return -0.034
                    Case 32
                        Return -0.184
                    Case 33
                        Return -0.134
                    Case 34
                        Return 0.315
                    Case 35
                        Return 0.765
                    Case 36
                        Return 0.715
                    Case 37
                        Return -2.425
                    Case 38
                        Return -2.05
                    Case 39
                        Return -1.673
                    Case 40
                        Return -1.799
                    Case 41
                        Return -1.923
                    Case 42
                        Return -1.549
                    Case 43
                        Return -1.175
                    Case 44
                        Return -1.299
                    ' Count 11 and counts outside 8 to 44 land here. Under DIN 5482,
                    ' intNumberOfTeeth has already coerced such counts to 16 before this read.
                    Case Else
                        Return 0
                End Select
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                ' JIS returns 0 here, so the JIS addendum and major diameter formulas that
                ' subtract this shift subtract nothing.
                Return 0
            End If
        End Get
        Set(ByVal value As Double)
            ' Only DIN 5480 stores a value, and it is stored as a coefficient: 0.9 at module 2
            ' gives 0.45. A zero module leaves the coefficient unchanged.
            If Standard = InternationalStandard.DIN_5480 Then
                ' The value is stored whatever the tolerance position, so a shift typed under
                ' No_Class takes effect once a position is chosen.
                If dblModule <> 0 Then m_dblAddModCoef = value / dblModule
            End If
        End Set
    End Property
    <Browsable(False)> Property dblAddModCoef() As Double
        Get
            ' DIN 5482 derives the coefficient from the table, so anything the setter stores is
            ' not read back. Example: 16 teeth gives 0.327 / 1.75 = 0.18686.
            If Standard = InternationalStandard.DIN_5482 Then
                Return dblAddendumModification / dblModule
            Else
                Return m_dblAddModCoef
            End If
        End Get
        Set(ByVal value As Double)
            ' Stored for every standard. The getter returns it for every standard except DIN 5482,
            ' which derives its coefficient from the table.
            m_dblAddModCoef = value
        End Set
    End Property

#End Region

#Region "Pitch"
    ''' <summary>
    ''' DIN 5482 derives the pitch from the tooth count and writes it into the field. Through
    ''' dblModule these pitches give modules of 1.6 (up to 14 teeth), 1.75, 1.9, 2 (22 to 28), 2.1
    ''' and 2.25 (up to 44).
    ''' </summary>
    <Browsable(False)> Property dblDiametralPitch() As Double
        Get
            ' On each read the tabled pitch is written into m_dblDiametralPitch. Pitch_Diametral
            ' formats that field, so it shows the tabled value after any getter call.
            If Standard = InternationalStandard.DIN_5482 Then
                Dim index As Integer
                index = intNumberOfTeeth
                Select Case index
                    Case Is <= 14
                        ' Each constant is 25.4 divided by a module from the summary: 25.4 /
                        ' 15.875 = 1.6 and 25.4 / 12.7 = 2.
                        m_dblDiametralPitch = 15.874999999999998#
                    Case Is <= 18
                        m_dblDiametralPitch = 14.514285714285714#
                    Case Is <= 21
                        m_dblDiametralPitch = 13.368421052631579#
                    Case Is <= 28
                        m_dblDiametralPitch = 12.7
                    Case Is <= 36
                        m_dblDiametralPitch = 12.095238095238095#
                    Case Is <= 44
                        m_dblDiametralPitch = 11.288888888888888#
                    Case Else
                        ' 99 is reached only for a count above 44. The DIN 5482 coercion in
                        ' intNumberOfTeeth turns such counts into 16 first.
                        m_dblDiametralPitch = 99
                End Select
            End If
            ' For every standard except DIN 5482, this is the value the setter last accepted.
            Return m_dblDiametralPitch
        End Get
        Set(ByVal Value As Double)
            ' Zero and negative pitches are ignored silently. The stub pitch written here is
            ' recomputed as twice the pitch on the next read.
            If Value > 0 Then
                ' The stub pitch divides by m_dblAddendumCoef, the field left by the last
                ' dblAddendumCoef read, not a fresh value. Under B92.1, 12.7 / 0.5 = 25.4.
                m_dblDiametralPitch = Value
                m_dblStubPitch = m_dblDiametralPitch / m_dblAddendumCoef
            End If
        End Set
    End Property

    ''' <summary>
    ''' Circular pitch in current units: pitch 12.7 with Inch 1 gives pi / 12.7 = 0.24737.
    ''' </summary>
    <Browsable(False)> Property dblCirclePitch() As Double
        Get
            dblCirclePitch = Math.PI / dblDiametralPitch * Inch
        End Get
        Set(ByVal Value As Double)
            ' Inverse of the getter: 0.24737 with Inch 1 gives pi / 0.24737 = 12.7. The result
            ' then has to pass the dblDiametralPitch setter's positive check.
            dblDiametralPitch = Math.PI / Value * Inch
        End Set
    End Property

    ''' <summary>
    ''' Every read refreshes warning slot 30. The match uses the module rounded to four places,
    ''' while the value returned is not rounded.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblModule() As Double
        Get
            Dim intModuleError As Short
            intModuleError = 30
            If Standard = InternationalStandard.DIN_5480 Then
                Dim Module_standard As Double = Math.Round(25.4 / dblDiametralPitch, 4)
                Select Case Module_standard
                    Case 0.5, 0.6, 0.75, 0.8, 1, 1.25, 1.5, 1.75, 2, 2.5, 3, 4, 5, 6, 8, 10
                        Me.ShowWarning(intModuleError) = ""
                    Case Else
                        Me.ShowWarning(intModuleError) = "The Module is not a standard increment."
                End Select
            Else
                Me.ShowWarning(intModuleError) = ""
            End If
            ' For DIN 5482 this is one of the tabled modules, because dblDiametralPitch derives
            ' from the tooth count. 16 teeth give 25.4 / 14.5143 = 1.75.
            Return 25.4 / dblDiametralPitch
        End Get
    End Property
#End Region

#Region "e Spline Geometry Data"

    ''' <summary>
    ''' The numbers are the position codes passed to GetGOGaugeDeviations_mm. No_Class (18) switches
    ''' off DIN recalculation throughout the class.
    ''' </summary>
    Enum enmTolerance_Position
        M = 4
        K = 5
        J = 6
        H = 7
        G = 8
        F = 9
        No_Class = 18
    End Enum
    ''' <summary>
    ''' Classes 4 to 7 select the tolerance multipliers 0.71, 1, 1.4 and 2. No_Class (1) makes the
    ''' getters keep hand-entered values.
    ''' </summary>
    Enum enumTolerance_Class
        No_Class = 1
        Class_4 = 4
        Class_5 = 5
        Class_6 = 6
        Class_7 = 7
    End Enum
    ''' <summary>
    ''' Same numbers as enumTolerance_Class. The JIS class is kept apart in m_intStream(0) through
    ''' intClassJIS, so setting one class never changes the other.
    ''' </summary>
    Enum enumTolerance_ClassJIS
        No_Class = 1
        Class_4 = 4
        Class_5 = 5
        Class_6 = 6
        Class_7 = 7
    End Enum

    ''' <summary>
    ''' Exposed as Double for the grid but stored as an integer. VB's implicit Double-to-Integer
    ''' conversion rounds half to even, so 16.5 becomes 16.
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(420), Category("e Spline Geometry Data"), Description("Defines the number of teeth for this component.")> Property Number_of_teeth() As Double
        Get
            ' Returned from intNumberOfTeeth, so the displayed count is already coerced for SAE
            ' and DIN 5482.
            Return intNumberOfTeeth
        End Get
        Set(ByVal Value As Double)
            If blnLocked Then Exit Property
            ' Only SAE and DIN 5480 get their own checks. DIN 5482 goes through the general
            ' branch, which writes the field directly, so a typed 11 is stored and then reads back
            ' as 16.
            If Standard = InternationalStandard.SAE Then
                ' SAE accepts only 4, 6, 10 or 16. Any other value leaves the count unchanged and
                ' shows a message.
                If Value = 4.0# Or Value = 6.0# Or Value = 10.0# Or Value = 16.0# Then
                    ' Written straight into the field. The value is already one of the four
                    ' allowed, so the conversion to an integer is exact.
                    m_intNumberofTeeth = Value
                Else
                    ' The message changes nothing, and the previous count stays.
                    MessageBox.Show("The number of teeth for a SAE is limited to 4, 6, 10 or 16", "NorlaTo", MessageBoxButtons.OK)
                End If
            ElseIf Standard = InternationalStandard.DIN_5480 Then
                ' DIN 5480 first checks the count against the module. Only an accepted count
                ' triggers the reference-diameter choice and the new coefficient below.
                If Formulas.dblDINRefDiaByTeeth(dblModule, Value)(0) = 0 Then
                    MessageBox.Show("Value is outside of the preferred series.", "NorlaTo")
                Else
                    m_intNumberofTeeth = Value
                    ' The lookup is repeated with the stored count, which can differ from Value
                    ' after rounding: 16.5 is stored as 16.
                    Dim intDINDIA() As Integer = Formulas.dblDINRefDiaByTeeth(dblModule, m_intNumberofTeeth)
                    Dim aDIN_RefDia As Integer
                    ' If the lookup returns no option or more than three, aDIN_RefDia stays 0.
                    Select Case intDINDIA.Length
                        Case 1
                            aDIN_RefDia = intDINDIA(0)

                        Case 2
                            Dim aResponse As System.Windows.Forms.DialogResult
                            ' The Yes/No dialog picks the first or the second option.
                            aResponse = MessageBox.Show("There are two (2) optional reference diameters.  Select YES for " & intDINDIA(0).ToString & " or NO for " & intDINDIA(1).ToString, "NorlaTo", MessageBoxButtons.YesNo)
                            If aResponse = Windows.Forms.DialogResult.Yes Then aDIN_RefDia = intDINDIA(0) Else aDIN_RefDia = intDINDIA(1)
                        Case 3
                            Dim aResponse1 As System.Windows.Forms.DialogResult
                            ' With three options, Cancel picks the third instead of aborting.
                            aResponse1 = MessageBox.Show("There are three (3) optional reference diameters.  Select YES for " & intDINDIA(0).ToString & " or NO for " & intDINDIA(1).ToString & " or CANCEL for " & intDINDIA(2).ToString, "NorlaTo", MessageBoxButtons.YesNoCancel)
                            If aResponse1 = Windows.Forms.DialogResult.Yes Then
                                aDIN_RefDia = intDINDIA(0)
                            ElseIf aResponse1 = Windows.Forms.DialogResult.No Then
                                aDIN_RefDia = intDINDIA(1)
                            Else
                                aDIN_RefDia = intDINDIA(2)
                            End If
                    End Select

                    ' If aDIN_RefDia stayed 0, the shaft lookup runs with a reference diameter of
                    ' 0.
                    Dim aValue As Double = Formulas.dblDINShaftAddModCoef(dblModule, aDIN_RefDia, m_intNumberofTeeth)
                    ' The coefficient from the shaft lookup is stored negated for this internal
                    ' part.
                    dblAddModCoef = -aValue

                    ' The tooth count is already stored when this message appears. Only the
                    ' coefficient is 0.
                    If aValue = 0 Then MessageBox.Show("DraleLor calculated the AMC as 0.  Please contact Example Gear Software with the module and number of teeth.", "NorlaTo")

                End If
            Else
                ' Other standards accept 1 to 999 teeth. Values outside that range are ignored
                ' silently.
                If Value < 1000 And Value > 0 Then m_intNumberofTeeth = Value
            End If
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(421), Category("e Spline Geometry Data"), Description("Pressure Angle is the angle of the tooth at the pitch diameter.")> Property Pressure_Angle() As String
        Get
            If Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                ' Formatted with the angle unit suffix from Default1 rather than LengthUnits.
                Return Format(dblPressureAngle, strDecimals & Default1.Angle_Units)
            End If
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean

            Default1.ExtractDegreeValue(strValue, dblValue, 4, blnIsNotNull)
            If blnIsNotNull = True Then
                ' Writes the field directly, so the 12 to 50 degree check in the dblPressureAngle
                ' setter does not apply to grid entries. DIN 5482 still reads as 30 whatever is
                ' stored.
                m_dblPressureAngle = dblValue
                ' Called only after a value has been parsed and stored.
                SetAllMatePressureAngles()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The blank is the outer diameter of the part built by colRevolveEntities.
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(423), Category("e Spline Geometry Data"), Description("Defines the diameter of the blank for creating an internal spline as a separate component.")> Property Blank_Diameter() As String
        Get
            ' Reading dblBlankDiameter refreshes warning slot 32. For DIN 5482 it may also replace
            ' a small stored blank before the value is formatted.
            Return Format(dblBlankDiameter, strDecimals & LengthUnits)
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean

            Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
            If blnIsNotNull = True Then
                ' No class or standard gate applies, so the blank can be edited under every
                ' standard. Only a locked part refuses the edit.
                dblBlankDiameter = dblValue
            End If
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(523), Category("e Spline Geometry Data"), Description("Pitch Diameter is a theoretical diameter of the spline.")> Property Diameter_Pitch() As String
        Get
            If Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                Return Format(dblPitchDiameter, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean

            ' Setting the pitch diameter goes through dblPitchDiameter, which solves for the
            ' diametral pitch with the tooth count fixed.
            Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
            If blnIsNotNull = True Then
                ' Example: 16 teeth and 1.2598 with Inch 1 give a pitch of 16 / 1.2598 = 12.70.
                ' Under DIN 5482 the next pitch read replaces this with the tooth-count table
                ' value.
                dblPitchDiameter = dblValue
            End If
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(524), Category("e Spline Geometry Data"), Description("Defines the Reference Diameter for the DIN standard.")> Property Diameter_Reference_DIN() As String
        Get
            If Standard = InternationalStandard.DIN_5480 Then
                ' DIN reference diameters are shown as whole numbers ("0" format).
                Return Format(dblDINReferenceDiameter, "0" & LengthUnits)
            Else
                Return "For DIN Standard only"
            End If
        End Get
        Set(ByVal value As String)
            If blnLocked Then Exit Property
            ' A part on any other standard gets a message here rather than a silent drop.
            If Standard <> InternationalStandard.DIN_5480 Then
                MessageBox.Show("This is for DIN Standard only.", "NorlaTo")
                Exit Property
            End If
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean

            ' Read as a plain number with no unit conversion, because DIN 5480 parts are always
            ' metric.
            Default1.ExtractSimpleValue(value, dblValue, 4, blnIsNotNull)
            If blnIsNotNull = True Then
                Dim Reference_Diameter_Index As Single
                ' Held in a Single, so a half-way result such as 16.5 survives for the
                ' whole-number test below.
                Reference_Diameter_Index = Formulas.dblDINTeethByRefDia(dblModule, dblValue)
                ' A result that is not a whole number means the diameter fits two tooth counts
                ' half a step either side. The dialog chooses between them.
                If Reference_Diameter_Index <> Math.Round(Reference_Diameter_Index, 0) Then
                    Dim aResponse As System.Windows.Forms.DialogResult
                    aResponse = MessageBox.Show("This reference diameter has two options for the number of teeth.  Select YES for " & (Reference_Diameter_Index - 0.5).ToString & " or NO for " & (Reference_Diameter_Index + 0.5).ToString, "NorlaTo", MessageBoxButtons.YesNo)
                    ' Example: 16.5 gives 16 for Yes and 17 for No.
                    If aResponse = Windows.Forms.DialogResult.Yes Then Reference_Diameter_Index = Reference_Diameter_Index - 0.5 Else Reference_Diameter_Index = Reference_Diameter_Index + 0.5
                End If
                ' A result of 0 means no tooth count fits this module and diameter.
                If Reference_Diameter_Index <> 0 Then
                    ' Uses the typed diameter, not the recomputed dblDINReferenceDiameter. A zero
                    ' coefficient from this lookup is treated as an invalid combination.
                    Dim value1 As Double = Formulas.dblDINShaftAddModCoef(dblModule, dblValue, Reference_Diameter_Index)
                    If value1 <> 0 Then
                        ' Set through intNumberOfTeeth, so the preferred-series check in
                        ' Number_of_teeth does not run here.
                        intNumberOfTeeth = Reference_Diameter_Index
                        ' Negated in the same way as the coefficient stored by Number_of_teeth.
                        dblAddModCoef = -value1
                    Else
                        MessageBox.Show("Invalid reference diameter for module " & dblModule.ToString & " and " & Reference_Diameter_Index.ToString & " number of teeth.", "NorlaTo")
                    End If
                Else
                    MessageBox.Show("Invalid reference diameter of " & value & "mm for module " & dblModule.ToString, "NorlaTo")
                End If
            End If

        End Set
    End Property
    <OrderedPropertyGrid.PropertyOrder(525), Category("e Spline Geometry Data"), Description("Defines the Minimum Major Diameter.  This is normally read only unless 'No Class' is specified.")> Property Diameter_Major_Maximum() As String
        Get
            ' The getter recomputes the value under a tolerance class or DIN position, so the grid
            ' normally shows the standard's value rather than the one last typed.
            Return Format(dblMajorDiameterMax, strDecimals & LengthUnits)
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            ' There are three gates. DIN 5480 uses the tolerance position, JIS its own class, and
            ' every other standard, DIN 5482 and SAE included, uses Tolerance_Class.
            If Standard = InternationalStandard.DIN_5480 Then
                ' Editable only under No_Class, because otherwise dblMajorDiameterMax recalculates
                ' on read.
                If Deviation <> enmTolerance_Position.No_Class Then MessageBox.Show("This is read only unless the Tolerance Position is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    ' The dblMajorDiameterMax setter already writes m_dblDedendum with the same
                    ' formula. The line that follows stores the same value again through the
                    ' property.
                    dblMajorDiameterMax = dblValue
                    ' The dedendum is rederived from the new diameter. Example: 1.45 over a pitch
                    ' diameter of 1.2598 gives (1.45 - 1.2598) / 2 = 0.0951.
                    dblDedendum = (dblMajorDiameterMax - dblPitchDiameter) / 2.0#
                End If
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                ' JIS uses Tolerance_Class_JIS as its gate, which is also the test its geometry
                ' getters use.
                If Tolerance_Class_JIS <> enumTolerance_ClassJIS.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    dblMajorDiameterMax = dblValue
                    dblDedendum = (dblMajorDiameterMax - dblPitchDiameter) / 2.0#
                End If
            Else
                If Tolerance_Class <> enumTolerance_Class.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    dblMajorDiameterMax = dblValue
                    dblDedendum = (dblMajorDiameterMax - dblPitchDiameter) / 2.0#
                End If
            End If
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(526), Category("e Spline Geometry Data"), Description("Defines the Minimum Major Diameter.  This is normally read only unless 'No Class' is specified.")> Property Diameter_Major_Minimum() As String
        Get
            Return Format(dblMajorDiameterMin, strDecimals & LengthUnits)
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            If Standard = InternationalStandard.DIN_5480 Then
                If Deviation <> enmTolerance_Position.No_Class Then MessageBox.Show("This is read only unless the Tolerance Position is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    ' The dblMajorDiameterMin setter stores only the field, so the dedendum is
                    ' tied to it here instead.
                    dblMajorDiameterMin = dblValue
                    ' Major diameter and dedendum stay tied: dedendum = (major - pitch diameter) /
                    ' 2.
                    dblDedendum = (dblValue - dblPitchDiameter) / 2.0#
                End If
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Tolerance_Class_JIS <> enumTolerance_ClassJIS.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    dblMajorDiameterMin = dblValue
                    dblDedendum = (dblValue - dblPitchDiameter) / 2.0#
                End If
            Else
                If Tolerance_Class <> enumTolerance_Class.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    dblMajorDiameterMin = dblValue
                    dblDedendum = (dblValue - dblPitchDiameter) / 2.0#
                End If
            End If

        End Set
    End Property
    <OrderedPropertyGrid.PropertyOrder(527), Category("e Spline Geometry Data"), Description("Defines the Maximum Minor Diameter.  This is normally read only unless 'No Class' is specified.")> Property Diameter_Minor_Maximum() As String
        Get
            Return Format(dblMinorDiameterMax, strDecimals & LengthUnits)
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            If Standard = InternationalStandard.DIN_5480 Then
                If Deviation <> enmTolerance_Position.No_Class Then MessageBox.Show("This is read only unless the Tolerance Position is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    dblMinorDiameterMax = dblValue
                    ' The dblMinorDiameterMax setter already sets the addendum from the same
                    ' formula. This line repeats it for DIN.
                    dblAddendum = (dblPitchDiameter - dblMinorDiameterMax) / 2
                End If
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Tolerance_Class_JIS <> enumTolerance_ClassJIS.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    ' The dblMinorDiameterMax setter already resets the addendum by itself, so JIS
                    ' needs no extra line.
                    dblMinorDiameterMax = dblValue
                End If
            Else
                If Tolerance_Class <> enumTolerance_Class.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblMinorDiameterMax = dblValue
            End If

        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(528), Category("e Spline Geometry Data"), Description("Defines the Minimum Minor Diameter.  This is normally read only unless 'No Class' is specified.")> Property Diameter_Minor_Minimum() As String
        Get
            ' Warning slot 45 is cleared on every read and set again only for DIN 5482.
            Dim intChamferkWarning As Short
            intChamferkWarning = 45
            Me.ShowWarning(intChamferkWarning) = ""
            If Standard = InternationalStandard.DIN_5482 Then
                Me.ShowWarning(intChamferkWarning) = "The k chamfer will need to be manually added to the CAD part file."
            End If
            Return Format(dblMinorDiameterMin, strDecimals & LengthUnits)
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            If Standard = InternationalStandard.DIN_5480 Then
                If Deviation <> enmTolerance_Position.No_Class Then MessageBox.Show("This is read only unless the Tolerance Position is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    dblMinorDiameterMin = dblValue
                    ' Example: pitch diameter 32 and minor diameter 31 give an addendum of 0.5.
                    dblAddendum = (dblPitchDiameter - dblValue) / 2.0#
                End If
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Tolerance_Class_JIS <> enumTolerance_ClassJIS.No_Class Then MessageBox.Show("This is normally read only unless 'No Class' is specified.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    dblMinorDiameterMin = dblValue
                    dblAddendum = (dblPitchDiameter - dblValue) / 2
                End If
            Else
                If Tolerance_Class <> enumTolerance_Class.No_Class Then MessageBox.Show("This is normally read only unless 'No Class' is specified.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    dblMinorDiameterMin = dblValue
                    dblAddendum = (dblPitchDiameter - dblValue) / 2.0#
                End If
            End If
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(529), Category("e Spline Geometry Data"), Description("Defines the SAE Nominal Diameter.")> Property Diameter_Nominal_SAE() As String
        Get
            ' Shown under every standard, although only the SAE branches read the value.
            Return Format(dblDiameterNominalSAE, strDecimals & LengthUnits)
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            ' Ignored under any standard other than SAE. Values are rounded to four places and
            ' then checked against the sizes allowed for the current tooth count.
            If Standard = InternationalStandard.SAE Then
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                ' blnIsNotNull is not tested. Text that fails to parse leaves dblValue at 0, which
                ' matches no allowed size and is replaced by the fallback size.
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                ' intNumberOfTeeth coerces SAE counts to 4, 6, 10 or 16, so exactly one case below
                ' applies.
                Select Case intNumberOfTeeth
                    Case 4, 6
                        Dim dblSAETeeth4_6 As Double = Math.Round(dblValue, 4)
                        If dblSAETeeth4_6 = 0.75 Or dblSAETeeth4_6 = 0.875 Or dblSAETeeth4_6 = 1 Or dblSAETeeth4_6 = 1.125 Or dblSAETeeth4_6 = 1.25 Or dblSAETeeth4_6 = 1.375 _
                        Or dblSAETeeth4_6 = 1.5 Or dblSAETeeth4_6 = 1.625 Or dblSAETeeth4_6 = 1.75 Or dblSAETeeth4_6 = 2 Or dblSAETeeth4_6 = 2.25 Or dblSAETeeth4_6 = 2.5 _
                        Or dblSAETeeth4_6 = 3 Then
                            ' The unrounded value is stored. 1.50001 rounds to 1.5, passes the
                            ' check, and is kept as 1.50001.
                            dblDiameterNominalSAE = dblValue
                        Else
                            ' A size that is not allowed is replaced by the smallest one, 0.75 (4,
                            ' 6 or 10 teeth) or 2.0 (16 teeth), without a message.
                            dblDiameterNominalSAE = 0.75
                        End If
                    Case 10
                        Dim dblSAETeeth10 As Double = Math.Round(dblValue, 4)
                        If dblSAETeeth10 = 0.75 Or dblSAETeeth10 = 0.875 Or dblSAETeeth10 = 1 Or dblSAETeeth10 = 1.125 Or dblSAETeeth10 = 1.25 Or dblSAETeeth10 = 1.375 _
                        Or dblSAETeeth10 = 1.5 Or dblSAETeeth10 = 1.625 Or dblSAETeeth10 = 1.75 Or dblSAETeeth10 = 2 Or dblSAETeeth10 = 2.25 Or dblSAETeeth10 = 2.5 _
                        Or dblSAETeeth10 = 3 Or dblSAETeeth10 = 3.5 Or dblSAETeeth10 = 4 Or dblSAETeeth10 = 4.5 Or dblSAETeeth10 = 5 Or dblSAETeeth10 = 5.5 Or dblSAETeeth10 = 6 _
                        Then
                            dblDiameterNominalSAE = dblValue
                        Else
                            dblDiameterNominalSAE = 0.75
                        End If
                    Case 16
                        Dim dblSAETeeth16 As Double = Math.Round(dblValue, 4)
                        If dblSAETeeth16 = 2.0# Or dblSAETeeth16 = 2.5 Or dblSAETeeth16 = 3 Or dblSAETeeth16 = 3.5 Or dblSAETeeth16 = 4 Or dblSAETeeth16 = 4.5 Or dblSAETeeth16 = 5 _
                        Or dblSAETeeth16 = 5.5 Or dblSAETeeth16 = 6 Then
                            dblDiameterNominalSAE = dblValue
                        Else
                            dblDiameterNominalSAE = 2.0#
                        End If
                End Select
            End If
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(530), Category("e Spline Geometry Data"), Description("Base Diameter is tangent to the pressure angle.  The involute curve cannot be within this diameter.")> ReadOnly Property Diameter_Base() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                Return Format(dblBaseDiameter, strDecimals & LengthUnits)
            End If
        End Get
    End Property

    <OrderedPropertyGrid.PropertyOrder(531), Category("e Spline Geometry Data"), Description("Involute Form Diameter is the smallest diameter of the involute curve.")> ReadOnly Property Diameter_True_Involute_Form() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                Return Format(dblFormDiameter, strDecimals & LengthUnits)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Kept in m_dblStream(0) rather than a named field. It is read by the SAE branches of the
    ''' width and diameter getters and by the SAE tooth sketch.
    ''' </summary>
    <Browsable(False)> Property dblDiameterNominalSAE() As Double
        Get
            ' SwitchUnits never scales this slot, because its SAE case is empty and SAE parts stay
            ' in inches.
            Return m_dblStream(0)
        End Get
        Set(ByVal value As Double)
            ' No size check here. Only Diameter_Nominal_SAE enforces the allowed sizes.
            m_dblStream(0) = value
        End Set
    End Property
#End Region

#Region "f Tooth Form"
    <OrderedPropertyGrid.PropertyOrder(440), Category("g Tooth Form"), Description("Addendum is the length of the tooth from the pitch diameter to the major diameter.  This is normally read only unless 'No Class' is specified.")> Property Addendum() As String
        Get
            If Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                ' Reading dblAddendum recomputes it for the current standard. For B92.1 and DIN
                ' 5482 that happens with or without a tolerance class.
                Return Format(dblAddendum, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            ' Only DIN 5480 has its own gate here. JIS parts fall into the Else branch and are
            ' gated by Tolerance_Class, not Tolerance_Class_JIS.
            If Standard = InternationalStandard.DIN_5480 Then
                If Deviation <> enmTolerance_Position.No_Class Then MessageBox.Show("This is read only unless the Tolerance Position is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    dblAddendum = dblValue
                    ' Example: pitch diameter 1.2598 and addendum 0.04 give a minimum minor
                    ' diameter of 1.2598 - 0.08 = 1.1798.
                    dblMinorDiameterMin = dblPitchDiameter - dblValue * 2.0#
                End If
            Else
                If Tolerance_Class <> enumTolerance_Class.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    dblAddendum = dblValue
                    ' The dblMinorDiameterMin setter stores only the field, so the maximum minor
                    ' diameter keeps its previous value.
                    dblMinorDiameterMin = dblPitchDiameter - dblValue * 2.0#
                End If
            End If

        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(441), Category("g Tooth Form"), Description("Dedendum is the length of the tooth between the pitch diameter and the minor diameter.  This is normally read only unless 'No Class' is specified.")> Property Dedendum() As String
        Get
            If Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                ' dblDedendum recomputes under a class. For DIN 5482 it always does, from the
                ' tabled major diameter and the pitch diameter.
                Return Format(dblDedendum, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            If Standard = InternationalStandard.DIN_5480 Then
                If Deviation <> enmTolerance_Position.No_Class Then MessageBox.Show("This is read only unless the Tolerance Position is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    dblDedendum = dblValue
                    ' Major diameter = pitch diameter + 2 x dedendum, so the two stay consistent
                    ' under No Class.
                    dblMajorDiameterMin = dblPitchDiameter + dblValue * 2.0#
                End If
            Else
                If Tolerance_Class <> enumTolerance_Class.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then
                    dblDedendum = dblValue
                    ' Only the minimum major diameter follows the new dedendum. The maximum is
                    ' left as it was.
                    dblMajorDiameterMin = dblPitchDiameter + dblValue * 2.0#
                End If
            End If

        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(442), Category("g Tooth Form"), Description("Addendum Modification Coefficient is the ratio of change of a modified tooth.  This value can be positive or negative.")> Property Addendum_Modification_Coefficient() As String
        Get
            If Standard = InternationalStandard.SAE Then
                Return "n/a for this standard"
            ElseIf Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' The coefficient is shown only for the DIN standards with a tolerance position
                ' set.
                If Deviation = enmTolerance_Position.No_Class Then Return "n/a" Else Return Format(dblAddModCoef, "0.00000")
            Else
                Return "n/a for this standard"
            End If
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean

            ' Parsed as a plain number because the coefficient has no unit.
            Default1.ExtractSimpleValue(strValue, dblValue, 4, blnIsNotNull)
            If blnIsNotNull = True Then
                If Standard = InternationalStandard.DIN_5480 Then
                    ' Only DIN 5480 keeps a typed coefficient. Every other standard has it set to
                    ' 0.
                    dblAddModCoef = dblValue
                Else
                    ' For DIN 5482 the getter ignores the stored coefficient, so storing 0 does
                    ' not change what the grid shows.
                    dblAddModCoef = 0

                End If

            End If

        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(443), Category("g Tooth Form"), Description("Addendum Modification is the amount of addendum change of a modified tooth.  This value can be positive or negative.")> Property Addendum_Modification() As String
        Get
            If Standard = InternationalStandard.SAE Then
                Return "n/a for this standard"
            ElseIf Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' For DIN 5482 the value comes from the tooth-count table. For DIN 5480 it is the
                ' coefficient times the module.
                If Deviation = enmTolerance_Position.No_Class Then Return "n/a" Else Return Format(dblAddendumModification, strDecimals & LengthUnits)
            Else
                Return "n/a for this standard"
            End If
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean
            Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
            If blnIsNotNull = True Then
                ' Writes the field directly rather than through dblAddendumModification. The
                ' tolerance position does not gate the edit.
                If Standard = InternationalStandard.DIN_5480 Then
                    ' Stored as a coefficient: 0.9 at module 2 gives 0.45.
                    m_dblAddModCoef = dblValue / dblModule
                Else
                    dblAddModCoef = 0

                End If

            End If

        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(444), Category("g Tooth Form"), Description("Fillet Radius defines the radius on the tip of the cutter, which forms a trochoidal curve tangent to the tooth root.  This is normally read only unless 'No Class' is specified.")> Property Fillet_Radius() As String
        Get
            If Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                ' dblFilletRadius derives the radius from dblFilletCoef, whose getter may first
                ' write the standard's coefficient back into its field.
                Return Format(dblFilletRadius, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            If Standard = InternationalStandard.DIN_5480 Then
                If Deviation <> enmTolerance_Position.No_Class Then MessageBox.Show("This is read only unless the Tolerance Position is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                ' The dblFilletRadius setter converts the radius back into a coefficient and
                ' repeats the No Class test itself.
                If blnIsNotNull = True Then dblFilletRadius = dblValue

            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Tolerance_Class_JIS <> enumTolerance_ClassJIS.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblFilletRadius = dblValue
            Else
                If Tolerance_Class <> enumTolerance_Class.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                ' DIN 5482 parts also reach this branch. The typed radius is stored as a
                ' coefficient, but the dblFilletRadius getter reads its tooth-count table for DIN
                ' 5482.
                If blnIsNotNull = True Then dblFilletRadius = dblValue
            End If
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(445), Category("g Tooth Form"), Description("Defines the Maximum Actual Space Width.  This is normally read only unless 'No Class' is specified.")> Property Space_Width_Actual_Maximum() As String
        Get
            ' Formats the getter's result, which replaces the stored width wherever the standard's
            ' formula applies.
            Return Format(dblMaxActualSpaceWidth, strDecimals & LengthUnits)
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            If Standard = InternationalStandard.DIN_5480 Then
                If Deviation <> enmTolerance_Position.No_Class Then MessageBox.Show("This is read only unless the Tolerance Position is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                ' Stores the field only. No other width or diameter is adjusted.
                If blnIsNotNull = True Then dblMaxActualSpaceWidth = dblValue

            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Tolerance_Class_JIS <> enumTolerance_ClassJIS.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblMaxActualSpaceWidth = dblValue
            Else
                If Tolerance_Class <> enumTolerance_Class.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblMaxActualSpaceWidth = dblValue
            End If
        End Set

    End Property
    <OrderedPropertyGrid.PropertyOrder(446), Category("g Tooth Form"), Description("Defines the Minimum Actual Space Width.  This is normally read only unless 'No Class' is specified.")> Property Space_Width_Actual_Minimum() As String
        Get
            Return Format(dblMinActualSpaceWidth, strDecimals & LengthUnits)
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            If Standard = InternationalStandard.DIN_5480 Then
                If Deviation <> enmTolerance_Position.No_Class Then MessageBox.Show("This is read only unless the Tolerance Position is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblMinActualSpaceWidth = dblValue

            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Tolerance_Class_JIS <> enumTolerance_ClassJIS.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblMinActualSpaceWidth = dblValue

            Else
                If Tolerance_Class <> enumTolerance_Class.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblMinActualSpaceWidth = dblValue

            End If
        End Set
    End Property

    ''' <summary>
    ''' There is no maximum effective width for SAE or DIN 5482, so the grid shows "n/a".
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(447), Category("g Tooth Form"), Description("Defines the Maximum Effective Space Width.  This is normally read only unless 'No Class' is specified. (DIN: Space Width Lower Limit Individual")> Property Space_Width_Effective_Maximum() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            ElseIf Me.Standard = InternationalStandard.DIN_5482 Then
                Return "n/a"
            Else
                ' For DIN 5480 with a position set this shows 0, because the DIN branch of
                ' dblMaxEffectiveSpaceWidth returns 0.
                Return Format(dblMaxEffectiveSpaceWidth, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            If Standard = InternationalStandard.DIN_5480 Then
                If Deviation <> enmTolerance_Position.No_Class Then MessageBox.Show("This is read only unless the Tolerance Position is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblMaxEffectiveSpaceWidth = dblValue

            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Tolerance_Class_JIS <> enumTolerance_ClassJIS.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblMaxEffectiveSpaceWidth = dblValue

            Else
                If Tolerance_Class <> enumTolerance_Class.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblMaxEffectiveSpaceWidth = dblValue
            End If
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(448), Category("g Tooth Form"), Description("Defines the Minimum Effective Space Width.  This is normally read only unless 'No Class' is specified.")> Property Space_Width_Effective_Minimum() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                ' For both DIN standards with a position set, this is Ke, the basic space width
                ' plus Aei.
                Return Format(dblMinEffectiveSpaceWidth, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal strValue As String)
            If blnLocked Then Exit Property
            If Standard = InternationalStandard.DIN_5480 Then
                If Deviation <> enmTolerance_Position.No_Class Then MessageBox.Show("This is read only unless the Tolerance Position is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblMinEffectiveSpaceWidth = dblValue
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Tolerance_Class_JIS <> enumTolerance_ClassJIS.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblMinEffectiveSpaceWidth = dblValue
            Else
                If Tolerance_Class <> enumTolerance_Class.No_Class Then MessageBox.Show("This is read only unless the Tolerance Class is set to 'No Class'.", "NorlaTo") : Exit Property
                Dim dblValue As Double
                Dim blnIsNotNull As Boolean
                Default1.ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnIsNotNull)
                If blnIsNotNull = True Then dblMinEffectiveSpaceWidth = dblValue
            End If
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(449), Category("g Tooth Form"), Description("Defines the Basic Tooth Thickness.  This value is read only.")> ReadOnly Property Space_Width_Basic() As String
        Get
            If Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' DIN values come from dblDinBasicSpaceWidth. That property includes the
                ' addendum-modification term for DIN 5480 and reads a table for DIN 5482.
                Return Format(dblDinBasicSpaceWidth, strDecimals & LengthUnits)
            Else
                ' The other non-SAE standards use dblSpaceWidthBasic, which has no modification
                ' term.
                If Standard = InternationalStandard.SAE Then Return "n/a" Else Return Format(dblSpaceWidthBasic, strDecimals & LengthUnits)
            End If
        End Get
    End Property
#End Region

#Region "h Inspection"
    ''' <summary>
    ''' Always shown with five decimals. A typed diameter switches off the automatic pin size, and
    ''' there is no way back to automatic from the grid.
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(460), Category("h Inspection"), Description("Pin Diameter defines the diameter of the pins or wires used with Measurement over Pins.")> Property Pin_Diameter() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                Return Format(dblPinDiameter, "0.00000" & LengthUnits)
            End If
        End Get
        Set(ByVal strValue As String)
            ' No blnLocked check, unlike the geometry setters.
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean
            Default1.ExtractLinearValue(strValue, dblValue, 5, LengthUnits, blnIsNotNull)
            If blnIsNotNull = True Then
                ' A typed 0 is stored, but dblPinDiameter treats a zero field as automatic, so the
                ' grid then shows the automatic size.
                m_dblPinDiameter = dblValue
                blnUseAutoPin = False
            End If
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(462), Category("h Inspection"), Description("Measurement Over Pins Minimum is the minimum measurement over two pins diametrically apposed in a spline and is normally used for inspection.")> Property Measurement_Between_Pins_Act_Min() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                ' dblMeasurementBetweenPinsActMin passes circular pitch minus the minimum actual
                ' space width as the tooth thickness.
                Return Format(dblMeasurementBetweenPinsActMin, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal value As String)
            ' No blnLocked check. A parsed value goes to Tolerance.MsgOverPinMeasurement together
            ' with this spline.
            Dim strValue As String = value
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean
            Default1.ExtractLinearValue(strValue, dblValue, 5, LengthUnits, blnIsNotNull)
            If blnIsNotNull = True Then
                ' The last argument selects which measurement is edited: 1 minimum actual, 2
                ' maximum actual, 3 effective.
                Tolerance.MsgOverPinMeasurement(Me, dblValue, 1, False)
            End If
        End Set
    End Property
    <OrderedPropertyGrid.PropertyOrder(461), Category("h Inspection"), Description("Measurement Over Pins Maximum is the maximum measurement over two pins diametrically apposed in a spline and is normally used for inspection.")> Property Measurement_Between_Pins_Act_Max() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                Return Format(dblMeasurementBetweenPinsActMax, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal value As String)
            Dim strValue As String = value
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean
            Default1.ExtractLinearValue(strValue, dblValue, 5, LengthUnits, blnIsNotNull)
            If blnIsNotNull = True Then
                Tolerance.MsgOverPinMeasurement(Me, dblValue, 2, False)
            End If
        End Set
    End Property
    <OrderedPropertyGrid.PropertyOrder(463), Category("h Inspection"), Description("Measurement Over Pins Maximum is the effective measurement over two pins diametrically apposed in a spline and is normally used for inspection.")> Property Measurement_Between_Pins_Eff_Min() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                ' Shows dblMeasurementBetweenPinsEffMax, which is built from the minimum effective
                ' space width.
                Return Format(dblMeasurementBetweenPinsEffMax, strDecimals & LengthUnits)
            End If
        End Get
        Set(ByVal value As String)
            Dim strValue As String = value
            Dim dblValue As Double
            Dim blnIsNotNull As Boolean
            Default1.ExtractLinearValue(strValue, dblValue, 5, LengthUnits, blnIsNotNull)
            If blnIsNotNull = True Then
                Tolerance.MsgOverPinMeasurement(Me, dblValue, 3, False)
            End If
        End Set
    End Property
    <OrderedPropertyGrid.PropertyOrder(464), Category("h Inspection"), Description("Number of Teeth to Gage Over defines the number of teeth that are used in conjunction with Chordal Measurement.")> Property Chordal_Measurement_Teeth_to_Gage_Over() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                ' Str reserves a leading space for the sign, so 3 is shown as " 3".
                Return Str(intNumberOfTeethtoGageOver)
            End If
        End Get
        Set(ByVal value As String)
            If blnLocked Then Exit Property
            ' Text that is not numeric is dropped without a message.
            If IsNumeric(value) Then
                ' The grid passes a String, so the comparisons convert it to a number. The count
                ' must be above 0 and below a third of the teeth: 16 teeth allows 1 to 5.
                If value > 0 And value < intNumberOfTeeth / 3 Then
                    ' Assigning the String to the Integer property converts it with rounding half
                    ' to even. "2.5" passes the range test and is stored as 2.
                    intNumberOfTeethtoGageOver = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds "max/min" from two span measurements across spaces. Each one is passed a space
    ''' width, so the widest space gives the largest span. "n/a" is returned when either span is 0.
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(465), Category("h Inspection"), Description("Chordal Measurement is a straight-line measurement across a specified number of teeth.  Normally used for inspection.")> ReadOnly Property Chordal_Measurement() As String
        Get
            If Me.Standard = InternationalStandard.SAE Then
                Return "n/a"
            Else
                Dim dblMinimum As Double
                Dim dblMaximum As Double
                Dim dblSF As Double

                ' The two span calls differ only in the space width they pass. The gauge-over
                ' count, face width and the other geometry are shared.
                dblSF = dblMinActualSpaceWidth
                dblMinimum = Formulas.GetSpanMeasurements(dblPitchDiameter, dblMajorDiameterMax, dblAddendum, dblBaseDiameter, _
                            dblPressureAngle, dblNormalPitch, intNumberOfTeeth, 0, dblSF, _
                            dblFaceWidth, intNumberOfTeethtoGageOver, False)

                dblSF = dblMaxActualSpaceWidth
                dblMaximum = Formulas.GetSpanMeasurements(dblPitchDiameter, dblMajorDiameterMax, dblAddendum, dblBaseDiameter, _
                            dblPressureAngle, dblNormalPitch, intNumberOfTeeth, 0, dblSF, _
                            dblFaceWidth, intNumberOfTeethtoGageOver, False)

                ' A zero from either call shows n/a instead of a half-filled pair.
                If dblMinimum = 0 Or dblMaximum = 0 Then Return "n/a"
                Return Format(dblMaximum, strDecimals & LengthUnits) + "/" + Format(dblMinimum, strDecimals & LengthUnits)
            End If
        End Get

    End Property

#End Region

#Region "j Tolerances JIS"


    ''' <summary>
    ''' Shares warning slot 31 with Tolerance_Class, so whichever getter runs last sets the text. It
    ''' repaints the deviations picture when that form's handle exists.
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(490), Category("j Tolerances JIS"), Description("Defines the Tolerance class for the component.")> Property Tolerance_Class_JIS() As enumTolerance_ClassJIS
        Get
            Dim intToleranceMappingError As Short
            intToleranceMappingError = 31
            ' The DIN 5480 branch is empty, so slot 31 keeps whatever text the last read under
            ' another standard left there.
            If Standard = InternationalStandard.DIN_5480 Then
            ElseIf Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Or Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                ' This checks m_intClass, the ANSI class, not the JIS class returned below.
                If m_intClass > enumTolerance_Class.Class_7 Then
                    Me.ShowWarning(intToleranceMappingError) = "A non-ANSI class is specified for an ANSI Spline."
                Else
                    Me.ShowWarning(intToleranceMappingError) = ""
                End If
            Else
                Me.ShowWarning(intToleranceMappingError) = ""
            End If
            ' Every read repaints the deviations picture when that form's handle exists, so a grid
            ' refresh also redraws it.
            If frmDeviations.IsHandleCreated Then frmDeviations.UpdatePic()
            ' intClassJIS turns a zero slot into 5 and stores it, so a new part reads as Class_5.
            Return intClassJIS
        End Get
        Set(ByVal value As enumTolerance_ClassJIS)
            If blnLocked Then Exit Property
            ' No range check. Any enum value, No_Class included, goes into m_intStream(0).
            intClassJIS = value
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(491), Category("j Tolerances JIS"), Description("Defines the Spline Fit Class for the component.  Always H for internal splines.")> ReadOnly Property Spline_Fit_Class_JIS() As String
        Get
            ' Constant H for internal splines. The JIS class does not affect it.
            Return "H"
        End Get
    End Property

#End Region

#Region "j Tolerances ANSI"

    ''' <summary>
    ''' The warning checks m_intClass, which this class's setter keeps in step with m_strClass.
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(470), Category("j Tolerances ANSI"), Description("Defines the Tolerance class for the component.")> Property Tolerance_Class() As enumTolerance_Class
        Get
            Dim intToleranceMappingError As Short
            intToleranceMappingError = 31
            If Standard = InternationalStandard.DIN_5480 Then
            ElseIf Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Or Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                ' The enum stops at Class_7, so this fires only when a number outside the enum has
                ' been stored.
                If m_intClass > enumTolerance_Class.Class_7 Then
                    Me.ShowWarning(intToleranceMappingError) = "A non-ANSI class is specified for an ANSI Spline."
                Else
                    Me.ShowWarning(intToleranceMappingError) = ""
                End If
            Else
                Me.ShowWarning(intToleranceMappingError) = ""
            End If
            If frmDeviations.IsHandleCreated Then frmDeviations.UpdatePic()
            Return m_strClass
        End Get
        Set(ByVal value As enumTolerance_Class)
            If blnLocked Then Exit Property
            ' Both fields get the same value. intClass and the warning above read m_intClass,
            ' while the getter returns m_strClass.
            m_strClass = value
            m_intClass = value
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(471), Category("j Tolerances ANSI"), Description("Defines the Spline Fit Class for the component.  Always H for internal splines.")> ReadOnly Property Spline_Fit_Class() As String
        Get
            Return "H"
        End Get
    End Property

    <OrderedPropertyGrid.PropertyOrder(472), Category("j Tolerances ANSI"), Description("Defines the Form Clearance.  This is a read only value per the selected standard/class.")> ReadOnly Property Form_Clearance() As String
        Get
            ' Outside B92.1 the value is a multiple of the module and is not converted by Inch.
            Return Format(dblFormClearance, strDecimals & LengthUnits)
        End Get
    End Property

#End Region

#Region "j Tolerances DIN 5480-2006"
    <OrderedPropertyGrid.PropertyOrder(480), Category("j Tolerances DIN 5480-2006"), Description("Defines the DIN Tolerance Position for the component (4 through 12).")> Property Tolerance_Grade() As Short
        Get
            ' Nothing for a Short is 0, so both tests are the same. A zero grade is stored back as
            ' 8.
            If intDINToleranceGrade = Nothing Or intDINToleranceGrade = 0 Then
                intDINToleranceGrade = 8
                Return intDINToleranceGrade
            Else
                Return intDINToleranceGrade
            End If
        End Get
        Set(ByVal value As Short)
            If blnLocked Then Exit Property
            ' Grades outside 4 to 12 are ignored, but the deviations picture is still refreshed.
            If value <= 12 And value >= 4 Then
                ' Stored through intDINToleranceGrade, which writes m_intDINToleranceGrade.
                intDINToleranceGrade = value
            End If
            If frmDeviations.IsHandleCreated Then frmDeviations.UpdatePic()
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(481), Category("j Tolerances DIN 5480-2006"), Description("Defines the DIN Tolerance Position for the component.")> Property Deviation() As enmTolerance_Position
        Get
            ' intDINTolerancePosition is a Short, which VB converts to the enum. A stored number
            ' outside the enum comes back as that number.
            Return intDINTolerancePosition
        End Get
        Set(ByVal value As enmTolerance_Position)
            ' No blnLocked check and no range check. Choosing No_Class makes every getter that
            ' tests Deviation return its stored value instead of recalculating.
            intDINTolerancePosition = value
            If frmDeviations.IsHandleCreated Then frmDeviations.UpdatePic()
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(482), Category("j Tolerances DIN 5480-2006"), Description("Lower space width deviation")> ReadOnly Property Ae() As String
        Get
            Dim strValue As String
            ' DIN tolerance values are always shown in mm, whatever the part's units.
            If Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' Plain ToString, so the digits shown are whatever the Double carries rather than
                ' strDecimals.
                strValue = dblDinAei.ToString & "mm"
                Return strValue
            Else
                Return "n/a"
            End If
        End Get
    End Property
    <OrderedPropertyGrid.PropertyOrder(483), Category("j Tolerances DIN 5480-2006"), Description("Actual space width tolerance")> ReadOnly Property Tact() As String
        Get
            Dim strValue As String
            If Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' Keyed on the pitch diameter, while dblDINTE and the space-width formulas use the
                ' reference diameter.
                strValue = Formulas.GetDimensionalTolerance_TE_mm(dblPitchDiameter, dblModule, Tolerance_Grade).ToString & "mm"
                Return strValue
            Else
                Return "n/a"
            End If
        End Get
    End Property
    <OrderedPropertyGrid.PropertyOrder(484), Category("j Tolerances DIN 5480-2006"), Description("Effective space width tolerance")> ReadOnly Property Teff() As String
        Get
            Dim strValue As String
            If Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' Shows dblDINAeiE, which is Aee minus TE, rather than TE itself.
                strValue = dblDINAeiE.ToString & "mm"
                Return strValue
            Else
                Return "n/a"
            End If
        End Get
    End Property
    <OrderedPropertyGrid.PropertyOrder(485), Category("j Tolerances DIN 5480-2006"), Description("Total space width tolerance")> ReadOnly Property TG() As String
        Get
            Dim strValue As String
            If Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' Like Tact, keyed on the pitch diameter. dblDINT uses the reference diameter
                ' instead.
                strValue = Formulas.GetDimensionalTolerance_T_mm(dblPitchDiameter, dblModule, Tolerance_Grade).ToString & "mm"
                Return strValue
            Else
                Return "n/a"
            End If
        End Get
    End Property

    <Browsable(False)> ReadOnly Property dblDINT() As Double
        Get
            ' T for the reference diameter and the current grade. dblDINAee adds it to Aei.
            Return Formulas.GetDimensionalTolerance_T_mm(dblDINReferenceDiameter, dblModule, Tolerance_Grade)
        End Get
    End Property
    <Browsable(False)> ReadOnly Property dblDINTE() As Double
        Get
            ' TE for the reference diameter. dblDINAeiE subtracts it from Aee.
            Return Formulas.GetDimensionalTolerance_TE_mm(dblDINReferenceDiameter, dblModule, Tolerance_Grade)
        End Get
    End Property

#End Region

#Region "Parameters"


    ''' <summary>
    ''' SAE has no auxiliary sketch and returns Nothing. Otherwise it is a single construction
    ''' circle at the pitch diameter, concentric with the origin. The getter never returns the
    ''' collection stored by the setter.
    ''' </summary>
    <Browsable(False)> Property colAuxiliarySketch() As Collection
        Get
            ' A new collection is built on every read, so changes made to a returned collection
            ' never reach a later read.
            Dim aCol As New Collection
            ' SAE returns before any circle is added.
            If Me.Standard = InternationalStandard.SAE Then Return Nothing
            Dim aCirc As New CircleCI
            Dim aInch As Single = Inch

            ' The circle is added first and then fetched back as the last item. aCirc is therefore
            ' the object stored in the collection, and the settings below land on it.
            aCol.Add(New CircleCI)
            aCirc = aCol.Item(aCol.Count)
            aCirc.Xc = 0
            aCirc.Yc = 0
            aCirc.Zc = 0
            ' PartCAD uses the same pitch diameter, halved, as the circular pattern radius for the
            ' tooth cut.
            aCirc.Diameter = dblPitchDiameter
            aCirc.DimensionName(0) = "PitchDiameter"
            aCirc.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
            aCirc.DimX(0) = dblPitchDiameter
            aCirc.DimY(0) = dblPitchDiameter
            aCirc.Construction = True
            aCirc.Dimension(1) = EntitiesCI.DimensionOrient.Concentric
            aCirc.DimensionPartner(1) = 0
            Return aCol
        End Get
        Set(ByVal value As Collection)
            m_colAuxiliarySketch = value
        End Set
    End Property

    ''' <summary>
    ''' Linear in the tooth count within each pitch band. Example: pitch 12.7 falls in the band
    ''' below 20.1, so 16 teeth give 0.000012 x 16 + 0.0013 = 0.001492, which rounds to 0.00149 for
    ''' class 5.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblVariationAllowance() As Double
        Get
            Dim dblAllowance As Double
            ' The Case Is < tests run in order, so each band runs from the previous limit up to
            ' its own. A pitch of exactly 3.1 falls in the second band, not the first.
            Select Case dblDiametralPitch

                Case Is < 3.1
                    dblAllowance = 0.000035 * intNumberOfTeeth + 0.002

                Case Is < 5.1
                    dblAllowance = 0.000023 * intNumberOfTeeth + 0.0018

                Case Is < 8.1
                    dblAllowance = 0.00002 * intNumberOfTeeth + 0.0015

                Case Is < 12.1
                    dblAllowance = 0.000017 * intNumberOfTeeth + 0.0014

                Case Is < 20.1
                    dblAllowance = 0.000012 * intNumberOfTeeth + 0.0013

                Case Is < 48.1
                    dblAllowance = 0.000012 * intNumberOfTeeth + 0.0011

                Case Is < 80.1
                    dblAllowance = 0.00001 * intNumberOfTeeth + 0.001

                Case Is < 128.1
                    dblAllowance = 0.000008 * intNumberOfTeeth + 0.0009

                ' Pitches of 128.1 and above have no band, and the allowance is 0.
                Case Else
                    dblAllowance = 0
            End Select
            ' Class 4 gives 0.00106, class 6 0.00209 and class 7 0.00298 for the example above.
            ' Any other class gives 0.
            Select Case intClass
                Case enumTolerance_Class.Class_4
                    dblAllowance = dblAllowance * 0.71 * Inch
                Case enumTolerance_Class.Class_5
                    dblAllowance = dblAllowance * Inch
                Case enumTolerance_Class.Class_6
                    dblAllowance = dblAllowance * 1.4 * Inch
                Case enumTolerance_Class.Class_7
                    dblAllowance = dblAllowance * 2 * Inch
                Case Else
                    dblAllowance = 0
            End Select
            ' Rounded to five places after the Inch scaling, so metric results are rounded in
            ' millimetres.
            Return Math.Round(dblAllowance, 5)
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Private Short wrapper over the Integer field. Deviation and dblDinAei read the position
    ''' through it.
    ''' </summary>
    <Browsable(False)> Private Property intDINTolerancePosition() As Short
        Get
            Return m_intDINTolerancePosition
        End Get
        Set(ByVal Value As Short)
            m_intDINTolerancePosition = Value
        End Set
    End Property
    ''' <summary>
    ''' Public, so a caller can store a grade outside 4 to 12 that Tolerance_Grade would refuse.
    ''' </summary>
    <Browsable(False)> Property intDINToleranceGrade() As Short
        Get
            Return m_intDINToleranceGrade
        End Get
        Set(ByVal Value As Short)
            m_intDINToleranceGrade = Value
        End Set
    End Property

#End Region
#Region "SAE"
    ''' <summary>
    ''' B92.1 adds the machine tolerance to the variation allowance: 0.00121 + 0.00149 = 0.0027 for
    ''' pitch 12.7, 16 teeth and class 5. The module-based standards scale micrometre sums by 0.001.
    ''' DIN 5480 and SAE stay 0.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblTotalSplineTolerance() As Double
        Get
            ' Assigning the property name sets the return value. Standards that reach no
            ' assignment below return this 0.
            dblTotalSplineTolerance = 0
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                ' Both fit branches compute the same sum, machine tolerance plus variation
                ' allowance, each already scaled by Inch.
                If intFit = RootAndFit.Flat_Root_Major_Diameter_Fit Then
                    dblTotalSplineTolerance = (dblMachineTolerance + dblVariationAllowance)
                Else
                    dblTotalSplineTolerance = dblMachineTolerance + dblVariationAllowance
                End If
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                ' Passes the ANSI class. The JIS branch below passes the JIS class instead.
                Dim dbl As Double = dblTotalToleranceModule(intClass)
                dblTotalSplineTolerance = dbl * 0.001
            ElseIf Standard = InternationalStandard.DIN_5480 Then

            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                Dim dbl As Double = dblTotalToleranceModule(intClassJIS)
                dblTotalSplineTolerance = dbl * 0.001

            End If

        End Get
    End Property


    ''' <summary>
    ''' Only B92.1 major diameter fit has a corner clearance. Pitch 12.7 shows "0.0094" here and
    ''' "/0.0157" from strMinSplineCornerClearance, so the two strings join as "max/min".
    ''' </summary>
    Public Function strMaxSplineCornerClearance() As String
        If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
            If Root_and_Fit = RootAndFit.Flat_Root_Major_Diameter_Fit Then
                Return Format(0.12 / dblDiametralPitch * Inch, "0.0000") & LengthUnits.ToString
            End If
        End If
        ' Uppercase N/A here, while the minimum function returns an empty string, so the joined
        ' text is just N/A.
        Return "N/A"
    End Function
    Public Function strMinSplineCornerClearance() As String
        If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
            If Root_and_Fit = RootAndFit.Flat_Root_Major_Diameter_Fit Then
                ' The slash is part of this string, so callers concatenate the two results
                ' directly.
                Return "/" & Format(0.2 / dblDiametralPitch * Inch, "0.0000") & LengthUnits.ToString
            End If
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Default property: the same root-sum-square as the ANSI module branch of
    ''' GetEffectiveVariation, but without rounding.
    ''' </summary>
    <Browsable(False)> Default ReadOnly Property dblEffectiveVariationIntModule(ByVal my_Class As Integer) As Double
        Get
            ' my_Class goes to each lookup. A class outside 4 to 7 makes the index and profile
            ' terms 0.
            Dim Runout As Double = GetTotalIndexVariationModule(my_Class)
            Dim Profile As Double = GetTotalProfileVariationModule(my_Class)
            Dim Lead As Double = GetLeadVariationModule(my_Class)
            Return 0.6 * Math.Sqrt(Runout ^ 2 + Profile ^ 2 + Lead ^ 2) * 0.001
        End Get
    End Property

#Region "Class Tolerances"


    ''' <summary>
    ''' The B92.1 bands repeat those in dblVariationAllowance, but here the class is passed in. Keep
    ''' the two tables in step. Standards other than the two ANSI ones return 0.
    ''' </summary>
    ReadOnly Property GetEffectiveVariation(ByVal my_intClass As Integer) As Double
        Get

            Dim dblEffectiveVariation1 As Double
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                Dim index As Integer
                index = intNumberOfTeeth
                Select Case dblDiametralPitch
                    Case Is < 3.1
                        dblEffectiveVariation1 = 0.000035 * index + 0.002
                    Case Is < 5.1
                        dblEffectiveVariation1 = 0.000023 * index + 0.0018
                    Case Is < 8.1
                        dblEffectiveVariation1 = 0.00002 * index + 0.0015
                    Case Is < 12.1
                        dblEffectiveVariation1 = 0.000017 * index + 0.0014
                    Case Is < 20.1
                        dblEffectiveVariation1 = 0.000012 * index + 0.0013
                    Case Is < 48.1
                        dblEffectiveVariation1 = 0.000012 * index + 0.0011
                    Case Is < 80.1
                        dblEffectiveVariation1 = 0.00001 * index + 0.001
                    Case Is < 128.1
                        dblEffectiveVariation1 = 0.000008 * index + 0.0009
                    Case Else
                        dblEffectiveVariation1 = 0
                End Select

                ' The class comes from the argument, so a caller can ask for a class other than
                ' the stored one. dblMajorDiameterMax does this through
                ' GetMachineAndVariationAllowance with class 5.
                Select Case my_intClass
                    Case enumTolerance_Class.Class_4
                        dblEffectiveVariation1 = dblEffectiveVariation1 * 0.71 * Inch
                    Case enumTolerance_Class.Class_5
                        dblEffectiveVariation1 = dblEffectiveVariation1 * Inch
                    Case enumTolerance_Class.Class_6
                        dblEffectiveVariation1 = dblEffectiveVariation1 * 1.4 * Inch
                    Case enumTolerance_Class.Class_7
                        dblEffectiveVariation1 = dblEffectiveVariation1 * 2 * Inch
                    Case Else
                        dblEffectiveVariation1 = 0
                End Select

            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                Dim Runout As Double = GetTotalIndexVariationModule(my_intClass)
                Dim Profile As Double = GetTotalProfileVariationModule(my_intClass)
                Dim Lead As Double = GetLeadVariationModule(my_intClass)
                ' 0.6 x sqrt(index squared + profile squared + lead squared). The inputs are in
                ' micrometres, and the 0.001 below turns the sum into millimetres.
                dblEffectiveVariation1 = 0.6 * Math.Sqrt(Runout ^ 2 + Profile ^ 2 + Lead ^ 2)
                dblEffectiveVariation1 = dblEffectiveVariation1 * 0.001

            End If
            ' For B92.1 the rounding follows the Inch scaling. The module result stays in
            ' millimetres, and callers such as dblMinActualSpaceWidth convert it with Inch / 25.4.
            GetEffectiveVariation = Math.Round(dblEffectiveVariation1, 5)
        End Get
    End Property
    ''' <summary>
    ''' Pitch diameter and tooth thickness are converted to millimetres before the lookups. Classes
    ''' other than 4 to 7 return the Double default 0.
    ''' </summary>
    ReadOnly Property dblTotalToleranceModule(ByVal iClass As Short) As Double
        Get
            ' Example: a pitch diameter of 1.2598 with Inch 1 becomes 32 mm, and
            ' GetTolerancebyPDModule then gives 1.4607.
            Dim pToleranceByPD As Double = GetTolerancebyPDModule(dblPitchDiameter * 25.4 / Inch)
            Dim pToleranceByToothThickness As Double = GetTolerancebyToothThicknessModule(dblBasicToothThickness * 25.4 / Inch)
            Select Case iClass
                Case 4
                    ' Class 5 weights the pitch-diameter term by 16, so that term alone gives 16 x
                    ' 1.4607 = 23.37. The sum is in micrometres, and callers multiply it by 0.001.
                    Return 10 * pToleranceByPD + 40 * pToleranceByToothThickness
                Case 5
                    Return 16 * pToleranceByPD + 64 * pToleranceByToothThickness
                Case 6
                    Return 25 * pToleranceByPD + 100 * pToleranceByToothThickness
                Case 7
                    Return 40 * pToleranceByPD + 160 * pToleranceByToothThickness
            End Select
        End Get
    End Property

#End Region

#Region "Tolerances"


    ''' <summary>
    ''' B92.1 takes 0.001 x pitch diameter in inches and limits it to 0.002 to 0.01. Pitch diameter
    ''' 1.2598 gives 0.00126, which is raised to 0.002. A zero pitch diameter returns 0.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblFormClearance() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                If dblPitchDiameter = 0 Then Exit Property
                ' Divides by Inch to work in inches before clamping, then multiplies back. The
                ' 0.002 and 0.01 limits are therefore inch values in either unit system.
                dblFormClearance = 0.001 * dblPitchDiameter / Inch
                If dblFormClearance < 0.002 Then dblFormClearance = 0.002
                If dblFormClearance > 0.01 Then dblFormClearance = 0.01
                dblFormClearance *= Inch

            ElseIf Standard = InternationalStandard.DIN_5480 Then
                ' DIN 5480 uses 0.2 x module, so module 2 gives 0.4. The other standards use 0.1 x
                ' module.
                dblFormClearance = dblModule * 0.2

            Else
                ' This result is in millimetres and is not scaled by Inch. The module and JIS
                ' branches of dblFormDiameter add it before their own Inch / 25.4 conversion.
                dblFormClearance = dblModule * 0.1

            End If

            Return dblFormClearance

        End Get
    End Property

#End Region

#Region "Spline Tooth and Space Widths"
    ''' <summary>
    ''' B92.1 uses half the circular pitch. The module-based standards use pi/2 x module converted
    ''' from millimetres.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblBasicToothThickness() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                ' Example: circular pitch 0.24737 gives 0.12368.
                Return dblCirclePitch / 2.0#
            Else
                ' Example: module 2 gives pi / 2 x 2 = 3.1416 mm, which is 0.12368 with Inch 1.
                Return (Math.PI / 2) * dblModule * Inch / 25.4
            End If

        End Get
    End Property

#End Region

    <Browsable(False)> Property dblBlankDiameter() As Double
        Get
            Dim intInternalToleranceClass As Short
            intInternalToleranceClass = 32
            ' Warning slot 32 compares the blank with the maximum major diameter, the outermost
            ' edge of the tooth spaces.
            If m_dblBlankDiameter < dblMajorDiameterMax Then
                Me.ShowWarning(intInternalToleranceClass) = "The blank diameter is less than the minor diameter."
            Else : Me.ShowWarning(intInternalToleranceClass) = ""

            End If
            ' For DIN 5482, a blank under 15 is replaced by the minimum major diameter plus 10 and
            ' stored: 16 teeth gives 30 + 10 = 40.
            If Standard = InternationalStandard.DIN_5482 Then
                If m_dblBlankDiameter < 15 Then m_dblBlankDiameter = dblMajorDiameterMin + 10
            End If
            Return m_dblBlankDiameter
        End Get
        Set(ByVal Value As Double)
            ' Stores without checks. The getter's warning and the DIN 5482 floor apply on the next
            ' read.
            m_dblBlankDiameter = Value
        End Set
    End Property

    <Browsable(False)> ReadOnly Property dblSpaceWidthBasic() As Double
        Get
            ' SAE has no branch in this getter and gets the Double default 0.
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                ' Space width for B92.1: pitch 12.7 gives 0.12368 up to 30 degrees, 0.13156 up to
                ' 37.5 degrees and 0.13943 above that.
                Select Case dblPressureAngle
                    Case Is <= 30
                        Return Math.PI / (dblDiametralPitch * 2) * Inch
                    Case Is <= 37.5
                        Return (Math.PI / 2 + 0.1) / dblDiametralPitch * Inch
                    Case Else
                        Return (Math.PI / 2 + 0.2) / dblDiametralPitch * Inch
                End Select

            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                ' The ANSI module, DIN 5480 and JIS branches use the same expression as
                ' dblBasicToothThickness, so for them the basic space width equals the basic tooth
                ' thickness.
                Return (Math.PI / 2) * dblModule * Inch / 25.4

            ElseIf Standard = InternationalStandard.DIN_5480 Then
                Return (Math.PI / 2) * dblModule * Inch / 25.4

            ElseIf Standard = InternationalStandard.DIN_5482 Then

                Dim index As Integer
                index = intNumberOfTeeth
                ' This table matches the one in dblDinBasicSpaceWidth entry for entry. Keep the
                ' two in step.
                Select Case index
                    Case 8
                        Return 3.09
                    Case 9
                        Return 3.321
                    Case 10
                        Return 2.975
                    Case 12
                        Return 2.282
                    Case 13
                        Return 2.513
                    Case 14
                        Return 3.148
                    Case 15
                        Return 3.098
                    Case 16
                        Return 3.127
                    Case 17
                        Return 2.867
                    Case 18
                        Return 3.53
                    Case 19
                        Return 2.985
                    Case 20
                        Return 3.042
                    Case 21
                        Return 3.1
                    Case 22
                        Return 2.933
                    Case 23
                        Return 3.28
                    Case 24
                        Return 2.933
                    Case 25
                        Return 2.875
                    Case 26
                        Return 3.164
                    Case 27
                        Return 3.741
                    Case 28
                        Return 4.03
                    Case 29
                        Return 2.797
                    Case 30
                        Return 3.317
                    Case 31
                        Return 3.259
                    Case 32
                        Return 3.201
                    Case 33
                        Return 3.144
                    Case 34
                        Return 3.663
                    Case 35
                        Return 4.183
                    Case 36
                        Return 4.125
                    Case 37
                        Return 0.734
                    Case 38
                        Return 1.167
                    Case 39
                        Return 1.6
                    Case 40
                        Return 1.456
                    Case 41
                        Return 1.311
                    Case 42
                        Return 1.744
                    Case 43
                        Return 2.177
                    Case 44
                        Return 2.033
                    Case Else
                        Return 0
                End Select
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                Return (Math.PI / 2) * dblModule * Inch / 25.4
            End If
        End Get
    End Property

    ''' <summary>
    ''' The getter doubles the current diametral pitch, so pitch 12.7 gives 25.4.
    ''' </summary>
    <Browsable(False)> Property dblStubPitch() As Double
        Get
            ' Always recomputed as twice the diametral pitch, so values stored by the setters do
            ' not last past the next read.
            m_dblStubPitch = dblDiametralPitch * 2.0#
            Return m_dblStubPitch
        End Get
        Set(ByVal Value As Double)
            m_dblStubPitch = Value
        End Set
    End Property

#Region "Tolerances"


    ReadOnly Property GetTotalIndexVariationModule(ByVal my_Class As Integer) As Double
        Get

            ' Example: module 2 with 16 teeth gives 2 x 16 x pi / 2 = 50.27. Class 5 then gives
            ' 3.55 x sqrt(50.27) + 9 = 34.17.
            Dim IndexVariationAllowance As Double = dblModule * intNumberOfTeeth * Math.PI / 2.0#
            ' Classes outside 4 to 7 give 0, which also removes this term from the
            ' effective-variation sums.
            Select Case my_Class
                Case 4
                    Return 2.5 * Math.Sqrt(IndexVariationAllowance) + 6.3
                Case 5
                    Return 3.55 * Math.Sqrt(IndexVariationAllowance) + 9
                Case 6
                    Return 5 * Math.Sqrt(IndexVariationAllowance) + 12.5
                Case 7
                    Return 7.1 * Math.Sqrt(IndexVariationAllowance) + 18
                Case Else
                    Return 0
            End Select
        End Get
    End Property
    ReadOnly Property GetTotalProfileVariationModule(ByVal my_Class As Integer) As Double
        Get
            ' Example: module 2 with 16 teeth gives 2 + 0.0125 x 2 x 16 = 2.4. Class 5 then gives
            ' 2.5 x 2.4 + 16 = 22.
            Dim profileE As Double = dblModule + 0.0125 * dblModule * intNumberOfTeeth
            ' Results are in micrometres. For the example, class 7 gives 6.3 x 2.4 + 40 = 55.12.
            Select Case my_Class
                Case 4
                    Return 1.6 * profileE + 10
                Case 5
                    Return 2.5 * profileE + 16
                Case 6
                    Return 4 * profileE + 25
                Case 7
                    Return 6.3 * profileE + 40
                Case Else
                    Return 0
            End Select
        End Get
    End Property


#End Region
    ''' <summary>
    ''' Up to 30 degrees only the three listed fits set a value. Any other fit leaves the result at
    ''' 0.
    ''' </summary>
    <Browsable(False)> Protected ReadOnly Property dblHs() As Double
        Get
            Dim dblHsh As Double
            ' Example: module 2 at 30 degrees with one of the three listed fits gives 1.2 mm,
            ' which is 0.04724 with Inch 1.
            Select Case dblPressureAngle
                Case Is <= 30
                    Select Case intFit
                        Case RootAndFit.Fillet_Root_Side_Fit
                            dblHsh = 0.6 * dblModule
                        Case RootAndFit.Flat_Root_Side_Fit
                            dblHsh = 0.6 * dblModule
                        Case RootAndFit.Flat_Root_Major_Diameter_Fit
                            dblHsh = 0.6 * dblModule
                    End Select

                Case Is <= 37.5
                    dblHsh = 0.55 * dblModule

                Case Else
                    dblHsh = 0.5 * dblModule

            End Select
            ' Converted from millimetres to the current units. The minor diameter formulas combine
            ' it with dblBaseDiameter and dblPitchDiameter in those same units.
            dblHsh = dblHsh * Inch / 25.4
            Return dblHsh
        End Get
    End Property


    Protected Function GetMachineAndVariationAllowance(ByVal iClass As Integer, ByVal Pitch As Double, ByVal N As Integer, ByVal PA As Double) As Double
        ' The machine tolerance comes from the stored class through dblMachineTolerance, while the
        ' variation uses the iClass argument.
        Dim Sum As Double = (dblMachineTolerance + GetEffectiveVariation(iClass))
        ' Example: 0.00121 + 0.00149 = 0.0027, and 2 x 0.0027 / tan 30 degrees = 0.00935.
        GetMachineAndVariationAllowance = 2 * Sum / Math.Tan(PA * (Math.PI / 180))
    End Function


    <Browsable(False)> ReadOnly Property dblMachineTolerance() As Double
        Get
            Dim MTA As Double

            Dim index As Integer
            index = intNumberOfTeeth
            ' Example: pitch 12.7 with 16 teeth gives 0.000007 x 16 + 0.0011 = 0.001212, which is
            ' 0.00121 for class 5. Pitches of 128.1 and above return 0.
            Select Case dblDiametralPitch
                Case Is < 3.1
                    MTA = 0.000018 * index + 0.0014
                Case Is < 5.1
                    MTA = 0.000015 * index + 0.0013
                Case Is < 8.1
                    MTA = 0.000015 * index + 0.0011
                Case Is < 12.1
                    MTA = 0.00001 * index + 0.0011
                ' The 12.1 to 20.1 and 20.1 to 48.1 bands use the same formula.
                Case Is < 20.1
                    MTA = 0.000007 * index + 0.0011
                Case Is < 48.1
                    MTA = 0.000007 * index + 0.0011
                Case Is < 80.1
                    MTA = 0.000006 * index + 0.0009
                Case Is < 128.1
                    MTA = 0.000005 * index + 0.0009
                Case Else
                    Return 0
            End Select

            ' A class outside 4 to 7, including No_Class, returns 0.
            Select Case intClass
                Case enumTolerance_Class.Class_4
                    Dim dblMTA As Double = MTA * 0.71 * Inch
                    ' Each class rounds to five places after the Inch scaling, so metric values
                    ' are rounded in millimetres.
                    dblMTA = Math.Round(dblMTA, 5)
                    MTA = dblMTA
                Case enumTolerance_Class.Class_5
                    Dim dblMTA As Double = MTA * Inch
                    dblMTA = Math.Round(dblMTA, 5)
                    MTA = dblMTA
                Case enumTolerance_Class.Class_6
                    Dim dblMTA As Double = MTA * 1.4 * Inch
                    dblMTA = Math.Round(dblMTA, 5)
                    MTA = dblMTA
                Case enumTolerance_Class.Class_7
                    Dim dblMTA As Double = MTA * 2 * Inch
                    dblMTA = Math.Round(dblMTA, 5)
                    MTA = dblMTA
                Case Else
                    Return 0
            End Select

            Return MTA
        End Get
    End Property

    <Browsable(False)> Overloads ReadOnly Property intClass() As Short
        Get
            ' Read-only. Only the Tolerance_Class setter changes m_intClass.
            Return m_intClass
        End Get
    End Property

    <Browsable(False)> Overloads Property intClassJIS() As Short
        Get
            ' A zero slot reads as class 5 and is stored back.
            If m_intStream(0) = Nothing Or m_intStream(0) = 0 Then m_intStream(0) = 5
            Return m_intStream(0)
        End Get
        Set(ByVal Value As Short)
            ' No range check, and unlike Tolerance_Class_JIS no lock check. A stored 0 becomes 5
            ' again on the next read.
            m_intStream(0) = Value
        End Set
    End Property

#Region "Root and Fit"


    ''' <summary>
    ''' Chosen by standard, pressure angle and fit. Each read writes the chosen value into
    ''' m_dblFilletCoef unless the class or DIN position is No Class.
    ''' </summary>
    <Browsable(False)> Overloads Property dblFilletCoef() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                ' Under No Class the stored coefficient is returned unchanged. Otherwise the
                ' standard's value is written over it.
                If Tolerance_Class = enumTolerance_Class.No_Class Then Return m_dblFilletCoef
                ' Angle limits allow 0.001 of slack, so a stored 30.0000001 still counts as 30
                ' degrees. Above 45.001 degrees the previous coefficient is kept.
                If dblPressureAngle <= 30.001 Then
                    ' Up to 30 degrees only fillet root side fit gets 0.34. Both flat fits get
                    ' 0.133.
                    Select Case intFit
                        Case RootAndFit.Fillet_Root_Side_Fit
                            m_dblFilletCoef = 0.34
                        Case Else
                            m_dblFilletCoef = 0.133
                    End Select
                ElseIf dblPressureAngle <= 37.501 Then
                    m_dblFilletCoef = 0.34
                ElseIf dblPressureAngle <= 45.001 Then
                    m_dblFilletCoef = 0.34
                End If

            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                If Tolerance_Class = enumTolerance_Class.No_Class Then Return m_dblFilletCoef
                If dblPressureAngle <= 30.001 Then
                    Select Case intFit
                        Case RootAndFit.Fillet_Root_Side_Fit
                            m_dblFilletCoef = 0.4
                        Case Else
                            m_dblFilletCoef = 0.2
                    End Select
                ElseIf dblPressureAngle <= 37.501 Then
                    m_dblFilletCoef = 0.3
                ElseIf dblPressureAngle <= 45.001 Then
                    m_dblFilletCoef = 0.25
                End If
            ElseIf Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' Both DIN standards use 0.16 with a position set. dblFilletRadius multiplies it
                ' by the module for DIN 5480 and ignores it for DIN 5482.
                If Deviation = enmTolerance_Position.No_Class Then Return m_dblFilletCoef
                m_dblFilletCoef = 0.16
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then Return m_dblFilletCoef
                If dblPressureAngle <= 30.001 Then
                    Select Case intFit
                        Case RootAndFit.Fillet_Root_Side_Fit
                            m_dblFilletCoef = 0.4
                        Case Else
                            m_dblFilletCoef = 0.2
                    End Select
                ElseIf dblPressureAngle <= 37.501 Then
                    m_dblFilletCoef = 0.3
                ElseIf dblPressureAngle <= 45.001 Then
                    m_dblFilletCoef = 0.25
                End If
            End If
            Return m_dblFilletCoef
        End Get

        Set(ByVal value As Double)
            ' Stores unconditionally. With a class set and the angle within its limits, the getter
            ' overwrites the value on the next read, so typed values persist only under No Class.
            m_dblFilletCoef = value
        End Set
    End Property

    <Browsable(False)> Property dblFilletRadius() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                ' Example: coefficient 0.133 at pitch 12.7 gives 0.133 / 12.7 = 0.01047.
                ' Coefficient 0.34 gives 0.02677.
                Return dblFilletCoef / dblDiametralPitch * Inch
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                ' Example: coefficient 0.2 at module 2 gives 0.4 mm, which is 0.01575 with Inch 1.
                Return dblFilletCoef * dblModule * Inch / 25.4
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                Return dblFilletCoef * dblModule * Inch / 25.4
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                ' DIN 5482 uses fixed radii by tooth count, so the setter has no DIN 5482 branch.
                Select Case intNumberOfTeeth
                    Case Is <= 21
                        Return (0.15)
                    Case Is <= 29
                        Return (0.25)
                    Case Is <= 44
                        Return (0.35)
                    Case Else
                        Return 0.001
                End Select
            Else : Return dblFilletCoef * dblModule
            End If

        End Get

        Set(ByVal value As Double)
            ' Each branch turns a radius back into the coefficient the getter uses. The setter
            ' does nothing unless the class or position is No Class.
            If Standard = InternationalStandard.DIN_5480 Then
                If Deviation = enmTolerance_Position.No_Class Then
                    dblFilletCoef = value / dblModule
                End If
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                ' Converts the radius to millimetres before dividing: 0.01575 inch at module 2
                ' gives 0.01575 x 25.4 / 2 = 0.2.
                If Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then dblFilletCoef = value * (25.4 / Inch) / dblModule
            Else
                If Tolerance_Class = enumTolerance_Class.No_Class Then
                    If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                        ' Example: 0.01047 at pitch 12.7 with Inch 1 gives 0.133.
                        dblFilletCoef = dblDiametralPitch * (value / Inch)
                    Else
                        ' Covers the ANSI module standard, DIN 5482 and SAE when the ANSI class is
                        ' No Class.
                        dblFilletCoef = value / dblModule
                    End If
                End If
            End If
        End Set
    End Property

#End Region

#Region "Measurement Between Pins"


    ''' <summary>
    ''' Each pin measurement passes the tooth thickness as circular pitch minus the chosen space
    ''' width, together with the automatic or typed pin size.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblMeasurementBetweenPinsActMin() As Double
        Get
            Return Tolerance.GetOverPinMeasurement(dblPressureAngle, intNumberOfTeeth, dblPitchDiameter, _
        dblPinDiameter, dblCirclePitch - dblMinActualSpaceWidth, dblNormalPitch, dblPressureAngle, 0, dblCirclePitch, _
         True, False, 0)
        End Get
    End Property
    <Browsable(False)> ReadOnly Property dblMeasurementBetweenPinsActMax() As Double
        Get
            Return Tolerance.GetOverPinMeasurement(dblPressureAngle, intNumberOfTeeth, dblPitchDiameter, _
        dblPinDiameter, dblCirclePitch - dblMaxActualSpaceWidth, dblNormalPitch, dblPressureAngle, 0, dblCirclePitch, _
         True, False, 0)
        End Get
    End Property
    <Browsable(False)> ReadOnly Property dblMeasurementBetweenPinsEffMax() As Double
        Get
            ' Uses the minimum effective width. Measurement_Between_Pins_Eff_Min shows this value.
            Return Tolerance.GetOverPinMeasurement(dblPressureAngle, intNumberOfTeeth, dblPitchDiameter, _
        dblPinDiameter, dblCirclePitch - dblMinEffectiveSpaceWidth, dblNormalPitch, dblPressureAngle, 0, dblCirclePitch, _
         True, False, 0)
        End Get
    End Property


#End Region

    <Browsable(False)> ReadOnly Property dblSpaceWidth() As Double
        Get
            ' An option value other than the three listed returns 0.
            Select Case Default1.objOptions.Component_Creation_Internal_Space_Width
                Case Options.MMCint.Use_Average_Actual_Space_Width
                    ' Example: 0.12368 and 0.12638 average to 0.12503.
                    dblSpaceWidth = (dblMinActualSpaceWidth + dblMaxActualSpaceWidth) / 2.0#
                Case Options.MMCint.Use_Maximum_Actual_Space_Width
                    dblSpaceWidth = dblMaxActualSpaceWidth
                Case Options.MMCint.Use_Minimum_Actual_Space_Width
                    dblSpaceWidth = dblMinActualSpaceWidth
            End Select
        End Get
    End Property

#Region "Tooth Thickness"


    <Browsable(False)> ReadOnly Property dblToothThickness() As Double
        Get
            ' Used for the chordal measurement: circular pitch minus the smallest actual space
            ' width.
            dblToothThickness = dblCirclePitch - dblMinActualSpaceWidth
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Recomputed per standard on every read while a class or DIN position is set. B92.1's minimum
    ''' reads this property, while SAE's minimum reads the field this getter leaves behind.
    ''' </summary>
    <Browsable(False)> Property dblMaxActualSpaceWidth() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' Example: 0.12368 + 0.0027 = 0.12638 for pitch 12.7, 16 teeth, 30 degrees and
                    ' class 5.
                    m_dblMaxActualSpaceWidth = dblSpaceWidthBasic + dblTotalSplineTolerance
                End If
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' Applies no change when x is 0. A negative coefficient widens the space by 2
                    ' x abs(x) x module x tan(pressure angle).
                    Dim dRel As Double = -2 * dblAddModCoef * dblModule * Math.Tan((dblPressureAngle * (Math.PI / 180)))
                    ' dblTotalSplineTolerance is in millimetres for the module standard, which is
                    ' why that term gets the Inch / 25.4 factor.
                    m_dblMaxActualSpaceWidth = dblSpaceWidthBasic + dblTotalSplineTolerance * Inch / 25.4 + dRel
                End If
            ElseIf Standard = InternationalStandard.DIN_5480 Then
                If Not Deviation = enmTolerance_Position.No_Class Then
                    ' Equals dblDinBasicSpaceWidth plus Aee. With position set, maximum minus
                    ' minimum actual is TE.
                    m_dblMaxActualSpaceWidth = dblModule * Math.PI / 2.0# - 2 * dblAddModCoef * dblModule * Math.Tan((dblPressureAngle * (Math.PI / 180)))

                    Dim VA As Double = Formulas.GetDimensionalTolerance_TE_mm(dblDINReferenceDiameter, dblModule, Tolerance_Grade)
                    ' dblDINAee is Aei plus T, so the maximum sits T plus Aei above the basic
                    ' width. With Aei 0 and T 0.05, that is 0.05.
                    m_dblMaxActualSpaceWidth += dblDINAee
                End If
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                If Not Deviation = enmTolerance_Position.No_Class Then
                    Dim VA As Double = Formulas.GetDimensionalTolerance_TE_mm(dblDINReferenceDiameter, dblModule, Tolerance_Grade)
                    ' DIN 5482 stacks Aee on top of the minimum actual width.
                    m_dblMaxActualSpaceWidth = dblMinActualSpaceWidth + dblDINAee
                End If
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Not Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then
                    Dim dRel As Double = -2 * dblAddModCoef * dblModule * Math.Tan((dblPressureAngle * (Math.PI / 180)))
                    ' JIS converts the tolerance and the modification term together with one Inch
                    ' / 25.4 factor.
                    m_dblMaxActualSpaceWidth = dblSpaceWidthBasic + (dblTotalSplineTolerance + dRel) * (Inch / 25.4)

                End If
            ElseIf Standard = InternationalStandard.SAE Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    Select Case intNumberOfTeeth
                        Case 4
                            ' Fractions of the nominal diameter: 1.5 with 10 teeth gives 0.234.
                            m_dblMaxActualSpaceWidth = dblDiameterNominalSAE * 0.241
                        Case 6
                            ' Example: nominal 1 with 6 teeth gives 0.25.
                            m_dblMaxActualSpaceWidth = dblDiameterNominalSAE * 0.25
                        Case 10
                            m_dblMaxActualSpaceWidth = dblDiameterNominalSAE * 0.156
                        Case 16
                            m_dblMaxActualSpaceWidth = dblDiameterNominalSAE * 0.098
                    End Select
                End If
            End If
            Return m_dblMaxActualSpaceWidth
        End Get
        Set(ByVal Value As Double)
            m_dblMaxActualSpaceWidth = Value
        End Set
    End Property

    ''' <summary>
    ''' Example: Aei 0, T 0.05 and TE 0.03 give Aee = 0.05 and AeiE = 0.02.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblDINAeiE() As Double
        Get
            Return dblDINAee - dblDINTE
        End Get
    End Property

    <Browsable(False)> ReadOnly Property dblDINAee() As Double
        Get
            Return dblDinAei + dblDINT
        End Get
    End Property

    ''' <summary>
    ''' The minimum is derived from the maximum for B92.1 and SAE, and from the basic tooth
    ''' thickness for the module standard and JIS. For both DIN standards it is the DIN basic width
    ''' plus AeiE.
    ''' </summary>
    <Browsable(False)> Property dblMinActualSpaceWidth() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' Reads dblMaxActualSpaceWidth through the property, so the maximum is
                    ' recomputed first and then reduced by the machine allowance.
                    Dim dblMA As Double = GetMachineAllowance(intClass, dblDiametralPitch, intNumberOfTeeth, dblPressureAngle)
                    m_dblMinActualSpaceWidth = dblMaxActualSpaceWidth - dblMA
                End If
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                ' Starts from the basic tooth thickness, which equals the basic space width for
                ' this standard. The effective variation is added after conversion from
                ' millimetres.
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then m_dblMinActualSpaceWidth = dblBasicToothThickness + GetEffectiveVariation(intClass) * Inch / 25.4
            ElseIf Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' DIN: minimum actual = basic + AeiE. This is T - TE above the minimum effective
                ' width (Ke).
                If Not Deviation = enmTolerance_Position.No_Class Then m_dblMinActualSpaceWidth = dblDinBasicSpaceWidth + dblDINAeiE
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Not Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then m_dblMinActualSpaceWidth = dblBasicToothThickness + GetEffectiveVariation(intClassJIS)
            ElseIf Standard = InternationalStandard.SAE Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' Reads the backing field m_dblMaxActualSpaceWidth, not the property. The SAE
                    ' minimum therefore depends on dblMaxActualSpaceWidth having been read (and so
                    ' recomputed) earlier. Example: nominal 1.5 with 10 teeth gives a maximum of
                    ' 0.234 and a minimum of 0.232.
                    If intNumberOfTeeth = 16 Then
                        ' Example: nominal 2 with 16 teeth gives a maximum of 0.196 and a minimum
                        ' of 0.193.
                        m_dblMinActualSpaceWidth = m_dblMaxActualSpaceWidth - 0.003
                    ElseIf dblDiameterNominalSAE >= 2.0# Then
                        m_dblMinActualSpaceWidth = m_dblMaxActualSpaceWidth - 0.003
                    Else
                        m_dblMinActualSpaceWidth = m_dblMaxActualSpaceWidth - 0.002
                    End If
                End If
            End If
            Return m_dblMinActualSpaceWidth
        End Get
        Set(ByVal Value As Double)
            m_dblMinActualSpaceWidth = Value
        End Set
    End Property

    ''' <summary>
    ''' B92.1 builds this width up from the minimum effective width. The module standard and JIS
    ''' take it down from the maximum actual width.
    ''' </summary>
    <Browsable(False)> Property dblMaxEffectiveSpaceWidth() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                ' Example: minimum effective 0.12368 plus machine tolerance 0.00121 gives 0.12489
                ' for pitch 12.7, 16 teeth and class 5.
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then m_dblMaxEffectiveSpaceWidth = dblMinEffectiveSpaceWidth + dblMachineTolerance
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                ' Maximum actual width minus the effective variation converted from millimetres.
                ' Both inputs are recomputed during this read.
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then m_dblMaxEffectiveSpaceWidth = dblMaxActualSpaceWidth - GetEffectiveVariation(intClass) * Inch / 25.4
            ElseIf Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' With a DIN position set, the maximum effective width is 0 and the field is left
                ' unchanged.
                If Not Deviation = enmTolerance_Position.No_Class Then Return 0
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Not Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then m_dblMaxEffectiveSpaceWidth = dblMaxActualSpaceWidth - GetEffectiveVariation(intClassJIS)
            ElseIf Standard = InternationalStandard.SAE Then
                ' SAE has no formula, so the stored field is returned whatever the class.
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                End If
            End If
            Return m_dblMaxEffectiveSpaceWidth
        End Get
        Set(ByVal Value As Double)
            m_dblMaxEffectiveSpaceWidth = Value
        End Set
    End Property

#Region "DIN 5482"

    ''' <summary>
    ''' DIN 5480: m x pi/2 - 2 x m x tan(pressure angle) x x. Module 2, x -0.45 and 30 degrees give
    ''' 3.1416 + 1.0392 = 4.1808.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblDinBasicSpaceWidth() As Double
        Get
            If Standard = InternationalStandard.DIN_5482 Then
                Select Case intNumberOfTeeth
                    Case 8
                        Return 3.09
                    Case 9
                        Return 3.321
                    Case 10
                        Return 2.975
                    Case 12
                        Return 2.282
                    Case 13
                        Return 2.513
                    Case 14
                        Return 3.148
                    Case 15
                        Return 3.098
                    Case 16
                        Return 3.127
                    Case 17
                        Return 2.867
                    Case 18
                        Return 3.53
                    Case 19
                        Return 2.985
                    Case 20
                        Return 3.042
                    Case 21
                        Return 3.1
                    Case 22
                        Return 2.933
                    Case 23
                        Return 3.28
                    Case 24
                        Return 2.933
                    Case 25
                        Return 2.875
                    Case 26
                        Return 3.164
                    Case 27
                        Return 3.741
                    Case 28
                        Return 4.03
                    Case 29
                        Return 2.797
                    Case 30
                        Return 3.317
                    Case 31
                        Return 3.259
                    Case 32
                        Return 3.201
                    Case 33
                        Return 3.144
                    Case 34
                        Return 3.663
                    Case 35
                        Return 4.183
                    Case 36
                        Return 4.125
                    Case 37
                        Return 0.734
                    Case 38
                        Return 1.167
                    Case 39
                        Return 1.6
                    Case 40
                        Return 1.456
                    Case 41
                        Return 1.311
                    Case 42
                        Return 1.744
                    Case 43
                        Return 2.177
                    Case 44
                        Return 2.033
                    Case Else
                        Return 0
                End Select
            End If
            ' For DIN 5480 the modification term reads dblAddModCoef directly. Unlike
            ' dblAddendumModification, it therefore keeps the shift under No_Class.
            Return dblModule * Math.PI / 2.0# - 2 * dblAddModCoef * dblModule * Math.Tan((dblPressureAngle * (Math.PI / 180)))
        End Get
    End Property
    <Browsable(False)> ReadOnly Property dblDINKe() As Double
        Get
            ' Ke is the minimum effective space width for both DIN standards.
            Return dblDinBasicSpaceWidth + dblDinAei
        End Get
    End Property
    <Browsable(False)> ReadOnly Property dblDINKeE() As Double
        Get
            ' Ke + (T - TE) equals the basic width plus AeiE, the same value
            ' dblMinActualSpaceWidth stores for DIN. With Aei 0, T 0.05 and TE 0.03, both give
            ' basic + 0.02.
            Return dblDINKe + (dblDINT - dblDINTE)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The value depends on pitch and pressure angle for B92.1. It is pi / (2 x pitch) for the
    ''' module standard and JIS, Ke for DIN, and 0 for SAE with a class.
    ''' </summary>
    <Browsable(False)> Property dblMinEffectiveSpaceWidth() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    Select Case dblPressureAngle
                        ' All three fits use pi / (2 x pitch) here, so the fit does not change the
                        ' result at 30 degrees.
                        Case Is <= 30.01
                            If intFit = RootAndFit.Flat_Root_Major_Diameter_Fit Then
                                m_dblMinEffectiveSpaceWidth = Math.PI / (2 * dblDiametralPitch) * Inch
                            Else
                                m_dblMinEffectiveSpaceWidth = Math.PI / (2 * dblDiametralPitch) * Inch
                            End If
                        Case Is <= 37.51
                            m_dblMinEffectiveSpaceWidth = (Math.PI / 2 + 0.1) / dblDiametralPitch * Inch
                        Case Else
                            m_dblMinEffectiveSpaceWidth = (Math.PI / 2 + 0.2) / dblDiametralPitch * Inch
                    End Select
                End If
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                ' pi / (2 x pitch) x Inch equals (pi / 2) x module x Inch / 25.4, so this matches
                ' dblSpaceWidthBasic for the module standard.
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then m_dblMinEffectiveSpaceWidth = Math.PI / (2 * dblDiametralPitch) * Inch
            ElseIf Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                If Not Deviation = enmTolerance_Position.No_Class Then m_dblMinEffectiveSpaceWidth = dblDINKe
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Not Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then m_dblMinEffectiveSpaceWidth = Math.PI / (2 * dblDiametralPitch) * Inch
            ElseIf Standard = InternationalStandard.SAE Then
                ' SAE stores 0, and the grid shows n/a for it.
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then m_dblMinEffectiveSpaceWidth = 0
            End If
            Return m_dblMinEffectiveSpaceWidth
        End Get
        Set(ByVal Value As Double)
            m_dblMinEffectiveSpaceWidth = Value
        End Set
    End Property
#End Region

    <Browsable(False)> ReadOnly Property dblMidPlane() As Double
        Get
            ' colRevolveEntities places the part's two sides at plus and minus this value,
            ' centring the blank on the sketch origin.
            dblMidPlane = dblFaceWidth / 2.0#
        End Get
    End Property

    <Browsable(False)> ReadOnly Property dblCenterDistance(ByVal Index As Short) As Double
        Get
            ' Returns 0 for every index.
            dblCenterDistance = 0
        End Get
    End Property

#Region "Pin Calculations"

    ''' <summary>
    ''' Returns the typed size, or a size derived per standard when automatic mode is on or the
    ''' typed size is 0.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblPinDiameter() As Double
        Get
            ' A pin diameter stored as 0 forces the automatic size even when automatic is off.
            If blnUseAutoPin Or m_dblPinDiameter = 0 Then
                ' SAE has no branch, so its automatic pin diameter is the Double default 0.
                If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                    ' Example: 1.728 / 12.7 = 0.13606 for pitch 12.7.
                    dblPinDiameter = 1.728 / dblDiametralPitch * Inch
                ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                    Dim D As Double = 0
                    Select Case dblPressureAngle
                        Case Is <= 30.0001
                            ' The DRI lookups work in millimetres, and each result is converted to
                            ' the current units.
                            D = Formulas.GetDRI_30DegreeModule(dblModule, intNumberOfTeeth) * Inch / 25.4
                        Case Is <= 37.5001
                            D = Formulas.GetDRI_375DegreeModule(dblModule, intNumberOfTeeth) * Inch / 25.4
                        ' Above 45.0001 degrees no case matches, and the automatic pin diameter is
                        ' 0.
                        Case Is <= 45.0001
                            D = Formulas.GetDRI_45DegreeModule(dblModule, intNumberOfTeeth) * Inch / 25.4
                    End Select
                    dblPinDiameter = D
                ElseIf Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                    ' DIN pin sizes are in millimetres, chosen by module and, within some modules,
                    ' by tooth count or reference diameter. A module above 10 gives 0.
                    Select Case dblModule
                        Case Is <= 0.5
                            ' DIN sizes are plain millimetre values with no Inch factor, which
                            ' matches the metric units forced for both DIN standards.
                            dblPinDiameter = 1
                        Case Is <= 0.6
                            dblPinDiameter = 1
                        Case Is <= 0.75
                            Select Case intNumberOfTeeth
                                Case 6, 10, 14, 22, 26
                                    dblPinDiameter = 1.5
                                Case Else
                                    dblPinDiameter = 1.25
                            End Select
                        Case Is <= 0.8
                            Select Case intNumberOfTeeth
                                Case 6, 10
                                    dblPinDiameter = 1.4
                                Case Else
                                    dblPinDiameter = 1.5
                            End Select
                        Case Is <= 1
                            Select Case intNumberOfTeeth
                                Case 11, 13
                                    dblPinDiameter = 2
                                Case 23, 27
                                    dblPinDiameter = 1.5
                                Case Else
                                    dblPinDiameter = 1.75
                            End Select
                        Case Is <= 1.25
                            dblPinDiameter = 2.25
                        Case Is <= 1.5
                            dblPinDiameter = 2.75
                        Case Is <= 1.75
                            ' Compared with whole reference diameters. For DIN 5482 the reference
                            ' diameter is the tabled minimum major diameter.
                            Select Case dblDINReferenceDiameter
                                Case 13, 16, 18, 20, 23, 25, 30, 32, 37, 39, 58
                                    dblPinDiameter = 3
                                Case 110
                                    If intNumberOfTeeth = 60 Then dblPinDiameter = 3.5 Else dblPinDiameter = 3.25
                                Case 120
                                    If intNumberOfTeeth = 66 Then dblPinDiameter = 3.5 Else dblPinDiameter = 3.25
                                Case Else
                                    dblPinDiameter = 3.25
                            End Select
                        Case Is <= 2
                            dblPinDiameter = 3.5
                        Case Is <= 2.5
                            Select Case dblDINReferenceDiameter
                                Case 28
                                    dblPinDiameter = 4.25
                                Case Else
                                    dblPinDiameter = 4.5
                            End Select

                        Case Is <= 3
                            Select Case intNumberOfTeeth
                                Case 6, 7
                                    dblPinDiameter = 5
                                Case Is >= 160
                                    dblPinDiameter = 5.5
                                Case Else
                                    dblPinDiameter = 5.25
                            End Select
                        Case Is <= 4
                            dblPinDiameter = 7
                        Case Is <= 5
                            dblPinDiameter = 9
                        Case Is <= 6
                            Select Case intNumberOfTeeth
                                Case 7
                                    Select Case dblDINReferenceDiameter
                                        Case 50
                                            dblPinDiameter = 10
                                        Case Else
                                            dblPinDiameter = 10.5
                                    End Select
                                Case 8
                                    Select Case dblDINReferenceDiameter
                                        Case 55
                                            dblPinDiameter = 10
                                        Case Else
                                            dblPinDiameter = 10.5
                                    End Select
                                Case Is >= 320
                                    dblPinDiameter = 11
                                Case Else
                                    dblPinDiameter = 10.5

                            End Select
                        Case Is <= 8
                            Select Case dblDINReferenceDiameter
                                Case 65
                                    dblPinDiameter = 13
                                Case Else
                                    dblPinDiameter = 14
                            End Select
                        Case Is <= 10
                            dblPinDiameter = 18
                        Case Else
                            dblPinDiameter = 0
                    End Select

                ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                    Dim D As Double = 0
                    Select Case dblPressureAngle
                        Case Is <= 30.0001
                            D = Formulas.GetDRI_30DegreeJIS(dblModule, intNumberOfTeeth) * Inch / 25.4
                        Case Is <= 37.5001
                            D = Formulas.GetDRI_375DegreeJIS(dblModule, intNumberOfTeeth) * Inch / 25.4
                        Case Is <= 45.0001
                            D = Formulas.GetDRI_45DegreeJIS(dblModule, intNumberOfTeeth) * Inch / 25.4
                        Case Else
                    End Select
                    dblPinDiameter = D
                End If
            Else
                ' With automatic mode off and a non-zero field, the typed size is returned for
                ' every standard.
                Return m_dblPinDiameter
            End If
        End Get
    End Property

#End Region

    <Browsable(False)> ReadOnly Property dblMinorDiameter() As Double
        Get
            ' Used by colRevolveEntities and the SAE tooth sketch, and always means the minimum
            ' minor diameter.
            dblMinorDiameter = dblMinorDiameterMin
        End Get
    End Property

    <Browsable(False)> ReadOnly Property dblAddendumCoef() As Double
        Get
            ' Each branch writes m_dblAddendumCoef. The dblDiametralPitch setter divides by that
            ' field when it computes the stub pitch.
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                m_dblAddendumCoef = 0.5

            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                Select Case dblPressureAngle
                    Case Is <= 30
                        m_dblAddendumCoef = 0.5
                    Case Is <= 37.5
                        m_dblAddendumCoef = 0.45
                    Case Else
                        m_dblAddendumCoef = 0.4
                End Select
            ElseIf Standard = InternationalStandard.DIN_5480 Then
                m_dblAddendumCoef = 0.45
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                m_dblAddendumCoef = 0
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                Select Case dblPressureAngle
                    Case Is <= 30
                        ' Up to 30 degrees, a fit other than the three listed leaves the previous
                        ' coefficient in place.
                        Select Case intFit
                            Case RootAndFit.Fillet_Root_Side_Fit
                                m_dblAddendumCoef = 0.5
                            Case RootAndFit.Flat_Root_Side_Fit
                                m_dblAddendumCoef = 0.5
                            Case RootAndFit.Flat_Root_Major_Diameter_Fit
                                m_dblAddendumCoef = 0.5
                        End Select
                    Case Is <= 37.5
                        m_dblAddendumCoef = 0.45
                    Case Else
                        m_dblAddendumCoef = 0.4
                End Select
            End If
            ' SAE has no branch, so it gets whatever coefficient the last read under another
            ' standard stored.
            Return m_dblAddendumCoef
        End Get
    End Property

    <Browsable(False)> ReadOnly Property myDB() As Double()
        Get
            ' A tooth array shorter than 10 entries clears the shared no-recalculate flag, forcing
            ' a rebuild here and for every later reader.
            If m_dblDB IsNot Nothing Then If m_dblDB.Length < 10 Then Default1.blnDoNotRecalculate = False
            ' While a model is being created the array is always rebuilt. Otherwise the cached
            ' array is returned when recalculation is suppressed or smoothing is active.
            If Not Startup.objDraleLor.blnCreatingModel Then
                If Default1.blnDoNotRecalculate Or Default1.blnMouseDownSmoothing Then Return m_dblDB
            End If
            If Standard = InternationalStandard.SAE Then
                ' Both builders receive this spline and the cached array. The getter returns
                ' whatever m_dblDB holds after the call.
                Formulas.CreateToothArraySAE(Me, m_dblDB)
            Else
                Formulas.CreateToothArray(Me, m_dblDB, False, 0, 0, False)
            End If
            Return m_dblDB
        End Get
    End Property

    <Browsable(False)> Overloads Property intNumberOfTeeth() As Integer
        Get
            If Standard = InternationalStandard.SAE Then
                ' Reading coerces the stored count and writes it back: SAE falls back to 10 teeth,
                ' DIN 5482 to 16.
                If Not m_intNumberofTeeth = 4 And Not m_intNumberofTeeth = 6 And Not m_intNumberofTeeth = 10 And Not m_intNumberofTeeth = 16 Then m_intNumberofTeeth = 10
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                ' Example: a stored 11 reads back as 16, and 16 is written back.
                If m_intNumberofTeeth < 8 Or m_intNumberofTeeth > 44 Or m_intNumberofTeeth = 11 Then m_intNumberofTeeth = 16
            End If
            Return m_intNumberofTeeth
        End Get
        Set(ByVal Value As Integer)
            If Standard = InternationalStandard.DIN_5482 Then
                ' DIN 5482 rejects counts outside 8 to 44 and 11 silently, because the DIN 5482
                ' tables have no entry for them.
                If Value < 8 Or Value > 44 Or Value = 11 Then
                    Exit Property
                Else
                    m_intNumberofTeeth = Value
                End If

            Else
                ' Non-DIN 5482 counts only need to be 1 to 999 here. The getter applies SAE's
                ' four-value rule, so a stored 12 later reads as 10.
                If Value < 1000 And Value > 0 Then m_intNumberofTeeth = Value
            End If
        End Set
    End Property

    <Browsable(False)> ReadOnly Property intTeethToPattern() As Integer
        Get
            ' First_10 caps the pattern at 10 but never exceeds the tooth count.
            Select Case Teeth_To_Pattern
                Case TeethToPattern.First_10
                    If intNumberOfTeeth < 10 Then
                        intTeethToPattern = intNumberOfTeeth
                    Else
                        intTeethToPattern = 10
                    End If
                Case TeethToPattern.All
                    intTeethToPattern = intNumberOfTeeth
                Case TeethToPattern.None
                    intTeethToPattern = 0
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Never stored: every read recomputes it from tooth count and pitch.
    ''' </summary>
    <Browsable(False)> Property dblPitchDiameter() As Double
        Get
            ' Example: 16 / 12.7 = 1.2598 with Inch 1.
            dblPitchDiameter = intNumberOfTeeth / dblDiametralPitch * Inch
        End Get
        Set(ByVal Value As Double)
            ' Solves for the pitch with the tooth count fixed: 16 teeth and 1.2598 give 12.7. The
            ' pitch setter ignores a result of zero or below.
            dblDiametralPitch = intNumberOfTeeth / Value * Inch
        End Set
    End Property

    <Browsable(False)> Overloads Property dblPressureAngle() As Double
        Get
            If Standard = InternationalStandard.DIN_5482 Then
                ' DIN 5482 always uses 30 degrees and stores it.
                m_dblPressureAngle = 30.0#
            End If
            ' Other standards return the stored angle, which Pressure_Angle may have written
            ' outside this setter's range.
            Return m_dblPressureAngle
        End Get
        Set(ByVal Value As Double)
            ' Angles must lie strictly between 12 and 50 degrees. Others are ignored silently.
            If Value > 12 And Value < 50 Then m_dblPressureAngle = Value
        End Set
    End Property

    <Browsable(False)> Property dblBaseDiameter() As Double
        Get
            ' Example: 1.2598 x cos 30 degrees = 1.0910.
            Return dblPitchDiameter * Math.Cos(dblPressureAngle * (Math.PI / 180))
        End Get
        Set(ByVal Value As Double)
            dblPitchDiameter = dblBaseDiameter / Math.Cos(dblPressureAngle * (Math.PI / 180))
        End Set
    End Property

    ''' <summary>
    ''' d is the pitch diameter in mm. At d = 32 this gives 0.45 x 3.1748 + 0.032 = 1.4607. At d =
    ''' 500 the curve gives 4.0717 and the linear branch takes over at 4.1. Other standards return
    ''' 0.
    ''' </summary>
    Protected Function GetTolerancebyPDModule(ByVal d As Double) As Double 'd=Pitch Diameter
        Dim constant As Double
        If Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
            ' Both metric branches use the same formula. At 500 mm it switches from the cube-root
            ' curve to a straight line.
            If d <= 500 Then
                constant = 0.45 * d ^ (1.0# / 3.0#) + 0.001 * d
            Else
                constant = 0.004 * d + 2.1
            End If

        ElseIf Standard = InternationalStandard.JIS_B_1603 Then
            If d <= 500 Then
                constant = 0.45 * d ^ (1.0# / 3.0#) + 0.001 * d
            Else
                constant = 0.004 * d + 2.1
            End If

        End If
        Return constant
    End Function

    ''' <summary>
    ''' The addendum is coefficient over pitch for B92.1 and coefficient times module plus the shift
    ''' for the metric standards. For DIN 5482 it is half the gap between the pitch diameter and the
    ''' tabled minor diameter.
    ''' </summary>
    <Browsable(False)> Property dblAddendum() As Double
        Get
            ' B92.1 recomputes the addendum on every read, with or without a tolerance class, so a
            ' typed addendum does not last past a read under B92.1.
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                ' Example: (0.5 / 12.7) x (1 + x) = 0.03937 when x is 0.
                m_dblAddendum = (dblAddendumCoef / dblDiametralPitch + dblAddendumCoef * dblAddModCoef / dblDiametralPitch) * Inch
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' Example: module 2, coefficient 0.5 and x 0 give 1.0 mm, which is 0.03937
                    ' with Inch 1.
                    m_dblAddendum = dblModule * dblAddendumCoef + 1 * dblAddModCoef * dblModule
                    m_dblAddendum = m_dblAddendum * Inch / 25.4
                End If
            ElseIf Standard = InternationalStandard.DIN_5480 Then
                ' Module 2 with x -0.45 gives 0.9 - 0.9 = 0.
                If Not Deviation = enmTolerance_Position.No_Class Then m_dblAddendum = dblModule * dblAddendumCoef + dblAddendumModification
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                ' DIN 5482 derives the addendum from the tabled minor diameter instead of a
                ' coefficient.
                m_dblAddendum = (dblPitchDiameter - dblMinorDiameterMin) / 2.0#
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Not Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then m_dblAddendum = (dblModule * dblAddendumCoef + 1 * dblAddModCoef * dblModule) * (Inch / 25.4)
            ElseIf Standard = InternationalStandard.SAE Then
                ' With a class set, SAE returns 0 without writing the field. Under No Class the
                ' stored value is returned.
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then Return 0
            End If
            Return m_dblAddendum
        End Get
        Set(ByVal Value As Double)
            m_dblAddendum = Value
        End Set
    End Property

#Region "Chordal Measurement"

    <Browsable(False)> Property dblChordalMeasurement() As Double
        Get
            ' Passes dblToothThickness, while Chordal_Measurement passes the space widths
            ' themselves.
            Return Formulas.GetSpanMeasurements(dblPitchDiameter, dblMajorDiameterMax, dblAddendum, dblBaseDiameter, _
            dblPressureAngle, dblNormalPitch, intNumberOfTeeth, 0, dblToothThickness, _
            dblFaceWidth, intNumberOfTeethtoGageOver, False)
        End Get
        Set(ByVal Value As Double)
            m_dblChordalMeasurement = Value
        End Set
    End Property

    <Browsable(False)> Overloads Property intNumberOfTeethtoGageOver() As Integer
        Get
            ' A stored count of 0 falls back to the automatic count. Setting a count through the
            ' property switches automatic mode off.
            If blnUseAutoChordal Or m_intNumberOfTeethtoGageOver = 0 Then
                If Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                    ' CInt rounds the reference diameter to a whole number before the DIN lookup.
                    ' Both DIN standards use the DIN routine.
                    Return Formulas.GetChordalNumberOfTeethDIN5480(dblModule, CInt(dblDINReferenceDiameter), intNumberOfTeeth)
                Else
                    Return Formulas.GetChordalNumberOfTeeth(dblPressureAngle, intNumberOfTeeth)
                End If
            Else
                Return m_intNumberOfTeethtoGageOver
            End If
        End Get
        Set(ByVal Value As Integer)
            m_intNumberOfTeethtoGageOver = Value
            blnUseAutoChordal = False
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The dedendum is coefficient over pitch for B92.1 and coefficient times module for the metric
    ''' standards. For DIN 5482 it is half the gap between the tabled major diameter and the pitch
    ''' diameter.
    ''' </summary>
    <Browsable(False)> Property dblDedendum() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' Example: 0.675 / 12.7 = 0.05315 for flat root side fit at pitch 12.7 with x
                    ' 0.
                    m_dblDedendum = (dblDedendumCoef / dblDiametralPitch - dblAddendumCoef * dblAddModCoef / dblDiametralPitch) * Inch
                End If
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' Example: module 2, coefficient 0.75 and x 0 give 1.5 mm, which is 0.05906
                    ' with Inch 1.
                    m_dblDedendum = dblDedendumCoef * dblModule - 1 * dblAddModCoef * dblModule
                    m_dblDedendum = m_dblDedendum * Inch / 25.4
                End If
            ElseIf Standard = InternationalStandard.DIN_5480 Then
                ' Module 2, broaching (0.55) and x -0.45 give 1.1 + 0.9 = 2.0.
                If Not Deviation = enmTolerance_Position.No_Class Then m_dblDedendum = dblDedendumCoef * dblModule - dblAddModCoef * dblModule
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                ' Example: 16 teeth give (30 - 28) / 2 = 1 mm, from the tabled 30 and a pitch
                ' diameter of 16 x 1.75.
                m_dblDedendum = (dblMajorDiameterMin - dblPitchDiameter) / 2.0#
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Not Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then m_dblDedendum = (dblDedendumCoef * dblModule - 1 * dblAddModCoef * dblModule) * (Inch / 25.4)
            ElseIf Standard = InternationalStandard.SAE Then
                ' With a class set, SAE returns 0 without writing the field.
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then Return 0
            End If
            Return m_dblDedendum
        End Get
        Set(ByVal Value As Double)
            m_dblDedendum = Value
        End Set
    End Property

    <Browsable(False)> Property dblDedendumCoef() As Double
        Get
            ' rDed starts at 0, so a fit outside the listed cases, and SAE, which has no branch,
            ' give a coefficient of 0.
            Dim rDed As Double
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                Select Case dblPressureAngle
                    Case Is <= 30.01
                        Select Case intFit
                            Case RootAndFit.Fillet_Root_Side_Fit
                                rDed = 0.9
                            Case RootAndFit.Flat_Root_Major_Diameter_Fit
                                rDed = 0.5
                            Case RootAndFit.Flat_Root_Side_Fit
                                rDed = 0.675
                        End Select
                    Case Is <= 37.51
                        rDed = 0.8
                    Case Else
                        rDed = 0.7
                End Select
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                Select Case dblPressureAngle
                    Case Is <= 30.01
                        Select Case intFit
                            Case RootAndFit.Fillet_Root_Side_Fit
                                rDed = 0.9
                            Case RootAndFit.Flat_Root_Side_Fit, RootAndFit.Flat_Root_Major_Diameter_Fit
                                ' The module standard uses 0.75 for both flat fits, where B92.1
                                ' uses 0.675 and 0.5.
                                rDed = 0.75
                        End Select
                    Case Is <= 37.51
                        rDed = 0.7
                    Case Else
                        rDed = 0.6

                End Select
            ElseIf Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' DIN coefficients depend on the cutting method: broaching 0.55, hobbing 0.6,
                ' shaping 0.65.
                Select Case m_strManufacturingMethod
                    Case ManufacturingMethod.Broaching
                        rDed = 0.55
                    Case ManufacturingMethod.Hobbing
                        rDed = 0.6
                    Case ManufacturingMethod.Shaping
                        rDed = 0.65
                End Select
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                rDed = 0

            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                Select Case dblPressureAngle
                    Case Is <= 30
                        Select Case intFit
                            Case RootAndFit.Fillet_Root_Side_Fit
                                rDed = 0.9
                            Case RootAndFit.Flat_Root_Side_Fit
                                rDed = 0.75
                            Case RootAndFit.Flat_Root_Major_Diameter_Fit
                                rDed = 0.75
                        End Select
                    Case Is <= 37.501
                        rDed = 0.7
                    Case Else
                        rDed = 0.6
                End Select
            End If
            ' Keeps a copy of the computed coefficient in the stream slot. The getter never reads
            ' it back.
            m_dblStream(1) = rDed
            Return rDed
        End Get
        Set(ByVal Value As Double)
            m_dblStream(1) = Value
        End Set
    End Property

    <Browsable(False)> ReadOnly Property dblClearanceCoef() As Double
        Get
            ' Example: B92.1 flat root side fit gives 0.675 - 0.5 = 0.175.
            Return dblDedendumCoef - dblAddendumCoef
        End Get
    End Property

    <Browsable(False)> Overrides ReadOnly Property dblFormDiameter() As Double
        Get

            ' SAE has no branch, so this getter returns 0 for it.
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                Select Case dblPressureAngle
                    Case Is <= 30.01
                        Select Case intFit
                            Case RootAndFit.Fillet_Root_Side_Fit
                                ' Example: 17 / 12.7 + 2 x 0.002 = 1.34258 for 16 teeth at pitch
                                ' 12.7.
                                dblFormDiameter = (intNumberOfTeeth + 1) / dblDiametralPitch + dblFormClearance / Inch * 2
                            Case RootAndFit.Flat_Root_Side_Fit
                                dblFormDiameter = (intNumberOfTeeth + 1) / dblDiametralPitch + dblFormClearance / Inch * 2
                            Case RootAndFit.Flat_Root_Major_Diameter_Fit
                                ' Example: (16 + 0.8) / 12.7 - 0.004 + 2 x 0.002 = 1.32283.
                                dblFormDiameter = (intNumberOfTeeth + 0.8) / dblDiametralPitch - 0.004 + dblFormClearance / Inch * 2
                        End Select
                    Case Is <= 37.51
                        dblFormDiameter = (intNumberOfTeeth + 1) / dblDiametralPitch + dblFormClearance / Inch * 2
                    Case Else
                        dblFormDiameter = (intNumberOfTeeth + 1) / dblDiametralPitch + dblFormClearance / Inch * 2
                End Select

                ' Only for exactly 30, 37.5 or 45 degrees. Adding just under half a unit before
                ' rounding to four places rounds up: 1.34258 becomes 1.3431.
                If dblPressureAngle = 30.0# Or dblPressureAngle = 37.5 Or dblPressureAngle = 45.0# Then
                    If dblDiametralPitch > 48 Then
                        ' Pitches above 48 use a nudge a tenth as large, still rounding to four
                        ' places.
                        dblFormDiameter += 0.0000499
                        dblFormDiameter = Math.Round(dblFormDiameter, 4)
                    Else
                        dblFormDiameter += (0.000499)
                        dblFormDiameter = Math.Round(dblFormDiameter, 4)
                    End If

                    If Units = ciUnits.Metric Then
                        ' Metric adds 0.00499 and then rounds to two places, rounding up to the
                        ' next hundredth.
                        dblFormDiameter = (dblFormDiameter * Inch) + 0.00499

                        ' Example: 1.3431 x 25.4 = 34.11474. Adding 0.00499 gives 34.11973, which
                        ' rounds to 34.12.
                        dblFormDiameter = Math.Round(dblFormDiameter, 2)
                    Else
                        dblFormDiameter *= Inch
                    End If

                Else
                    ' Any other angle is scaled without the rounding step.
                    dblFormDiameter *= Inch
                End If

            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                Select Case dblPressureAngle
                    Case Is <= 30
                        ' Example: module 2, 16 teeth and form clearance 0.2 give 34 + 0.4 = 34.4
                        ' mm, which is 1.35433 with Inch 1.
                        dblFormDiameter = dblModule * (intNumberOfTeeth + 1) + 2 * dblFormClearance
                    Case Is <= 37.5
                        dblFormDiameter = dblModule * (intNumberOfTeeth + 0.9) + 2 * dblFormClearance
                    Case Else
                        dblFormDiameter = dblModule * (intNumberOfTeeth + 0.8) + 2 * dblFormClearance
                End Select

                dblFormDiameter = dblFormDiameter * Inch / 25.4

            ElseIf Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' Module 2, 16 teeth and an addendum shift of -0.9 give 32 + 1.8 + 1.8 = 35.6.
                ' Adding twice the cFmin of 0.035 for a 36 mm reference diameter gives 35.67.
                Dim OuterDiameter As Double = dblModule * intNumberOfTeeth - 2 * dblAddendumModification + 0.9 * dblModule
                dblFormDiameter = OuterDiameter + 2 * (dblDIN_cFmin)

            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                Select Case dblPressureAngle
                    Case Is <= 30.01
                        dblFormDiameter = dblModule * (intNumberOfTeeth + 1) + 2 * dblFormClearance

                    Case Is <= 37.51
                        dblFormDiameter = dblModule * (intNumberOfTeeth + 0.9) + 2 * dblFormClearance

                    Case Else
                        dblFormDiameter = dblModule * (intNumberOfTeeth + 0.8) + 2 * dblFormClearance

                End Select
                dblFormDiameter = dblFormDiameter * Inch / 25.4

            End If

        End Get
    End Property

    <Browsable(False)> Protected ReadOnly Property dblDIN_cFmin() As Double
        Get
            ' Minimum form clearance by module band and reference diameter. Ranges with no value
            ' in the bands return 0.
            Select Case dblModule
                Case Is <= 1.5
                    Select Case dblDINReferenceDiameter
                        Case Is <= 12
                            dblDIN_cFmin = 0.025
                        Case Is <= 25
                            dblDIN_cFmin = 0.028
                        Case Is <= 50
                            dblDIN_cFmin = 0.03
                        Case Is <= 100
                            dblDIN_cFmin = 0.035
                        Case Is <= 200
                            dblDIN_cFmin = 0.04
                        Case Is <= 400
                            dblDIN_cFmin = 0
                        Case Else
                            dblDIN_cFmin = 0
                    End Select
                Case Is <= 4
                    Select Case dblDINReferenceDiameter
                        Case Is <= 12
                            dblDIN_cFmin = 0
                        Case Is <= 25
                            dblDIN_cFmin = 0.03
                        Case Is <= 50
                            dblDIN_cFmin = 0.035
                        Case Is <= 100
                            dblDIN_cFmin = 0.04
                        Case Is <= 200
                            dblDIN_cFmin = 0.045
                        Case Is <= 400
                            dblDIN_cFmin = 0.05
                        Case Else
                            dblDIN_cFmin = 0
                    End Select
                Case Else
                    Select Case dblDINReferenceDiameter
                        Case Is <= 12
                            dblDIN_cFmin = 0
                        Case Is <= 25
                            dblDIN_cFmin = 0
                        Case Is <= 50
                            dblDIN_cFmin = 0.04
                        Case Is <= 100
                            dblDIN_cFmin = 0.045
                        Case Is <= 200
                            dblDIN_cFmin = 0.05
                        Case Is <= 400
                            dblDIN_cFmin = 0.055
                        Case Else
                            dblDIN_cFmin = 0.065
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' For every standard except SAE, dblMinorDiameterMax adds a tolerance to this value. SAE works
    ''' the other way and derives this value from the maximum.
    ''' </summary>
    <Browsable(False)> Property dblMinorDiameterMin() As Double
        Get
            Dim a As Double
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' Example of the plain case: 16 teeth at pitch 12.7 and 30 degrees give 15 /
                    ' 12.7 = 1.1811, with no shift.
                    Select Case dblPressureAngle
                        Case Is <= 30.01
                            ' When CheckForModifiedDiDFE is true, the minor diameter comes from
                            ' the square-root formula plus form clearance instead of the plain
                            ' tooth-count formula.
                            If CheckForModifiedDiDFE(dblPressureAngle, dblDiametralPitch, intNumberOfTeeth) Then
                                If intFit = RootAndFit.Flat_Root_Side_Fit Or intFit = RootAndFit.Flat_Root_Major_Diameter_Fit Then
                                    ' Flat fits subtract 0.016 x pitch + 4.5 inside the square
                                    ' root, while fillet root uses the constant 5.359.
                                    a = Math.Sqrt(3 * (intNumberOfTeeth) ^ 2 + (intNumberOfTeeth - (0.016 * dblDiametralPitch) - 4.5) ^ 2) / (2 * dblDiametralPitch)
                                Else
                                    a = Math.Sqrt(3 * (intNumberOfTeeth) ^ 2 + (intNumberOfTeeth - 5.359) ^ 2) / (2 * dblDiametralPitch)
                                End If
                                ' Adds 0.000499 inch before scaling. The 37.5-degree modified case
                                ' below has no such term.
                                m_dblMinorDiameterMin = (a + dblFormClearance / Inch * 2 + 0.000499) * Inch - dblAddendumModification * 2
                            Else : m_dblMinorDiameterMin = (intNumberOfTeeth - 1.0#) / dblDiametralPitch * Inch - dblAddendumModification * 2
                            End If

                        Case Is <= 37.51
                            If CheckForModifiedDiDFE(dblPressureAngle, dblDiametralPitch, intNumberOfTeeth) Then
                                a = Math.Sqrt(3 * (intNumberOfTeeth) ^ 2 + (intNumberOfTeeth - (0.016 * dblDiametralPitch) - 4.5) ^ 2) / (2 * dblDiametralPitch)
                                m_dblMinorDiameterMin = (a + dblFormClearance / Inch * 2) * Inch - dblAddendumModification * 2
                            Else : m_dblMinorDiameterMin = (intNumberOfTeeth - 0.8) / dblDiametralPitch * Inch - dblAddendumModification * 2
                            End If

                        Case Else
                            ' Above 37.51 degrees there is no modified form, only (N - 0.6) /
                            ' pitch.
                            m_dblMinorDiameterMin = (intNumberOfTeeth - 0.6) / dblDiametralPitch * Inch - dblAddendumModification * 2

                    End Select
                End If

            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' E combines half the base diameter with a term built from the pitch radius,
                    ' the pressure angle and dblHs. The 0 / tan term adds nothing.
                    Dim E As Double = Math.Sqrt(((0.5 * dblBaseDiameter) ^ 2) + ((0.5 * dblPitchDiameter * Math.Sin(dblPressureAngle * (Math.PI / 180)) - (dblHs + (0 / Math.Tan(dblPressureAngle * (Math.PI / 180)))) / Math.Sin(dblPressureAngle * (Math.PI / 180))) ^ 2))
                    ' Doubled to turn a radius into a diameter, then form clearance is added on
                    ' both sides.
                    E = 2 * E
                    m_dblMinorDiameterMin = E + 2 * (dblFormClearance * Inch / 25.4) - dblAddendumModification * 2
                End If

            ElseIf Standard = InternationalStandard.DIN_5480 Then
                If Not Deviation = enmTolerance_Position.No_Class Then
                    ' Module 2, 16 teeth and x -0.45 give 32 + 1.8 - 1.8 = 32.
                    m_dblMinorDiameterMin = dblModule * intNumberOfTeeth - 2 * dblAddModCoef * dblModule - 0.9 * dblModule
                End If

            ElseIf Standard = InternationalStandard.DIN_5482 Then
                ' Fixed DIN 5482 minor diameters by tooth count. They are returned directly and
                ' not stored.
                Select Case intNumberOfTeeth
                    Case 8
                        Return 12
                    Case 9
                        Return 14
                    Case 10
                        Return 15
                    Case 12
                        Return 17
                    Case 13
                        Return 19
                    Case 14
                        Return 22
                    Case 15
                        Return 25
                    Case 16
                        Return 27
                    Case 17
                        Return 28
                    Case 18
                        Return 31
                    Case 19
                        Return 34
                    Case 20
                        Return 36
                    Case 21
                        Return 38
                    Case 22
                        Return 41
                    Case 23
                        Return 44
                    Case 24
                        Return 45
                    Case 25
                        Return 47
                    Case 26
                        Return 50
                    Case 27
                        Return 53
                    Case 28
                        Return 55
                    Case 29
                        Return 57
                    Case 30
                        Return 60
                    Case 31
                        Return 62
                    Case 32
                        Return 64
                    Case 33
                        Return 66
                    Case 34
                        Return 69
                    Case 35
                        Return 72
                    Case 36
                        Return 74
                    Case 37
                        Return 76
                    Case 38
                        Return 79
                    Case 39
                        Return 82
                    Case 40
                        Return 84
                    Case 41
                        Return 86
                    Case 42
                        Return 89
                    Case 43
                        Return 92
                    Case 44
                        Return 94

                    Case Else
                        Return 0
                End Select

            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Not Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then
                    Dim E As Double = Math.Sqrt(((0.5 * dblBaseDiameter) ^ 2) + ((0.5 * dblPitchDiameter * Math.Sin(dblPressureAngle * (Math.PI / 180)) - (dblHs + (0 / Math.Tan(dblPressureAngle * (Math.PI / 180)))) / Math.Sin(dblPressureAngle * (Math.PI / 180))) ^ 2))
                    E = 2 * E
                    ' JIS converts the form clearance and the shift from millimetres.
                    ' dblAddendumModification returns 0 for JIS.
                    m_dblMinorDiameterMin = E + (2 * dblFormClearance - dblAddendumModification * 2) * (Inch / 25.4)
                End If
            ElseIf Standard = InternationalStandard.SAE Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' SAE sets the minimum 0.001 to 0.003 below the maximum, by tooth count and
                    ' major diameter.
                    Select Case intNumberOfTeeth
                        Case 16
                            Return dblMinorDiameterMax - 0.003
                        Case Else
                            ' Example: 10 teeth with a 1.5 nominal diameter give a maximum minor
                            ' diameter of 1.29 and a minimum of 1.289.
                            Select Case dblMajorDiameterMax
                                Case Is < 2
                                    Return dblMinorDiameterMax - 0.001
                                Case Is <= 3
                                    Return dblMinorDiameterMax - 0.002
                                Case Else
                                    Return dblMinorDiameterMax - 0.003
                            End Select
                    End Select

                End If
            End If
            Return m_dblMinorDiameterMin
        End Get
        Set(ByVal Value As Double)
            m_dblMinorDiameterMin = Value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblDINAdf2() As Double
        Get
            ' Example: module 2 and Aee 0.05 give 0.4 + 0.0865 = 0.4865.
            Return 0.2 * dblModule + 1.73 * dblDINAee
        End Get
    End Property

    <Browsable(False)> ReadOnly Property LengthUnitsMicron() As String
        Get
            ' Reads Units, which is forced to metric for DIN and to inches for SAE.
            If Me.Units = ciUnits.Metric Then
                Return "um"
            Else
                Return "mil"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The maximum is this spline's minimum plus a tolerance chosen by standard. SAE instead uses
    ''' fractions of the maximum major diameter.
    ''' </summary>
    <Browsable(False)> Property dblMinorDiameterMax() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' Reads the minimum through the property, so the minimum is recomputed before
                    ' the tolerance is added.
                    Dim MInTolerance As Double = GetInternalMinorDiaTolerance(dblDiametralPitch, dblPitchDiameter)
                    m_dblMinorDiameterMax = dblMinorDiameterMin + MInTolerance
                End If
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' Example: module 2 gives 0.2 x 2^0.667 - 0.01 x 2^-0.5 = 0.3105 mm before
                    ' conversion.
                    Dim MInTolerance As Double = (0.2 * dblModule ^ (0.667) - 0.01 * dblModule ^ (-0.5)) * Inch / 25.4
                    m_dblMinorDiameterMax = dblMinorDiameterMin + MInTolerance
                End If
            ElseIf Standard = InternationalStandard.DIN_5480 Then
                If Not Deviation = enmTolerance_Position.No_Class Then
                    ' A major diameter fit uses the H7 bore tolerance, other fits H11. Both are in
                    ' micrometres and scaled by 0.001 here.
                    If Root_and_Fit = RootAndFit.Flat_Root_Major_Diameter_Fit Then
                        ' ISOBoreTolerance receives the minimum minor diameter as the nominal
                        ' size.
                        Dim x As Double = Formulas.ISOBoreTolerance(dblMinorDiameterMin, "H7")
                        m_dblMinorDiameterMax = dblMinorDiameterMin + x * 0.001
                    Else
                        Dim x As Double = Formulas.ISOBoreTolerance(dblMinorDiameterMin, "H11")
                        m_dblMinorDiameterMax = dblMinorDiameterMin + x * 0.001
                    End If
                End If
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                ' DIN 5482 keys its H11 tolerance on the tabled minimum major diameter, not on the
                ' minor diameter.
                m_dblMinorDiameterMax = dblMinorDiameterMin + Tolerance.dblDIN5482Tol_H11(dblMajorDiameterMin)
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Not Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then
                    m_dblMinorDiameterMax = dblMinorDiameterMin + (0.2 * dblModule ^ (0.667) - 0.01 * dblModule ^ (-0.5)) * (Inch / 25.4)
                End If
            ElseIf Standard = InternationalStandard.SAE Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' Fractions of the major diameter by fit. Example: 10 teeth sliding without
                    ' load and a 1.5 nominal diameter give 1.29.
                    Select Case intNumberOfTeeth
                        Case 4
                            Select Case Root_and_Fit
                                ' Example: 4 teeth with a permanent fit and a nominal diameter of
                                ' 1 give 0.85.
                                Case RootAndFit.SAE_Permanent
                                    Return dblMajorDiameterMax * 0.85
                                Case RootAndFit.SAE_To_Slide_No_Load
                                    Return dblMajorDiameterMax * 0.75
                                Case Else
                                    Return dblMajorDiameterMax
                            End Select
                        Case 6
                            Select Case Root_and_Fit
                                Case RootAndFit.SAE_Permanent
                                    Return dblMajorDiameterMax * 0.9
                                Case RootAndFit.SAE_To_Slide_No_Load
                                    Return dblMajorDiameterMax * 0.85
                                Case RootAndFit.SAE_To_Slide_Under_Load
                                    Return dblMajorDiameterMax * 0.8
                                Case Else
                                    Return dblMajorDiameterMax
                            End Select
                        Case 10
                            Select Case Root_and_Fit
                                Case RootAndFit.SAE_Permanent
                                    Return dblMajorDiameterMax * 0.91
                                Case RootAndFit.SAE_To_Slide_No_Load
                                    Return dblMajorDiameterMax * 0.86
                                Case RootAndFit.SAE_To_Slide_Under_Load
                                    Return dblMajorDiameterMax * 0.81
                                Case Else
                                    Return dblMajorDiameterMax
                            End Select
                        Case 16
                            Select Case Root_and_Fit
                                Case RootAndFit.SAE_Permanent
                                    Return dblMajorDiameterMax * 0.91
                                Case RootAndFit.SAE_To_Slide_No_Load
                                    Return dblMajorDiameterMax * 0.86
                                Case RootAndFit.SAE_To_Slide_Under_Load
                                    Return dblMajorDiameterMax * 0.81
                                Case Else
                                    Return dblMajorDiameterMax
                            End Select
                    End Select
                End If
            End If
            Return m_dblMinorDiameterMax
        End Get
        Set(ByVal Value As Double)
            m_dblMinorDiameterMax = Value
            ' Setting the maximum minor diameter also resets the addendum: pitch diameter 1.2598
            ' and 1.18 give 0.0399.
            dblAddendum = (dblPitchDiameter - m_dblMinorDiameterMax) / 2.0#
        End Set
    End Property

    ''' <summary>
    ''' Picks the minor diameter tolerance table by pressure angle and fit. Up to 30 degrees, a fit
    ''' other than the three listed gives 0.
    ''' </summary>
    Protected Function GetInternalMinorDiaTolerance(ByVal Pitch As Double, ByVal PitchDia As Double) As Double
        Dim IMDTolerance As Double

        ' Selects on the spline's own pressure angle and fit, not on the arguments. Pitch is
        ' passed on to each table.
        Select Case dblPressureAngle
            Case Is <= 30
                Select Case intFit
                    Case RootAndFit.Fillet_Root_Side_Fit
                        IMDTolerance = GetFilletRSFitTol(Pitch)
                    Case RootAndFit.Flat_Root_Side_Fit
                        IMDTolerance = GetInternalFlatRSFitMinorDiaTol(Pitch)
                    Case RootAndFit.Flat_Root_Major_Diameter_Fit
                        IMDTolerance = GetInternalMajorDiaFitMinorDiaTol(Pitch)
                End Select
            Case Is <= 37.5
                IMDTolerance = GetFilletRSFitTol(Pitch)
            Case Else
                IMDTolerance = GetFilletRSFitTol45Degree(Pitch)
        End Select
        Return IMDTolerance
    End Function

    ''' <summary>
    ''' ANSI and JIS use a tooth-count formula and DIN 5480 uses pitch diameter plus twice the
    ''' dedendum. DIN 5482 reads a table, and SAE uses the maximum minus a step.
    ''' </summary>
    <Browsable(False)> Property dblMajorDiameterMin() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    Select Case dblPressureAngle
                        Case Is <= 30.01
                            Select Case intFit
                                Case RootAndFit.Fillet_Root_Side_Fit
                                    ' Example: 17.8 / 12.7 = 1.40157 for fillet root side fit, and
                                    ' 17.35 / 12.7 = 1.36614 for flat root side fit.
                                    m_dblMajorDiameterMin = (intNumberOfTeeth + 1.8) / dblDiametralPitch * Inch
                                Case RootAndFit.Flat_Root_Side_Fit
                                    m_dblMajorDiameterMin = (intNumberOfTeeth + 1.35) / dblDiametralPitch * Inch
                                Case RootAndFit.Flat_Root_Major_Diameter_Fit
                                    ' Example: 17 / 12.7 = 1.33858 for major diameter fit.
                                    m_dblMajorDiameterMin = (intNumberOfTeeth + 1.0#) / dblDiametralPitch * Inch
                            End Select
                        Case Is <= 37.51
                            m_dblMajorDiameterMin = (intNumberOfTeeth + 1.6) / dblDiametralPitch * Inch
                        Case Else
                            m_dblMajorDiameterMin = (intNumberOfTeeth + 1.4) / dblDiametralPitch * Inch
                    End Select
                End If
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    Dim adj As Double
                    Select Case dblPressureAngle
                        Case Is <= 30.01
                            Select Case intFit
                                Case RootAndFit.Fillet_Root_Side_Fit
                                    m_dblMajorDiameterMin = (intNumberOfTeeth + 1.8) / dblDiametralPitch * Inch
                                Case RootAndFit.Flat_Root_Side_Fit
                                    ' The module standard uses 1.5 for both flat fits, where B92.1
                                    ' uses 1.35 and 1.0.
                                    m_dblMajorDiameterMin = (intNumberOfTeeth + 1.5) / dblDiametralPitch * Inch
                                Case RootAndFit.Flat_Root_Major_Diameter_Fit
                                    m_dblMajorDiameterMin = (intNumberOfTeeth + 1.5) / dblDiametralPitch * Inch
                            End Select
                        Case Is <= 37.51
                            m_dblMajorDiameterMin = (intNumberOfTeeth + 1.4) / dblDiametralPitch * Inch
                        Case Is <= 45.01
                            m_dblMajorDiameterMin = (intNumberOfTeeth + 1.2) / dblDiametralPitch * Inch
                        ' Above 45.01 degrees the offset is interpolated from its 30-degree value:
                        ' 50 degrees with fillet root gives 1.8 - 20/15 x 0.4 = 1.2667.
                        Case Else
                            Select Case intFit
                                Case RootAndFit.Fillet_Root_Side_Fit
                                    adj = 1.8 - (dblPressureAngle - 30) / 15 * 0.4
                                Case RootAndFit.Flat_Root_Side_Fit
                                    adj = 1.35 - (dblPressureAngle - 30) / 15 * 0.175
                                Case RootAndFit.Flat_Root_Major_Diameter_Fit
                                    ' Major diameter fit stays at 1 whatever the angle. A fit
                                    ' outside the three leaves adj at 0.
                                    adj = 1
                            End Select
                            m_dblMajorDiameterMin = (intNumberOfTeeth + adj) / dblDiametralPitch * Inch
                    End Select
                End If
            ElseIf Standard = InternationalStandard.DIN_5480 Then
                ' DIN 5480 major minimum is pitch diameter + 2 x dedendum: 32 + 4 = 36 for module
                ' 2 with broaching.
                If Not Deviation = enmTolerance_Position.No_Class Then m_dblMajorDiameterMin = dblPitchDiameter + 2 * dblDedendum

            ElseIf Standard = InternationalStandard.DIN_5482 Then
                ' Every case returns here, so the field keeps its stored value for DIN 5482 and
                ' the No Class checks at the end are not reached.
                Select Case intNumberOfTeeth
                    Case 8
                        Return 15
                    Case 9
                        Return 17
                    Case 10
                        Return 18
                    Case 12
                        Return 20
                    Case 13
                        Return 22
                    Case 14
                        Return 25
                    Case 15
                        Return 28
                    Case 16
                        Return 30
                    Case 17
                        Return 32
                    Case 18
                        Return 35
                    Case 19
                        Return 38
                    Case 20
                        Return 40
                    Case 21
                        Return 42
                    Case 22
                        Return 45
                    Case 23
                        Return 48
                    Case 24
                        Return 50
                    Case 25
                        Return 52
                    Case 26
                        Return 55
                    Case 27
                        Return 58
                    Case 28
                        Return 60
                    Case 29
                        Return 62
                    Case 30
                        Return 65
                    Case 31
                        Return 68
                    Case 32
                        Return 70
                    Case 33
                        Return 72
                    Case 34
                        Return 75
                    Case 35
                        Return 78
                    Case 36
                        Return 80
                    Case 37
                        Return 82
                    Case 38
                        Return 85
                    Case 39
                        Return 88
                    Case 40
                        Return 90
                    Case 41
                        Return 92
                    Case 42
                        Return 95
                    Case 43
                        Return 98
                    Case 44
                        Return 100
                    Case Else
                        Return 0
                End Select

            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Not Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then
                    Dim adj As Double
                    Select Case dblPressureAngle
                        Case Is <= 30.01
                            Select Case intFit
                                Case RootAndFit.Fillet_Root_Side_Fit
                                    ' dblAddendumModification returns 0 under JIS, so the
                                    ' subtraction leaves these values unchanged.
                                    m_dblMajorDiameterMin = (intNumberOfTeeth + 1.8) / dblDiametralPitch * Inch - dblAddendumModification * 2
                                Case RootAndFit.Flat_Root_Side_Fit
                                    m_dblMajorDiameterMin = (intNumberOfTeeth + 1.5) / dblDiametralPitch * Inch - dblAddendumModification * 2
                                Case RootAndFit.Flat_Root_Major_Diameter_Fit
                                    m_dblMajorDiameterMin = (intNumberOfTeeth + 1.5) / dblDiametralPitch * Inch - dblAddendumModification * 2
                            End Select
                        Case Is <= 37.51
                            m_dblMajorDiameterMin = (intNumberOfTeeth + 1.4) / dblDiametralPitch * Inch - dblAddendumModification * 2
                        Case Is <= 45.01
                            m_dblMajorDiameterMin = (intNumberOfTeeth + 1.2) / dblDiametralPitch * Inch - dblAddendumModification * 2
                        Case Else
                            Select Case intFit
                                Case RootAndFit.Fillet_Root_Side_Fit
                                    adj = 1.8 - (dblPressureAngle - 30) / 15 * 0.4
                                Case RootAndFit.Flat_Root_Side_Fit
                                    adj = 1.35 - (dblPressureAngle - 30) / 15 * 0.175
                                Case RootAndFit.Flat_Root_Major_Diameter_Fit
                                    adj = 1
                            End Select
                            m_dblMajorDiameterMin = (intNumberOfTeeth + adj) / dblDiametralPitch * Inch - dblAddendumModification * 2
                    End Select
                End If
            ElseIf Standard = InternationalStandard.SAE Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    Select Case intNumberOfTeeth
                        Case 16
                            ' Example: 16 teeth with a nominal diameter of 2 give 1.997.
                            Return dblMajorDiameterMax - 0.003
                        Case Else
                            Select Case dblMajorDiameterMax
                                Case Is < 2
                                    Return dblMajorDiameterMax - 0.001
                                Case Is <= 3
                                    Return dblMajorDiameterMax - 0.002
                                Case Else
                                    Return dblMajorDiameterMax - 0.003
                            End Select
                    End Select
                End If
            End If
            If Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                If Deviation = enmTolerance_Position.No_Class Then Return m_dblMajorDiameterMin
            ElseIf Standard = InternationalStandard.SAE Then
            Else
                If Tolerance_Class = enumTolerance_Class.No_Class Then Return m_dblMajorDiameterMin
            End If
            Return m_dblMajorDiameterMin
        End Get
        Set(ByVal Value As Double)
            m_dblMajorDiameterMin = Value
        End Set

    End Property

    <Browsable(False)> Public ReadOnly Property dblAdf2() As Double
        Get
            ' Uses the grade 9 dimensional tolerance at the minimum major diameter. The constant
            ' da adds nothing.
            Dim I As Double = Formulas.GetDimensionalTolerance_T_mm(dblMajorDiameterMin, dblModule, 9)
            Dim da As Double = 0
            Dim dam2 As Double = da + I
            Return (0.2 * dblModule + 1.73 * dam2)
        End Get
    End Property

    ''' <summary>
    ''' The module standard, JIS and DIN 5482 add a span to the minimum. B92.1 and DIN 5480 build
    ''' the maximum from the tooth count or pitch diameter directly, and SAE uses the nominal
    ''' diameter.
    ''' </summary>
    <Browsable(False)> Property dblMajorDiameterMax() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' Ec always uses class 5 allowances, whatever class is selected.
                    Dim Ec As Double = GetMachineAndVariationAllowance(enumTolerance_Class.Class_5, dblDiametralPitch, intNumberOfTeeth, dblPressureAngle)
                    ' Matches only exactly 30, 37.5 or 45 degrees. Any other angle keeps the
                    ' previous stored maximum.
                    Select Case dblPressureAngle
                        Case 30
                            Select Case intFit
                                Case RootAndFit.Fillet_Root_Side_Fit
                                    ' Example: 17.9 / 12.7 + 0.00935 = 1.4188 for 16 teeth, with
                                    ' Ec = 2 x 0.0027 / tan 30 degrees.
                                    m_dblMajorDiameterMax = (intNumberOfTeeth + 1.9) / dblDiametralPitch * Inch + Ec
                                Case RootAndFit.Flat_Root_Side_Fit
                                    ' Flat root side fit adds a fixed 0.004 inch instead of Ec:
                                    ' 17.35 / 12.7 + 0.004 = 1.37014.
                                    m_dblMajorDiameterMax = (intNumberOfTeeth + 1.35) / dblDiametralPitch * Inch + 0.004 * Inch
                                Case RootAndFit.Flat_Root_Major_Diameter_Fit
                                    ' Example: pitch diameter 1.2598 gives (10 + 3.78) / 10000 =
                                    ' 0.00138 inch, then 17 / 12.7 + 0.00138 = 1.33996.
                                    Dim adj1 As Double = 10 + 3 * dblPitchDiameter / Inch
                                    adj1 = adj1 / 10000 * Inch
                                    m_dblMajorDiameterMax = (intNumberOfTeeth + 1) / dblDiametralPitch * Inch + adj1
                            End Select
                        Case 37.5
                            m_dblMajorDiameterMax = (intNumberOfTeeth + 1.7) / dblDiametralPitch * Inch + Ec
                        Case 45
                            m_dblMajorDiameterMax = (intNumberOfTeeth + 1.5) / dblDiametralPitch * Inch + Ec
                    End Select
                End If
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then
                    ' The span always comes from the class 7 total tolerance, whatever class is
                    ' selected.
                    Dim Sum1 As Double = dblTotalToleranceModule(enumTolerance_Class.Class_7) * 0.001

                    ' The span is the class 7 tolerance divided by tan of the pressure angle,
                    ' converted from millimetres.
                    m_dblMajorDiameterMax = dblMajorDiameterMin + (Sum1 / Math.Tan(dblPressureAngle * (Math.PI / 180))) * Inch / 25.4
                End If

            ElseIf Standard = InternationalStandard.DIN_5480 Then
                If Not Deviation = enmTolerance_Position.No_Class Then
                    ' The GO gauge deviation uses position 7 (H) and the tolerance uses grade 9,
                    ' whatever Deviation and Tolerance_Grade hold.
                    Dim ChamferTK As Double = Formulas.GetGOGaugeDeviations_mm(dblDINReferenceDiameter, dblModule, 7)
                    Dim VA As Double = Formulas.GetDimensionalTolerance_T_mm(dblDINReferenceDiameter, dblModule, 9)
                    ' Rounded to 0.01 mm before being added to the nominal major diameter.
                    Dim Sum1 As Double = Math.Round(0.2 * dblModule + 1.73 * (ChamferTK + VA), 2)
                    ' Example: module 2 with broaching gives 32 + 4 = 36, plus Sum1.
                    m_dblMajorDiameterMax = dblPitchDiameter + 2 * dblDedendum + Sum1
                End If
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                ' DIN 5482 recomputes on every read, with no position check.
                m_dblMajorDiameterMax = dblMajorDiameterMin + Tolerance.dblDIN5482Tol_H12(dblMajorDiameterMin)
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Not Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then
                    Dim Sum1 As Double = dblTotalToleranceModule(enumTolerance_Class.Class_7) * 0.001 * (Inch / 25.4)
                    m_dblMajorDiameterMax = dblMajorDiameterMin + (Sum1 / Math.Tan(dblPressureAngle * (Math.PI / 180)))
                End If
            ElseIf Standard = InternationalStandard.SAE Then
                ' SAE uses the nominal diameter as the maximum major diameter.
                If Not Tolerance_Class = enumTolerance_Class.No_Class Then Return dblDiameterNominalSAE
            End If
            Return m_dblMajorDiameterMax
        End Get
        Set(ByVal Value As Double)
            m_dblMajorDiameterMax = Value
            ' Writes the dedendum field directly so that later reads under No Class match the new
            ' diameter.
            m_dblDedendum = (m_dblMajorDiameterMax - dblPitchDiameter) / 2.0#
        End Set
    End Property

    ''' <summary>
    ''' DIN 5480 computes this from module, tooth count and coefficient. DIN 5482 reuses its tabled
    ''' minimum major diameter, and other standards report 0.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblDINReferenceDiameter() As Double
        Get
            If Standard = InternationalStandard.DIN_5480 Then
                ' Example: module 2, 16 teeth and x -0.45 give 32 + 1.8 + 2.2 = 36. The result
                ' then goes through dblDINReferenceIncrement.
                Dim dblCalcReferenceDiameter As Double = dblModule * intNumberOfTeeth + 2 * -dblAddModCoef * dblModule + 1.1 * dblModule
                dblCalcReferenceDiameter = Formulas.dblDINReferenceIncrement(dblCalcReferenceDiameter, dblModule)
                Return dblCalcReferenceDiameter
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                ' DIN 5482 reuses the tabled minimum major diameter as its reference diameter.
                Return dblMajorDiameterMin
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Aei, the GO gauge deviation in millimetres for the reference diameter, the module and the
    ''' position code.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblDinAei() As Double
        Get
            If Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                ' intDINTolerancePosition is the position code, 7 for H by default.
                Return Formulas.GetGOGaugeDeviations_mm(dblDINReferenceDiameter, dblModule, intDINTolerancePosition)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Closed rectangle in the revolve sketch: from the minor radius to the blank radius, across
    ''' the face width and centred on the mid plane. Each line starts where the previous one ends.
    ''' </summary>
    <Browsable(False)> ReadOnly Property colRevolveEntities() As Collection
        Get
            Dim i As Short
            Dim Aa As LineCI
            Dim LA As Single = Inch
            Dim pr As Double = dblMidPlane
            ' d1 is the blank radius and d2 the minor radius. Reading dblBlankDiameter also
            ' refreshes warning slot 32.
            Dim d1 As Double = dblBlankDiameter / 2
            Dim d2 As Double = dblMinorDiameter / 2
            Dim colEntities As Collection

            If Not m_colRevolveEntities Is Nothing Then
                ' Removing item 1 Count times empties the collection, because each removal shifts
                ' the remaining items down.
                For i = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next
            End If

            Aa = New LineCI
            colEntities = New Collection

            colEntities.Add(New LineCI)
            Aa = colEntities.Item(colEntities.Count)
            ' Example: face width 1, blank 3 and minor diameter 1.18 give corners at (-0.5, 0.59),
            ' (-0.5, 1.5), (0.5, 1.5) and (0.5, 0.59).
            Aa.Xs = -pr
            Aa.Ys = d2
            Aa.Xe = -pr
            Aa.Ye = d1
            Aa.Restraint(0) = EntitiesCI.Restraints.Vertical
            Aa.Dimension(0) = EntitiesCI.DimensionOrient.Horizontal

            Aa.DimensionPartner(0) = 0
            Aa.DimensionName(0) = "Side1"
            ' DimX and DimY only place the dimension text clear of the line.
            Aa.DimX(0) = Aa.Xe * 2
            Aa.DimY(0) = Aa.Ye / 2

            colEntities.Add(New LineCI)
            Aa = colEntities.Item(colEntities.Count)
            ' The top edge runs at the blank radius across the full face width.
            Aa.Xs = -pr
            Aa.Ys = d1
            Aa.Xe = pr
            Aa.Ye = d1

            Aa.Restraint(0) = EntitiesCI.Restraints.Horizontal
            Aa.Dimension(0) = EntitiesCI.DimensionOrient.Vertical
            Aa.DimensionPartner(0) = 0
            Aa.DimensionPartner(0) = 0
            Aa.DimensionName(0) = "BlankRadius"
            Aa.DimX(0) = Aa.Xs * 2
            Aa.DimY(0) = Aa.Ye / 2

            colEntities.Add(New LineCI)
            Aa = colEntities.Item(colEntities.Count)
            Aa.Xs = pr
            Aa.Ys = d1
            Aa.Xe = pr
            Aa.Ye = d2
            Aa.Restraint(0) = EntitiesCI.Restraints.Vertical
            Aa.Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
            Aa.DimensionPartner(0) = 0
            Aa.DimensionName(0) = "Side2"
            Aa.DimX(0) = Aa.Xe * 2
            Aa.DimY(0) = Aa.Ye / 2

            colEntities.Add(New LineCI)
            Aa = colEntities.Item(colEntities.Count)

            ' The bottom edge closes the loop back to where the first line starts.
            Aa.Xs = pr
            Aa.Ys = d2
            Aa.Xe = -pr
            Aa.Ye = d2
            Aa.Restraint(0) = EntitiesCI.Restraints.Horizontal
            Aa.Dimension(0) = EntitiesCI.DimensionOrient.Vertical
            Aa.DimensionPartner(0) = 0
            Aa.DimensionPartner(0) = 0
            Aa.DimensionName(0) = "MinorRadius"
            Aa.DimX(0) = Aa.Xs * 2
            Aa.DimY(0) = Aa.Ye / 2

            Return colEntities
        End Get
    End Property

    ''' <summary>
    ''' Builds the part record: a revolved blank ring, a tooth cut extruded both ways from the mid
    ''' plane, a circular pattern of that cut, and the auxiliary pitch circle.
    ''' </summary>
    Public ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Dim Degrees As Single = 360

            Dim PartToAssemble As New PartFeaturesALL
            ' The part record is always marked in inches here, whatever the spline's own units.
            PartToAssemble.Units = ciUnits.Inches

            PartToAssemble.PartName = strName
            With PartToAssemble
                Dim AA As New LineCI
                .SketchRevolveBase.Name = strName.ToString
                ' Each call builds new line entities from the current geometry.
                .SketchRevolveBase.SketchCI.Entities = colRevolveEntities
                ' Fixed construction line along X, used as the revolve axis for the full 360
                ' degrees.
                AA.Xs = 0
                AA.Ys = 0
                AA.Xe = 1
                AA.Ye = 0
                AA.Restraint(0) = EntitiesCI.Restraints.Fixed
                AA.Construction = True
                .SketchRevolveBase.Axis = AA
                .SketchRevolveBase.Degrees = Degrees
                .SketchRevolveBase.IsCut = False
                .SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchExtrudeTooth.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                ' Half the face width each side, so the tooth cut is symmetric about the mid
                ' plane.
                .SketchExtrudeTooth.Depth1 = dblFaceWidth / 2
                .SketchExtrudeTooth.Depth2 = dblFaceWidth / 2
                .SketchExtrudeTooth.IsCut = True
                .SketchExtrudeTooth.intSideSE = PartFeaturesALL.SideSE.BothSide_dblDepth1_D2

                .SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
                ' colToothEntities reads myDB, which rebuilds the tooth array unless recalculation
                ' is suppressed.
                .SketchExtrudeTooth.SketchCI.Entities = colToothEntities
                .SketchExtrudeTooth.SketchCI.SketchName = "SketchTooth" & strName
                .SketchExtrudeTooth.Name = "ToothExtrudeCut" & strName
                .Pattern.Name = "Pattern" & strName
                ' One tooth step in radians: 16 teeth give 0.3927.
                .Pattern.RepeatIncrement = Math.PI / intNumberOfTeeth * 2
                ' Example: a pitch diameter of 1.2598 gives a pattern radius of 0.6299.
                .Pattern.dblPatternRadius = dblPitchDiameter / 2
                .Pattern.PatternType = EntitiesCI.PatternType.Circular
                .Pattern.Plane = PartFeaturesALL.PlanesCI.Front
                .Pattern.TeethToPattern = intTeethToPattern()
                ' Nothing for SAE, which has no auxiliary circle.
                .AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
                .AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
                .AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .AuxiliarySketch.Depth1 = 0
                .AuxiliarySketch.Depth2 = 0
            End With
            Return PartToAssemble
        End Get
    End Property

#Region "colToothEntities"

    <Browsable(False)> ReadOnly Property colToothEntities() As Collection
        Get
            Dim A As New LineCI
            Dim B As New ArcByCSECI

            Dim radOD As Double = 0
            Dim colTooth As New Collection

            Dim objSpline1 As SplineCI = Nothing

            If Standard = InternationalStandard.SAE Then
                ' SAE cuts a straight-sided slot. rr is minor diameter / 2.5, inside the minor
                ' radius, so the slot runs past the bore.
                Dim hw As Double = dblMaxActualSpaceWidth / 2
                ' Example: a minimum minor diameter of 1.289 gives rr = 1.289 / 2.5 = 0.5156.
                Dim rr As Double = dblMinorDiameter / 2.5

                radOD = dblDiameterNominalSAE / 2
                ' Puts the arc ends on the nominal circle: radius 0.75 and half width 0.117 give
                ' sqrt(0.5625 - 0.0137) = 0.7408.
                Dim C As Double = Math.Sqrt(radOD ^ 2 - hw ^ 2)

                ' The arc runs from (C, -hw) to (C, hw) about the origin and forms the outer end
                ' of the slot.
                colTooth.Add(New ArcByCSECI)
                B = colTooth.Item(colTooth.Count)

                B.Xs = C
                B.Ys = -hw
                B.Xe = C
                B.Ye = hw
                B.Xc = 0
                B.Yc = 0
                B.Direction = 1

                B.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
                B.DimX(0) = C * 0.5
                B.DimY(0) = C * 0.5
                B.DimensionName(0) = "NominalDiameter"
                B.Dimension(1) = EntitiesCI.DimensionOrient.Concentric
                B.DimensionPartner(1) = 0

                ' The lower side runs inward from the arc end to rr. The next line crosses at rr,
                ' and the last returns to the arc start, closing the loop.
                colTooth.Add(New LineCI)
                A = colTooth.Item(colTooth.Count)

                A.Xs = C
                A.Ys = -hw
                A.Xe = rr
                A.Ye = -hw
                A.Restraint(0) = EntitiesCI.Restraints.Horizontal
                A.Dimension(0) = EntitiesCI.DimensionOrient.Vertical
                A.DimensionPartner(0) = 0
                A.DimX(0) = C * 1.1
                A.DimY(0) = -hw * 3
                A.DimensionName(0) = "Width1"

                colTooth.Add(New LineCI)
                A = colTooth.Item(colTooth.Count)
                A.Xs = rr

                A.Ys = -hw
                A.Xe = rr
                A.Ye = hw
                A.Restraint(0) = EntitiesCI.Restraints.Vertical
                A.Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                A.DimensionPartner(0) = 0
                A.DimX(0) = C * 0.5
                A.DimY(0) = hw * 3
                A.DimensionName(0) = "Clearance"

                colTooth.Add(New LineCI)
                A = colTooth.Item(colTooth.Count)
                A.Xs = rr
                A.Ys = hw
                A.Xe = C
                A.Ye = hw
                A.Restraint(0) = EntitiesCI.Restraints.Horizontal
                A.Dimension(0) = EntitiesCI.DimensionOrient.Vertical
                A.DimensionPartner(0) = 0
                A.DimX(0) = C * 1.1
                A.DimY(0) = hw * 3
                A.DimensionName(0) = "Width2"

            Else
                colTooth.Add(New SplineCI)
                objSpline1 = colTooth.Item(colTooth.Count)

                ' myDB is read here and again for the closing arc. Each read rebuilds the array
                ' while a model is being created, or whenever neither suppression flag is set.
                objSpline1.DB = myDB
                objSpline1.Construction = False
                objSpline1.Is2d = True
                ' The option decides whether the involute spline is fixed in the sketch or left
                ' free.
                If Default1.objOptions.Constrain_Involute_Sketch = True Then
                    objSpline1.Restraint(0) = EntitiesCI.Restraints.Fixed
                Else : objSpline1.Restraint(0) = EntitiesCI.Restraints.None
                End If

                ' Without the With_Splines option, the tooth sketch holds only the spline.
                If Default1.objOptions.Tooth_Creation = Options.enmToothCreation.With_Splines Then
                    colTooth.Add(New ArcByCSECI)
                    B = colTooth.Item(colTooth.Count)

                    ' The closing arc joins the point in the first two array entries to its mirror
                    ' about the X axis, centred on the origin.
                    B.Xs = myDB(0)
                    B.Ys = -myDB(1)
                    B.Xe = myDB(0)
                    B.Ye = myDB(1)
                    B.Xc = 0
                    B.Yc = 0
                    B.Direction = 1
                    B.Dimension(0) = EntitiesCI.DimensionOrient.Concentric
                    B.DimensionPartner(0) = 0

                End If
            End If

            Return colTooth

        End Get
    End Property

#End Region
End Class
