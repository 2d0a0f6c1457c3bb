' Models a chain sprocket as a component built on HubBore that can be edited in a property grid.
' Fields hold the chain standard, tooth count, strands, widths and hub data, and public properties
' expose them as formatted strings or enums, ordered by category and PropertyOrder. Most setters
' return early while blnLocked is set, and the text setters store a value only when
' ExtractLinearValue reports a successful parse. Several getters also refresh validation messages
' in numbered Me.Item slots, so reading a property can change that state. The pressure angle, side
' angle and auxiliary pitch-circle sketch are computed on demand from the current chain number and
' tooth count.
Imports System.Math
<Serializable>
<System.ComponentModel.TypeConverter(GetType(NorlaTo.OrderedPropertyGrid.PropertySorter))>
Partial Public Class Sprocket
    Inherits HubBore

    Public Sub New(ByVal Name As String)
        ' Stores the name in the inherited m_strName field. Every other field starts at its
        ' declared default, such as 20 teeth and one strand.
        m_strName = Name
    End Sub
#Region "Shared Data"

    Private m_blnFlipBeltSide As Boolean

    Private m_blnDriving As Boolean

    Private m_blnUseBeltThickness As Boolean
    Private m_blnEngageBelt As Boolean
    Private m_dblBeltLength As Double


#Region "Standards"
    ''' <summary>
    ''' Defaults to the smallest ANSI/ISO chain until the Chain_Number setter changes it.
    ''' </summary>
    Private m_intChainNumber As ChainNumber = ChainNumber.ANSI_25__ISO_04C_Chain
    Private m_blnPointedTooth As Boolean
    Private m_blnDoublePitchSingleDuty As Boolean

    Private m_strSeries As String
    ''' <summary>
    ''' Holds the numeric form of the selected series, taken from the enum in the Chain_Series
    ''' setter. Number_of_Strands uses it as an index into Me.
    ''' </summary>
    Private m_intSeries As Integer
#End Region

    Private m_intNumberOfStrands As Integer = 1
    Private m_intNumberOfTeeth As Integer = 20
    Private m_dblChainPitch As Double


    ''' <summary>
    ''' Has four slots, written through the index intMultiStrandFactor in the Sprocket_Width setter.
    ''' </summary>
    Private m_dblSprocketWidth(3) As Double
    Private m_dblSprocketThickness As Double
    Private m_dblCutDepth As Double

    Private m_OD As Double
    ''' <summary>
    ''' Two-element array, indices 0 and 1.
    ''' </summary>
    Private m_K(1) As Double

    Private m_dblCenterDistance As Double
    Private m_sOverSizedHubClearance As Double

    Private m_strTeethToPattern As String

    Private m_bSprocketDoublePitch As Boolean


    ''' <summary>
    ''' Excluded from serialization, so after deserializing this is Nothing until rebuilt.
    ''' </summary>
    <NonSerialized> Private m_colToothEntities As Collection
    <NonSerialized> Private m_colRevolveEntities As Collection 'Collection of sketch entities used to create solid
    Public Bushing As Bushing = New Bushing
    ''' <summary>
    ''' The coordinate arrays start with a single element and can be replaced whole through the
    ''' sngX, sngY and sngZ properties.
    ''' </summary>
    Private m_sngX(0) As Single
    Private m_sngY(0) As Single
    Private m_sngZ(0) As Single
    Public Annotation As AnnotationSprocket = New AnnotationSprocket
    Private m_dblRPM(0) As Double

    ''' <summary>
    ''' Browsable(False) keeps these arrays out of the property grid, while code can still read and
    ''' replace them.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property sngX() As Single()
        Get
            Return m_sngX
        End Get
        Set(value As Single())
            m_sngX = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property sngY() As Single()
        Get
            Return m_sngY
        End Get
        Set(value As Single())
            m_sngY = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property sngZ() As Single()
        Get
            Return m_sngZ
        End Get
        Set(value As Single())
            m_sngZ = value
        End Set
    End Property

#End Region


#Region "Sprocket Properties"


    Private m_dblRollerDiameter As Double

#Region "Dimension parameters"
    ''' <summary>
    ''' The grid sorts categories alphabetically, so the letter prefixes ("a", "b", "c", "z") set
    ''' the group order, and PropertyOrder sets the order inside each group.
    ''' </summary>
    <System.ComponentModel.Category("a Standard")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(0)> _
     <System.ComponentModel.Description("Defines the ANSI or DIN chain number for this component and all chain mated components.")> _
  Public Property Chain_Number() As ChainNumber
        Get
            Return m_intChainNumber
        End Get
        Set(ByVal Value As ChainNumber)
            ' While locked the chain number stays unchanged. Otherwise the new value is pushed to
            ' every mated component through SetAllMateChainNumbers.
            If Not blnLocked Then
                m_intChainNumber = Value
                SetAllMateChainNumbers(Me)
            End If
            ' Runs whether or not the component is locked, so every assignment records the current
            ' registration serial number.
            m_strStream1 = NorlaTo.Default1.objRegistration.Serial_Number
        End Set
    End Property

    <System.ComponentModel.Category("b Tooth Creation")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(10)> _
     <System.ComponentModel.Description("Defines if the chain is single or double duty.")> _
   Public Property Chain_Series() As Series
        Get
            Return m_strSeries
        End Get
        Set(ByVal Value As Series)
            If blnLocked Then Exit Property
            m_strSeries = Value
            ' GetHashCode of an enum value yields its underlying integer, so m_intSeries tracks
            ' the numeric series code.
            m_intSeries = Value.GetHashCode
        End Set
    End Property

#Region "Standard ANSI"
    ''' <summary>
    ''' Double pitch sprocket
    ''' </summary>
    <System.ComponentModel.Category("b Tooth Creation")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(11)> _
     <System.ComponentModel.Description("Defines if the component is double pitch, single duty.")> _
   Public Property Double_Pitch_Single_Duty() As Boolean
        Get
            Return m_blnDoublePitchSingleDuty
        End Get
        Set(ByVal Value As Boolean)
            If blnLocked Then Exit Property
            m_blnDoublePitchSingleDuty = Value
        End Set
    End Property

    <System.ComponentModel.Category("b Tooth Creation")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(12)> _
     <System.ComponentModel.Description("Defines if the component should be created with a pointed tooth.")> _
    Public Property Pointed_Tooth() As Boolean
        Get
            Return m_blnPointedTooth
        End Get
        Set(ByVal Value As Boolean)
            If blnLocked Then Exit Property
            m_blnPointedTooth = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the number of teeth to pattern when creating the model in CAD  The default is to model all teeth.
    ''' Setting this to a low number will decrease the time it takes to create the model in cad
    ''' </summary>
    <System.ComponentModel.Category("b Part Modeling")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(13)> _
     <System.ComponentModel.Description("Sets the number of teeth to pattern when creating the model in CAD.  The default is the number of teeth.  Set this to a lower number to speed up the model creation if the number of teeth in the component is large.")> _
     Public Property Teeth_To_Pattern() As TeethToPattern
        Get
            Return m_strTeethToPattern
        End Get
        Set(ByVal Value As TeethToPattern)
            ' Unlike most setters here, this one has no blnLocked check, so the pattern count can
            ' change on a locked component.
            m_strTeethToPattern = Value
        End Set
    End Property

#End Region

    <System.ComponentModel.Category("c Chain/Sprocket Data")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(20)> _
     <System.ComponentModel.Description("This is a read only value unless the Special ASA standard is selected.")> _
    Public Property Chain_Pitch() As String
        Get
            Const intRID As Short = 47

            ' Reading the pitch also refreshes message slot 47. It holds a warning only for
            ' Special geometry ASA with a pitch that rounds to zero at five decimals, and any
            ' other case clears it.
            If Chain_Number = ChainNumber.Special_geometry_ASA Then
                If Math.Round(dblChainPitch, 5) = 0 Then
                    Me.Item(intRID) = "Special geometry ASA is specified but the chain pitch is set to 0.0000."
                Else
                    Me.Item(intRID) = ""
                End If
            Else
                Me.Item(intRID) = ""
            End If
            ' The format string joins the decimal pattern with the length unit suffix, so the grid
            ' shows the value in the current units.
            Chain_Pitch = Format(dblChainPitch, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnParseOK As Boolean
            ' The text is parsed as a length in the current units. If the parse fails,
            ' dblChainPitch keeps its previous value.
            ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnParseOK)
            If blnParseOK Then dblChainPitch = dblValue
        End Set
    End Property
    ''' <summary>
    ''' Defines the number of teeth for this component
    ''' </summary>
    <System.ComponentModel.Category("c Chain/Sprocket Data")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(21)> _
  <System.ComponentModel.Description("Defines the number of teeth for this component.")> _
  Public Property Number_of_Teeth() As Integer
        Get
            Return m_intNumberOfTeeth
        End Get
        Set(ByVal Value As Integer)
            If blnLocked Then Exit Property
            ' Counts below 6 are raised to 6 rather than rejected. Entering 3, for example, stores
            ' 6.
            If Value < 6 Then Value = 6
            m_intNumberOfTeeth = Value

        End Set
    End Property

    <System.ComponentModel.Category("c Chain/Sprocket Data")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(23)> _
     <System.ComponentModel.Description("This is a read only value unless the Special ASA standard is selected.")> _
 Public Property Roller_Diameter() As String
        Get
            ' Works like Chain_Pitch but uses slot 48 for the roller diameter.
            Const intRID As Short = 48

            If Chain_Number = ChainNumber.Special_geometry_ASA Then
                If Math.Round(dblRollerDiameter, 5) = 0 Then
                    Me.Item(intRID) = "Special geometry ASA is specified but the roller diameter is set to 0.0000."
                Else
                    Me.Item(intRID) = ""
                End If
            Else
                Me.Item(intRID) = ""
            End If
            Roller_Diameter = Format(dblRollerDiameter, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnParseOK As Boolean
            ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnParseOK)
            If blnParseOK Then dblRollerDiameter = dblValue

        End Set
    End Property
    ''' <summary>
    ''' Specify multiple strands
    ''' </summary>
    <System.ComponentModel.Category("c Chain/Sprocket Data")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(22)> _
     <System.ComponentModel.Description("Defines the number of strands for this component.  Some standards do not allow multiple strands.")> _
  Public Property Number_of_Strands() As Integer
        Get
            Const intRID As Short = 49

            ' Slot 49 warns only when more than one strand is chosen and the series entry read
            ' through Me is 0. Otherwise it is cleared.
            If intNumberOfStrands > 1 Then
                If Me(m_intSeries) = 0 Then
                    Me.Item(intRID) = "Heavy duty series with multi-strand is not available with this chain number."
                Else
                    Me.Item(intRID) = ""
                End If
            Else
                Me.Item(intRID) = ""
            End If
            Return m_intNumberOfStrands
        End Get
        Set(ByVal Value As Integer)
            If blnLocked Then Exit Property
            ' Values outside 1 to 10 are ignored and the old count is kept. Entering 0 or 11, for
            ' example, changes nothing.
            If 1 > Value Or Value > 10 Then Exit Property
            m_intNumberOfStrands = Value

        End Set
    End Property

    ''' <summary>
    ''' Sprocket width
    ''' </summary>
    <System.ComponentModel.Category("c Chain/Sprocket Data")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(24)> _
      <System.ComponentModel.Description("This is a read only value unless the Special ASA or a Silent Chain standard is selected.")> _
   Public Property Sprocket_Width() As String
        Get
            ' Reads dblSprocketWidth, while the setter writes the slot of m_dblSprocketWidth
            ' chosen by intMultiStrandFactor.
            Sprocket_Width = Format(dblSprocketWidth, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnParseOK As Boolean
            ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnParseOK)
            If blnParseOK Then m_dblSprocketWidth(intMultiStrandFactor) = dblValue
        End Set
    End Property

    ''' <summary>
    ''' Sprocket Pitch Diameter
    ''' </summary>
    ''' <returns>Returns the Format of the Sprocket Pitch Diameter</returns>
    <System.ComponentModel.Category("c Chain/Sprocket Data")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(27)> _
  <System.ComponentModel.Description("Displays the pitch diameter of the current component.  This is a read only value.")> _
   Public ReadOnly Property Diameter_Pitch() As String
        Get

            ' Read only: the text is rebuilt on every read from dblPitchDiameter in the current
            ' units.
            Diameter_Pitch = Format(dblPitchDiameter, strDecimals & LengthUnits)

        End Get
    End Property

    <System.ComponentModel.Category("c Chain/Sprocket Data")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(26)> _
     <System.ComponentModel.Description("This is a read only value unless the Special ASA standard is selected.")> _
    Public Property Sprocket_Chamfer_Depth() As String
        Get
            Sprocket_Chamfer_Depth = Format(h1, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnParseOK As Boolean
            ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnParseOK)
            ' A parsed chamfer depth is stored into h1, which the getter formats back.
            If blnParseOK Then h1 = dblValue
        End Set
    End Property

    <System.ComponentModel.Category("c Chain/Sprocket Data")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(25)> _
      <System.ComponentModel.Description("This is a read only value unless the Special ASA standard is selected.")> _
 Public Property Sprocket_Chamfer_Width() As String
        Get
            Sprocket_Chamfer_Width = Format(g, strDecimals & LengthUnits)
        End Get
        Set(ByVal Value As String)
            If blnLocked Then Exit Property
            Dim dblValue As Double
            Dim blnParseOK As Boolean
            ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnParseOK)
            ' A parsed chamfer width is stored into g, which the getter formats back.
            If blnParseOK Then g = dblValue
        End Set
    End Property

    <System.ComponentModel.Category("c Chain/Sprocket Data")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(28)> _
   <System.ComponentModel.Description("This is a read only value unless the Special ASA standard is selected.")> _
 Public ReadOnly Property Sprocket_Outside_Diameter() As String
        Get
            ' Formats OD for display. There is no setter, so the grid cannot edit it.
            Sprocket_Outside_Diameter = Format(OD, strDecimals & LengthUnits)
        End Get
    End Property

#End Region

#Region "Hub Data"
    <System.ComponentModel.Category("z Hub Data")> _
     <System.ComponentModel.Description("Sets the angular position of the keyway relative to the Tooth Center or the Space Center.")> _
    Public Property Keyway_Position() As KeywayPos
        Get
            Return m_KeywayPosition
        End Get
        Set(ByVal Value As KeywayPos)
            If blnLocked Then Exit Property
            ' Stored in m_KeywayPosition, which defaults to On_Space_Center.
            m_KeywayPosition = Value
        End Set
    End Property

    <System.ComponentModel.Category("b Part Modeling")>
    <NorlaTo.OrderedPropertyGrid.PropertyOrder(319)> _
     <System.ComponentModel.Description("Sets the units for the component, select inches or mm.")> _
    Public Overrides Property Units() As ciUnits
        Get
            Return m_intUnits
        End Get
        Set(ByVal Value As ciUnits)
            ' Returning when the value is unchanged prevents a second scaling of the hub and bore
            ' values.
            If Value = m_intUnits Then Exit Property
            ' The field must be updated before SwitchUnits, because SwitchUnits scales only when
            ' the passed value equals Units.
            m_intUnits = Value
            SwitchUnits(m_intUnits)
        End Set
    End Property

    ''' <summary>
    ''' Switches the bore and hub data all in one shift call if the units are changed
    ''' </summary>
    Public Sub SwitchUnits(ByVal Value As ciUnits)
        ' When called from the Units setter this test is true, since m_intUnits already holds
        ' Value. A call passing any other value does nothing.
        If Value = Units Then
            Dim sngFactor As Single

            ' With Inch equal to 1 the lengths are converted from mm to inches, otherwise from
            ' inches to mm. For example, a 25.4 mm bore becomes 1.0 in, and 1.0 in becomes 25.4
            ' mm.
            If Inch = 1 Then
                sngFactor = 1 / 25.4
            Else
                sngFactor = 25.4
            End If
            dblBore(Me) *= sngFactor
            dblBoreChamfer *= sngFactor
            ' Indices 1 and 2 cover the two hub sides. Diameter, fillet and projection are each
            ' scaled by the same factor.
            For intCount As Integer = 1 To 2
                Me.dblHubDiameterSide(intCount) *= sngFactor
                Me.dblHubFilletSide(intCount) *= sngFactor

                Me.dblHubProjectionSide(intCount) *= sngFactor
            Next
        End If
    End Sub

#End Region

#End Region

#Region "25. Supporting Sketches"
#Region "Hidden Parameters"
    Private m_colAuxiliarySketch As Collection
    Private m_KeywayPosition As KeywayPos = KeywayPos.On_Space_Center
    ''' <summary>
    ''' Ten-slot integer and double arrays, indices 0 to 9, next to ten separate string fields.
    ''' </summary>
    Private m_intStream(9) As Integer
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
    ''' <summary>
    ''' Not serialized, so after deserializing it falls back to the type default rather than the
    ''' initializer.
    ''' </summary>
    <NonSerialized> Private Planet_Mode As Options.PlanetMode = Options.PlanetMode.None

#End Region

#Region "Evaluated Variables"
    ''' <summary>
    ''' Each read builds a new collection holding one construction circle at the origin with the
    ''' pitch diameter. The value stored by the setter is not read here.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property colAuxiliarySketch() As Collection
        Get
            Dim Circle0 As CircleCI
            Dim xrefColl As Collection

            xrefColl = New Collection
            Circle0 = New CircleCI
            With xrefColl
                .Add(New CircleCI)
                Circle0 = .Item(.Count)
            End With

            Circle0.Xc = 0
            Circle0.Yc = 0
            Circle0.Zc = 0
            Circle0.Diameter = dblPitchDiameter

            ' Dimension 0 is a diameter named "PitchDiameter", placed at (dblPitchDiameter,
            ' dblPitchDiameter).
            Circle0.DimensionName(0) = "PitchDiameter"
            Circle0.DimensionType(0) = EntitiesCI.DimensionOrient.Diameter
            Circle0.DimX(0) = dblPitchDiameter
            Circle0.DimY(0) = dblPitchDiameter
            Circle0.Construction = True

            ' Dimension 1 makes the circle concentric with partner 0.
            Circle0.DimensionType(1) = EntitiesCI.DimensionOrient.Concentric
            Circle0.DimensionPartner(1) = 0

            colAuxiliarySketch = xrefColl
        End Get
Set(ByVal Value As Collection)

            m_colAuxiliarySketch = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblPA() As Double
        Get
            ' Returns a pressure angle in degrees, as dblSC_SideAngle_Rad shows by multiplying it
            ' by PI/180. Both silent-chain numbers with the given pitches give 35, chain numbers
            ' 67 to 83 use the tooth-count table, and every other chain gives 30.
            If Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch Or Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_4_76mm_Pitch Then
                Return 35
            ElseIf Chain_Number >= 67 And Chain_Number <= 83 Then
                ' Only 6 to 36 teeth have table entries, and anything else gives 0. For example,
                ' 20 teeth give 21 and 30 teeth give 24.
                Select Case intNumberofTeeth
                    Case Is < 6
                        Return 0
                    Case 6
                        ' At 6 teeth the ASME_B29_10M_1997_No_2010 chain has no entry and gives 0,
                        ' while the other chains in range give 9.
                        If Chain_Number = ChainNumber.ASME_B29_10M_1997_No_2010 Then
                            Return 0
                        Else
                            Return 9
                        End If
                    Case 7
                        Return 10
                    Case 8
                        Return 11
                    Case 9
                        Return 12
                    Case 10
                        Return 13
                    Case 11
                        Return 14
                    Case 12
                        Return 15
                    Case 13
                        Return 16
                    Case 14
                        Return 17
                    Case 15
                        Return 18
                    Case 16
                        Return 19
                    Case 17
                        Return 20
                    Case 18
                        Return 20
                    Case 19
                        Return 21
                    Case 20
                        Return 21
                    Case 21
                        Return 22
                    Case 22
                        Return 22
                    Case 23
                        Return 22
                    Case 24
                        Return 23
                    Case 25
                        Return 23
                    Case 26
                        Return 23
                    Case 27
                        Return 23
                    Case 28
                        Return 24
                    Case 29
                        Return 24
                    Case 30
                        Return 24
                    Case 31
                        Return 24
                    Case 32
                        Return 24
                    Case 33
                        Return 25
                    Case 34
                        Return 25
                    Case 35
                        Return 25
                    Case 36
                        Return 25
                    Case Else
                        Return 0
                End Select
            Else
                Return 30
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblSC_SideAngle_Rad() As Double
        Get
            ' Simplifies to the pressure angle minus PI over the tooth count, in radians. For
            ' example, 30° with 20 teeth gives 30° − 9° = 21°, about 0.3665 rad, and 35° with 20
            ' teeth gives 26°. A tooth count of zero would divide by zero.
            Return (dblPA * (Math.PI / 180) * 2 - (2 * Math.PI) / intNumberofTeeth) / 2
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblFaceWidth() As Double
        Get
            ' The face width is twice the mid-plane distance, so a mid-plane of 5 gives 10.
            Return dblMidPlane * 2
        End Get
    End Property

#End Region

#End Region

End Class
