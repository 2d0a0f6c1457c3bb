' Holds a gear component's hub, bore, keyway, set-screw and taper-bushing settings, shows them as
' text properties in a property grid, and turns them into 2D sketch entities for revolve and cut
' features. The text setters parse input through Default1.ExtractLinearValue into private double
' fields, and the getters format those fields back with strDecimals and LengthUnits. Several
' getters also refresh slots of the inherited strWarning array each time they are read. The
' geometry properties take the owning component as a late-bound Object, read its face width, hub
' and bushing values, and return Collections of LineCI and ArcByCSECI entities. Keyway sizes come
' from inch tables scaled by the Inch factor. SerializeHubBore and DeserializeHubBore must be kept
' in step, key for key.
Imports System.ComponentModel
Imports System.Windows.Forms.Form
Imports System.Windows.Forms.Control
''' <summary>
''' This class represents the basic hub and bore for the internal gear component
''' </summary>
<Serializable()> Public MustInherit Class HubBore
    Inherits Mating

#Region "VARIABLES"

    ''' <summary>
    ''' Three flags, at indexes 0 to 2, that the serialization routines persist under the names
    ''' HubBore_intHub0 to HubBore_intHub2.
    ''' </summary>
    Private intHub(2) As Boolean
    ''' <summary>
    ''' Backing value for Standard_set_screw; that getter checks it against the hub and keyway state
    ''' before returning it.
    ''' </summary>
    Private m_blnSS As Boolean
    Private m_intSpurPinionSetScrew As Integer
    ''' <summary>
    ''' Starts as no bushing; the shading, bore-cut and bushing routines pass this style to the
    ''' Bushing size lookups.
    ''' </summary>
    Private m_MountingStyle As Bushing.MountingStyle = Bushing.MountingStyle.None
    ''' <summary>
    ''' Selects which side the bushing is referenced from; the bore-cut and bushing profiles pick
    ''' their end points and x mirroring from it.
    ''' </summary>
    Private m_BushingSide As BushingSide = BushingSide.Bushing_on_1st_Side
    ''' <summary>
    ''' Starts as Bore_only, which every keyway routine in this class treats as having no keyseat.
    ''' </summary>
    Private m_Keyway As BoreKeyway = BoreKeyway.Bore_only
    Private m_BushingModeling As BushingModeling = BushingModeling.Create_as_component_feature

    Private m_strSS As String
    Private m_strTaperBushing As String
#End Region

#Region "SERIALIZATION"
    ''' <summary>
    ''' Writes every persisted field into the SerializationInfo under a name prefixed with HubBore_.
    ''' Values are stored by name, so write order does not matter, but each name must match the one
    ''' DeserializeHubBore reads. Each three-element array is written as three separate keys,
    ''' including index 0.
    ''' </summary>
    Public Sub SerializeHubBore(ByRef info As System.Runtime.Serialization.SerializationInfo)
        info.AddValue("HubBore_intHub0", intHub(0))
        info.AddValue("HubBore_intHub1", intHub(1))
        info.AddValue("HubBore_intHub2", intHub(2))
        info.AddValue("HubBore_m_blnSS", m_blnSS)
        info.AddValue("HubBore_m_intSpurPinionSetScrew", m_intSpurPinionSetScrew)
        ' Enum fields are cast to Integer so the stream holds plain numbers; renumbering an enum
        ' member changes what an older stream loads as.
        info.AddValue("HubBore_m_MountingStyle", CInt(m_MountingStyle))
        info.AddValue("HubBore_m_BushingSide", CInt(m_BushingSide))
        info.AddValue("HubBore_m_Keyway", CInt(m_Keyway))
        info.AddValue("HubBore_m_BushingModeling", CInt(m_BushingModeling))
        info.AddValue("HubBore_m_strSS", m_strSS)
        info.AddValue("HubBore_m_strTaperBushing", m_strTaperBushing)
        ' The hub array fields are declared further down the class; VB allows the use before the
        ' declaration. Index 0 is persisted even though the Hub_ text properties only use indexes
        ' 1 and 2.
        info.AddValue("HubBore_m_dblHubDiameterSide0", m_dblHubDiameterSide(0))
        info.AddValue("HubBore_m_dblHubDiameterSide1", m_dblHubDiameterSide(1))
        info.AddValue("HubBore_m_dblHubDiameterSide2", m_dblHubDiameterSide(2))
        info.AddValue("HubBore_m_dblHubProjectionSide0", m_dblHubProjectionSide(0))
        info.AddValue("HubBore_m_dblHubProjectionSide1", m_dblHubProjectionSide(1))
        info.AddValue("HubBore_m_dblHubProjectionSide2", m_dblHubProjectionSide(2))
        info.AddValue("HubBore_m_dblHubFilletSide0", m_dblHubFilletSide(0))
        info.AddValue("HubBore_m_dblHubFilletSide1", m_dblHubFilletSide(1))
        info.AddValue("HubBore_m_dblHubFilletSide2", m_dblHubFilletSide(2))
        info.AddValue("HubBore_m_dblBore", m_dblBore)
        info.AddValue("HubBore_m_dblBoreChamfer", m_dblBoreChamfer)
    End Sub

    ''' <summary>
    ''' Reads back exactly the names that SerializeHubBore writes. SerializationInfo throws a
    ''' SerializationException when a name is absent, so a stream written before a field was added
    ''' fails here unless that read is guarded. The integers are cast back to the enum types without
    ''' a range check.
    ''' </summary>
    Public Sub DeserializeHubBore(ByRef info As System.Runtime.Serialization.SerializationInfo)
        intHub(0) = info.GetBoolean("HubBore_intHub0")
        intHub(1) = info.GetBoolean("HubBore_intHub1")
        intHub(2) = info.GetBoolean("HubBore_intHub2")
        m_blnSS = info.GetBoolean("HubBore_m_blnSS")
        m_intSpurPinionSetScrew = info.GetInt32("HubBore_m_intSpurPinionSetScrew")
        m_MountingStyle = CType(info.GetInt32("HubBore_m_MountingStyle"), Bushing.MountingStyle)
        m_BushingSide = CType(info.GetInt32("HubBore_m_BushingSide"), BushingSide)
        m_Keyway = CType(info.GetInt32("HubBore_m_Keyway"), BoreKeyway)
        m_BushingModeling = CType(info.GetInt32("HubBore_m_BushingModeling"), BushingModeling)
        m_strSS = info.GetString("HubBore_m_strSS")
        m_strTaperBushing = info.GetString("HubBore_m_strTaperBushing")
        m_dblHubDiameterSide(0) = info.GetDouble("HubBore_m_dblHubDiameterSide0")
        m_dblHubDiameterSide(1) = info.GetDouble("HubBore_m_dblHubDiameterSide1")
        m_dblHubDiameterSide(2) = info.GetDouble("HubBore_m_dblHubDiameterSide2")
        m_dblHubProjectionSide(0) = info.GetDouble("HubBore_m_dblHubProjectionSide0")
        m_dblHubProjectionSide(1) = info.GetDouble("HubBore_m_dblHubProjectionSide1")
        m_dblHubProjectionSide(2) = info.GetDouble("HubBore_m_dblHubProjectionSide2")
        m_dblHubFilletSide(0) = info.GetDouble("HubBore_m_dblHubFilletSide0")
        m_dblHubFilletSide(1) = info.GetDouble("HubBore_m_dblHubFilletSide1")
        m_dblHubFilletSide(2) = info.GetDouble("HubBore_m_dblHubFilletSide2")
        m_dblBore = info.GetDouble("HubBore_m_dblBore")
        m_dblBoreChamfer = info.GetDouble("HubBore_m_dblBoreChamfer")
    End Sub
#End Region

#Region "PROPERTIES"
    ''' <summary> Enumeration of all different bush modeling options.</summary>
    Public Enum BushingModeling As Integer
        ''' <summary>
        ''' These numbers are what gets persisted for m_BushingModeling, so existing saved data
        ''' depends on them staying fixed.
        ''' </summary>
        Create_as_component_feature = 0
        Create_as_new_part = 1
    End Enum
    '''<summary>Enumeration of Bushing Side</summary>
    Public Enum BushingSide
        ''' <summary>
        ''' Side 1 is the default; colBoreCutRevolveEntities and colBushingRevolveEntities choose
        ''' their end points and their x multiplier from this value.
        ''' </summary>
        Bushing_on_1st_Side = 0
        Bushing_on_2nd_Side = 1
    End Enum
    ''' <summary> Enumeration of the various keyseats.</summary>
    Public Enum BoreKeyway As Integer
        ''' <summary>
        ''' Numbering starts at 1, and Bore_only means no keyseat: colKeyway, dblKeyOutside,
        ''' dblKeyInside and the set-screw check all test against it. Each other value selects its
        ''' own table in dblKeyWidth and dblKeyHeight.
        ''' </summary>
        Bore_only = 1
        ANSI_Square_Keyway = 2
        ANSI_Rectangular_Keyway = 3
        British_Metric_Keyway = 4
        DIN_6885_Keyway = 5
    End Enum


    ''' <summary> Specifies the diameter of the bore for the current component.</summary>
    <System.ComponentModel.Category("z Hub Data")> _
    <System.ComponentModel.Description("Defines the diameter of the bore for the current component.")> _
    Public Property Bore() As String
        Get

            ' Format gets one pattern made of strDecimals followed by LengthUnits, so the grid
            ' shows the stored double with the configured decimals and units.
            Return Format(Me.m_dblBore, Me.strDecimals + Me.LengthUnits)
        End Get
        Set(ByVal Value As String)
            ' The text and enum setters in this class all return here while blnLocked is True, so
            ' grid edits are dropped without any message. The double-typed dblBore, dblBoreChamfer
            ' and dblHub…Side setters have no such check.
            If Me.blnLocked = True Then Exit Property
            Dim Val As Double
            Dim blnSuccess As Boolean
            ' ExtractLinearValue parses the text into Val and reports the outcome through
            ' blnSuccess. The field is replaced only on success, so text that cannot be parsed
            ' leaves the old value in place. Every length setter below repeats this pattern.
            Default1.ExtractLinearValue(Value, Val, 4, Me.LengthUnits, blnSuccess)
            If blnSuccess = True Then
                Me.m_dblBore = Val
            End If
        End Set
    End Property

    ''' <summary> Specifies the size chamfer at both ends of the bore.</summary>
    <System.ComponentModel.Category("z Hub Data")> _
     <System.ComponentModel.Description("Defines the size chamfer at both ends of the bore.")> _
   Public Property Bore_Chamfer() As String
        Get
            ' Unlike Bore, this property goes through the dblBoreChamfer property rather than the
            ' field; both paths end at m_dblBoreChamfer.
            Return Format(Me.dblBoreChamfer, Me.strDecimals + Me.LengthUnits)
        End Get
        Set(ByVal Value As String)
            If Me.blnLocked = True Then Exit Property
            Dim Val As Double
            Dim blnSuccess As Boolean
            Default1.ExtractLinearValue(Value, Val, 4, Me.LengthUnits, blnSuccess)
            If blnSuccess = True Then
                Me.dblBoreChamfer = Val
            End If
        End Set

    End Property

    ''' <summary>
    ''' Defines the diameter of the hub on the first side.
    ''' </summary>
    <System.ComponentModel.Category("z Hub Data")> _
<System.ComponentModel.Description("Defines the diameter of the hub on the first side.")> _
   Public Overridable Property Hub_1st_Side_Diameter() As String
        Get
            ' Index 1 of the hub arrays is side 1 and index 2 is side 2.
            Return Format(Me.m_dblHubDiameterSide(1), Me.strDecimals + Me.LengthUnits)
        End Get
        Set(ByVal Value As String)
            If Me.blnLocked = True Then Exit Property
            Dim Val As Double
            Dim blnSuccess As Boolean
            Default1.ExtractLinearValue(Value, Val, 4, Me.LengthUnits, blnSuccess)
            If blnSuccess = True Then Me.m_dblHubDiameterSide(1) = Val
        End Set
    End Property

    ''' <summary>
    ''' Defines the diameter of the hub on the second side.
    ''' </summary>
    <System.ComponentModel.Category("z Hub Data")> _
<System.ComponentModel.Description("Defines the diameter of the hub on the second side.")> _
   Public Overridable Property Hub_2nd_Side_Diameter() As String
        Get
            ' Reading the side-2 diameter refreshes warning slot 28. The slot is set when a
            ' positive diameter has a zero projection and cleared otherwise. dblHubDiameterSide(2)
            ' writes the same slot with the same test, so either read leaves it in the same state.
            If Me.m_dblHubDiameterSide(2) > 0 And Me.m_dblHubProjectionSide(2) = 0 Then
                Me.strWarning(28) = "These is a hub diameter on side 2 but no projection."
            Else
                Me.strWarning(28) = ""
            End If

            Return Format(Me.m_dblHubDiameterSide(2), Me.strDecimals + Me.LengthUnits)
        End Get
        Set(ByVal Value As String)
            If Me.blnLocked = True Then Exit Property
            Dim Val As Double
            Dim blnSuccess As Boolean
            Default1.ExtractLinearValue(Value, Val, 4, Me.LengthUnits, blnSuccess)
            If blnSuccess = True Then Me.m_dblHubDiameterSide(2) = Val
        End Set
    End Property
    ''' <summary>
    ''' Defines the length of the hub on the first side.
    ''' </summary>
    <System.ComponentModel.Category("z Hub Data")> _
<System.ComponentModel.Description("Defines the length of the hub on the first side.")> _
   Public Overridable Property Hub_1st_Side_Projection() As String
        Get
            ' Slot 25 flags a side-1 projection that has no positive diameter. The projection test
            ' is "not zero", so a negative projection also counts as a hub. Example: projection
            ' 0.5 with diameter 0 sets the warning; projection 0.5 with diameter 2 clears it.
            If Not Me.m_dblHubProjectionSide(1) = 0 And Me.m_dblHubDiameterSide(1) <= 0 Then
                Me.strWarning(25) = "These is a hub projection on side 1 but no diameter."
            Else
                Me.strWarning(25) = ""
            End If
            Return Format(Me.m_dblHubProjectionSide(1), Me.strDecimals + Me.LengthUnits)
        End Get
        Set(ByVal Value As String)
            If Me.blnLocked = True Then Exit Property
            Dim Val As Double
            Dim blnSuccess As Boolean
            Default1.ExtractLinearValue(Value, Val, 4, Me.LengthUnits, blnSuccess)
            If blnSuccess = True Then Me.m_dblHubProjectionSide(1) = Val
        End Set
    End Property

    ''' <summary>
    ''' Defines the length of the hub on the second side.
    ''' </summary>
    <System.ComponentModel.Category("z Hub Data")> _
<System.ComponentModel.Description("Defines the length of the hub on the second side.")> _
   Public Overridable Property Hub_2nd_Side_Projection() As String
        Get
            ' Same check as for side 1, written to slot 26. dblHubProjectionSide(2) runs the same
            ' test into slot 37, so two slots track this condition.
            If Not Me.m_dblHubProjectionSide(2) = 0 And Me.m_dblHubDiameterSide(2) <= 0 Then
                Me.strWarning(26) = "There is a hub projection on side 2 but no diameter."
            Else
                Me.strWarning(26) = ""
            End If

            Return Format(Me.m_dblHubProjectionSide(2), Me.strDecimals + Me.LengthUnits)
        End Get
        Set(ByVal Value As String)
            If Me.blnLocked = True Then Exit Property
            Dim Val As Double
            Dim blnSuccess As Boolean
            Default1.ExtractLinearValue(Value, Val, 4, Me.LengthUnits, blnSuccess)
            If blnSuccess = True Then Me.m_dblHubProjectionSide(2) = Val
        End Set
    End Property

    ''' <summary>
    '''Defines the size chamfer at the end of the hub and the size of the fillet at the start of the hub.
    ''' </summary>
    <System.ComponentModel.Category("z Hub Data")> _
    <System.ComponentModel.Description("Defines the size chamfer at the end of the hub and the size of the fillet at the start of the hub.")> _
    Public Property Hub_1st_Side_Chamfer() As String
        Get
            ' The value goes into the fillet array. colHubRevolveEntities uses this single size
            ' both as the fillet radius at the hub root and as both legs of the chamfer at the hub
            ' end.
            Return Format(Me.m_dblHubFilletSide(1), Me.strDecimals + Me.LengthUnits)
        End Get
        Set(ByVal Value As String)
            If Me.blnLocked = True Then Exit Property
            Dim Val As Double
            Dim blnSuccess As Boolean
            Default1.ExtractLinearValue(Value, Val, 4, Me.LengthUnits, blnSuccess)
            If blnSuccess = True Then Me.m_dblHubFilletSide(1) = Val
        End Set
    End Property

    ''' <summary>
    ''' Defines the size chamfer at the end of the hub and the size of the fillet at the start of the hub.
    ''' </summary>
    <System.ComponentModel.Category("z Hub Data")> _
   <System.ComponentModel.Description("Defines the size chamfer at the end of the hub and the size of the fillet at the start of the hub.")> _
    Public Property Hub_2nd_Side_Chamfer() As String
        Get
            ' Side-2 counterpart of the previous property; it writes index 2 of the fillet array.
            Return Format(Me.m_dblHubFilletSide(2), Me.strDecimals + Me.LengthUnits)
        End Get
        Set(ByVal Value As String)
            If Me.blnLocked = True Then Exit Property
            Dim Val As Double
            Dim blnSuccess As Boolean
            Default1.ExtractLinearValue(Value, Val, 4, Me.LengthUnits, blnSuccess)
            If blnSuccess = True Then Me.m_dblHubFilletSide(2) = Val
        End Set
    End Property

    ''' <summary> Specifies the type of mounting, if any.</summary>
    <System.ComponentModel.Category("z Hub Data")> _
<System.ComponentModel.Description("Specifies the type of mounting, if any.")> _
   Public Property Mounting_Split_Taper_Bushing() As Bushing.MountingStyle
        Get
            Return Me.m_MountingStyle
        End Get
        Set(ByVal Value As Bushing.MountingStyle)
            If Me.blnLocked = True Then Exit Property
            ' Any MountingStyle value is accepted here; the Bushing lookups size it, and BLANK and
            ' colBushingRevolveEntities branch on it.
            Me.m_MountingStyle = Value
        End Set
    End Property

    ''' <summary> Specifies which side of the component the mounting is referenced.</summary>
    <System.ComponentModel.Category("z Hub Data")> _
     <System.ComponentModel.Description("Specifies which side of the component the mounting is referenced.")> _
    Public Property Mounting_Bushing_Side() As BushingSide
        Get
            Return Me.m_BushingSide
        End Get
        Set(ByVal Value As BushingSide)
            If Me.blnLocked = True Then Exit Property
            Me.m_BushingSide = Value
        End Set
    End Property


    ''' <summary>
    ''' Specifies if a standard set screw should be used with a keyway.  The set screw hole will only be created if a hub and keyway are also created.
    ''' </summary>
    <System.ComponentModel.Category("z Hub Data")> _
    <System.ComponentModel.Description("Specifies if a standard set screw should be used with a keyway.  The set screw hole will only be created if a hub and keyway are also created.")> _
    Public Property Standard_set_screw() As Boolean
        Get
            'validate variables
            If Me.m_blnSS = True Then
                ' VB's And binds tighter than Or, so the test reads: (side 1 has a positive
                ' diameter and projection) or (side 2 has both), and that result And a keyway
                ' other than Bore_only. And and Or do not short-circuit, so all four dblHub…Side
                ' getters run, and each refreshes its warning slot (27, 36, 28, 37) as a side
                ' effect. Example: side 1 with diameter 2, projection 0.5 and ANSI_Square_Keyway
                ' clears slot 40; the same hub with Bore_only sets it.
                If (Me.dblHubDiameterSide(1) > 0 And Me.dblHubProjectionSide(1) > 0 _
                    Or Me.dblHubDiameterSide(2) > 0 And Me.dblHubProjectionSide(2) > 0) _
                    And Me.Keyway <> BoreKeyway.Bore_only Then
                    ' A valid hub on either side together with a keyed bore clears slot 40.
                    Me.strWarning(40) = ""
                Else
                    'hub and keyway not correct
                    ' This is reached when there is no valid hub or the bore is Bore_only.
                    Me.strWarning(40) = "The standard set screw is set to true but a valid hub and/or a keyed bore is not specified."
                End If
            Else
                ' With the set screw off there is nothing to validate, so slot 40 is cleared
                ' whatever the hub and keyway state is.
                Me.strWarning(40) = ""
            End If

            Return Me.m_blnSS
        End Get
        Set(ByVal Value As Boolean)
            If Me.blnLocked = True Then Exit Property
            Me.m_blnSS = Value
        End Set
    End Property

    ''' <summary> Specifies the type of keyway, if any.</summary>
    <System.ComponentModel.Category("z Hub Data")> _
     <System.ComponentModel.Description("Specifies the type of keyway, if any.")> _
   Public Property Keyway() As BoreKeyway
        Get
            Return Me.m_Keyway
        End Get
        Set(ByVal Value As BoreKeyway)
            If Me.blnLocked = True Then Exit Property
            ' Changing the keyway does not update slot 40 here; the set-screw warning is
            ' recomputed the next time Standard_set_screw is read.
            Me.m_Keyway = Value
        End Set
    End Property


    ''' <summary>
    ''' Declared with upper bound 2, so indexes 0, 1 and 2 all exist; the side properties use 1 and
    ''' 2.
    ''' </summary>
    Private m_dblHubDiameterSide(2) As Double
    ''' <summary> Specifies the hub diameter for the current component.</summary>
    <System.ComponentModel.Category("z Hub Data")> _
    <System.ComponentModel.Description("Defines the diameter of the hub on the first side.")> _
   Public Overridable Property dblHubDiameterSide(ByVal Index As Short) As Double
        Get
            Dim Index1 As Short
            ' The warning slot is 27 + Index − 1, so side 1 uses 27 and side 2 uses 28, which
            ' Hub_2nd_Side_Diameter also writes. An Index of 0 maps to slot 26, the slot that
            ' Hub_2nd_Side_Projection writes.
            Index1 = 27 + Index - 1

            If Me.m_dblHubDiameterSide(Index) > 0 And Me.m_dblHubProjectionSide(Index) = 0 Then
                Me.strWarning(Index1) = "These is a hub diameter specified but no projection."
            Else
                Me.strWarning(Index1) = ""
            End If
            Return Me.m_dblHubDiameterSide(Index)
        End Get
        Set(ByVal Value As Double)
            ' No lock check and no validation; an Index outside 0 to 2 raises
            ' IndexOutOfRangeException, as in the getter.
            Me.m_dblHubDiameterSide(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Backing array for hub projections, with the same 0-to-2 layout. The Browsable(False)
    ''' attribute hides the accessor below from the property grid.
    ''' </summary>
    Private m_dblHubProjectionSide(2) As Double
    <System.ComponentModel.Browsable(False)> _
    Public Overridable Property dblHubProjectionSide(ByVal Index As Short) As Double
        Get
            Dim Index1 As Short
            ' Projection warnings go to slot 36 + Index − 1: 36 for side 1 and 37 for side 2.
            Index1 = 36 + Index - 1
            If Not Me.m_dblHubProjectionSide(Index) = 0 And Me.m_dblHubDiameterSide(Index) <= 0 Then
                Me.strWarning(Index1) = "These is a hub projection specified but no diameter."
            Else
                Me.strWarning(Index1) = ""
            End If
            Return Me.m_dblHubProjectionSide(Index)
        End Get
        Set(ByVal Value As Double)
            Me.m_dblHubProjectionSide(Index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Fillet and chamfer sizes by side; the accessor below has no warning logic and no lock check.
    ''' </summary>
    Private m_dblHubFilletSide(2) As Double
    Public Property dblHubFilletSide(ByVal Index As Short) As Double
        Get
            Return Me.m_dblHubFilletSide(Index)
        End Get
        Set(ByVal Value As Double)
            Me.m_dblHubFilletSide(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts from the default bore size in Default1.objOptions, read when the instance's field
    ''' initializers run.
    ''' </summary>
    Private m_dblBore As Double = Default1.objOptions.dblDefaultBoreSize
    ''' <summary>
    ''' Callers pass the owning component, as in dblBore(O). The getter returns m_dblBore, and the
    ''' setter writes it without a lock check.
    ''' </summary>
    Public Property dblBore(ByVal objMe As Object) As Double
        Get
            Dim B As Object = Nothing
            If B IsNot Nothing Then
                Try
                Catch exp As Exception
                    Return Me.m_dblBore
                End Try
                Select Case True
                    Case TypeOf B Is SplineInternal
                        objMe.dblBore(objMe) = B.dblMinorDiameter / B.Inch * objMe.Inch
                End Select
            End If
            Return Me.m_dblBore
        End Get
        Set(ByVal Value As Double)
            Me.m_dblBore = Value
        End Set
    End Property

    ''' <summary>
    ''' The default chamfer is 0.01 inch in model units, using Inch as it reads when the field
    ''' initializers run.
    ''' </summary>
    Private m_dblBoreChamfer As Double = 0.01 * Inch
    ''' <summary>
    ''' Per-side entity and sketch holders at indexes 0 to 2. NonSerialized keeps them out of the
    ''' formatter, and SerializeHubBore does not write them either, so they are not restored on
    ''' load.
    ''' </summary>
    <NonSerialized()> Private m_colHubEntities(2) As Collection
    <NonSerialized()> Private m_SketchRevolve(2) As SketchCI

    ''' <summary>
    ''' Returns a side-1 extent for the component. For a Bevel, a web under 0.001 selects the
    ''' apex-to-face distance; otherwise the extent is mounting distance minus side-1 hub projection
    ''' minus web. Any other component starts at half its face width and takes a larger value from
    ''' each side-1 joined child. Example: face width 1 and one side-1 child with width 0.6 and
    ''' tooth offset 0.4 give the larger of 0.5 and |0.4 + 0.3| = 0.7, so 0.7.
    ''' </summary>
    Public ReadOnly Property dblSide1(ByVal objMe As Object) As Double
        Get
            dblSide1 = 0
            Dim j As Object
            ' Children come from Formulas.GetChildJoinedObjects. objMe is late-bound, so members
            ' such as dblFaceWidth and SketchExtrudeTooth are resolved only at run time, and a
            ' missing member throws then.
            Dim b As Collection = Formulas.GetChildJoinedObjects(objMe)
            If TypeOf objMe Is Bevel Then
                Dim O As Bevel = objMe
                If O.dblWeb < 0.001 Then
                    dblSide1 = O.dblApexToFace
                Else
                    dblSide1 = O.dblMountingDistance - O.dblHubProjectionSide(1) - O.dblWeb
                End If

            Else
                dblSide1 = objMe.dblFaceWidth / 2
                For Each j In b
                    If j.Mate_Type = MateType.Joined_Part_Side_1 Then
                        ' Math.Abs makes a negative offset count by its magnitude when it is
                        ' compared with the current extent.
                        If dblSide1 < Math.Abs(objMe.SketchExtrudeTooth.Offset + j.dblFaceWidth / 2) Then
                            dblSide1 = Math.Abs(objMe.SketchExtrudeTooth.Offset + j.dblFaceWidth / 2)
                        End If
                    End If
                Next
            End If

        End Get
    End Property
    ''' <summary>
    ''' Side-2 extent: half the component face width, replaced by |half own face width + whole child
    ''' face width| for any larger side-2 joined child. Unlike dblSide1 there is no Bevel branch,
    ''' and the child's whole face width is added. Example: face width 1 and a side-2 child with
    ''' width 0.75 give the larger of 0.5 and 1.25, so 1.25.
    ''' </summary>
    Public ReadOnly Property dblSide2(ByVal objMe As Object) As Double
        Get
            dblSide2 = objMe.dblFaceWidth / 2
            Dim m As Object
            Dim b As Collection = Formulas.GetChildJoinedObjects(objMe)
            For Each m In b
                If m.Mate_Type = MateType.Joined_Part_Side_2 Then
                    If dblSide2 < Math.Abs(objMe.dblFaceWidth / 2 + m.dblFaceWidth) Then
                        dblSide2 = Math.Abs(objMe.dblFaceWidth / 2 + m.dblFaceWidth)
                    End If
                End If
            Next
        End Get
    End Property

    <Browsable(False)> _
    Public Property dblBoreChamfer() As Double
        Get
            Return Me.m_dblBoreChamfer
        End Get
        Set(ByVal Value As Double)
            Me.m_dblBoreChamfer = Value
        End Set
    End Property

#End Region

#Region "FUNCTIONS"

    ''' <summary>
    ''' Builds the side-1 shading diameter from three terms, combined pairwise through
    ''' Formulas.GreaterValue. The terms are the chamfered bore (bore + 2 × chamfer), the hub
    ''' diameter plus twice its fillet (only when the side-1 projection is nonzero), and the bushing
    ''' bore for the mounting style. Example: bore 1 with chamfer 0.01 gives 1.02; a hub of diameter
    ''' 2 with fillet 0.05 gives 2.1.
    ''' </summary>
    <Browsable(False)> Public Function dblShadingID1stSide(ByVal O As Object) As Double
        'side 1, left
        If O.Mounting_Bushing_Side = BushingSide.Bushing_on_1st_Side Then
        Else
        End If

        Dim a As Double
        If O.dblHubProjectionSide(1) <> 0 Then
            a = Formulas.GreaterValue(O.dblBore(O) + 2 * O.dblBoreChamfer, O.dblHubDiameterSide(1) + 2 * O.dblHubFilletSide(1))
        Else
            a = O.dblBore(O) + 2 * O.dblBoreChamfer
        End If
        Return Formulas.GreaterValue(a, O.bushing.dblBushingBore(O.Mounting_Split_Taper_Bushing, O.inch))
    End Function

    ''' <summary>
    ''' Side-2 counterpart, with the hub term built the same way from index 2. When the bushing is
    ''' on side 1, the bushing bore b is first narrowed to b − 2·b·sin(taper angle), that is b·(1 −
    ''' 2 sin θ). Otherwise the full bushing bore is used, as on side 1. Example: b = 2 with sin θ =
    ''' 0.05 gives 2 − 0.2 = 1.8.
    ''' </summary>
    <Browsable(False)> Public Function dblShadingID2ndSide(ByVal O As Object) As Double
        'side 2, right
        Dim a As Double
        Dim b As Double
        Dim c As Double
        If O.Mounting_Bushing_Side = BushingSide.Bushing_on_1st_Side Then
            If O.dblHubProjectionSide(2) <> 0 Then
                a = Formulas.GreaterValue(O.dblBore(O) + 2 * O.dblBoreChamfer, O.dblHubDiameterSide(2) + 2 * O.dblHubFilletSide(2))
            Else
                a = O.dblBore(O) + 2 * O.dblBoreChamfer
            End If
            c = O.dblFaceWidth + O.dblHubProjectionSide(1) + O.dblHubProjectionSide(2)
            b = O.bushing.dblBushingBore(O.Mounting_Split_Taper_Bushing, O.inch)
            b = b - Math.Sin(O.Bushing.dblTapperAngleRad(O.Mounting_Split_Taper_Bushing)) * 2 * b
            Return Formulas.GreaterValue(a, b)
        Else
            If O.dblHubProjectionSide(2) <> 0 Then
                a = Formulas.GreaterValue(O.dblBore(O) + 2 * O.dblBoreChamfer, O.dblHubDiameterSide(2) + 2 * O.dblHubFilletSide(2))
            Else
                a = O.dblBore(O) + 2 * O.dblBoreChamfer
            End If
            Return Formulas.GreaterValue(a, O.bushing.dblBushingBore(O.Mounting_Split_Taper_Bushing, O.inch))
        End If
    End Function

    ''' <summary>
    ''' Selects on the mounting style and returns Inch for every listed style, None included; a
    ''' style not listed leaves x at its default of 0.
    ''' </summary>
    <Browsable(False)> ReadOnly Property BLANK() As Double
        Get
            'function returns the inch size for the respective bushing
            Dim x As Double
            Select Case Mounting_Split_Taper_Bushing
                Case Bushing.MountingStyle.Bushing_1008_0_500_to_1_000_Bore ' square per cat checked 4/12/12
                    x = Inch
                Case Bushing.MountingStyle.Bushing_1108_0_500_to_1_125_Bore ' square per cat checked 4/12/12
                    x = Inch
                Case Bushing.MountingStyle.Bushing_1210_0_500_to_1_250_Bore ' square per cat checked 4/12/12
                    x = Inch
                Case Bushing.MountingStyle.Bushing_1215_0_500_to_1_250_Bore 'square per cat checked 4/12/12
                    x = Inch
                Case Bushing.MountingStyle.Bushing_1310_0_500_to_1_375_Bore 'square per cat checked 4/12/12
                    x = Inch
                Case Bushing.MountingStyle.Bushing_1610_0_500_to_1_625_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.Bushing_1615_0_500_to_1_625_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.Bushing_2012_0_500_to_2_000_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.Bushing_2517_0_500_to_2_500_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.Bushing_2525_0_750_to_2_500_Bore '  round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.Bushing_3020_0_938_to_3_000_Bore ' round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.Bushing_3030_0_938_to_3_000_Bore ' round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.Bushing_3535_1_188_to_3_500_Bore ' round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.Bushing_4040_1_438_to_4_000_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.Bushing_4545_1_938_to_4_500_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.Bushing_5050_2_312_to_5_000_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.B_Bushing_0_500_to_1_938_Bore ' square per cat
                    x = Inch
                Case Bushing.MountingStyle.E_Bushing_0_875_to_3_500_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.F_Bushing_1_000_to_4_000_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.G_Bushing_0_375_to_0_9375_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.H_Bushing_0_500_to_1_438_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.J_Bushing_1_250_to_4_500_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.JA_Bushing_0_375_to_1_250_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.None 'None
                    x = Inch
                Case Bushing.MountingStyle.P1_Bushing_0_750_to_1_438_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.P2_Bushing_1_125_to_1_375_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.Q1_Bushing_0_750_to_2_063_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.Q2_Bushing_1_000_to_2_063_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.R1_Bushing_1_125_to_2_813_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.R2_Bushing_1_375_to_2_813_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.S1_Bushing_1_688_to_3_188_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.S2_Bushing_1_875_to_3_188_Bore 'round, prelim. inch
                    x = Inch
                Case Bushing.MountingStyle.SD_Bushing_0_500_to_2_000_Bore 'square per cat no size
                    x = Inch
                Case Bushing.MountingStyle.SDS_Bushing_0_500_to_2_000_Bore 'square per cat no size
                    x = Inch
                Case Bushing.MountingStyle.SF_Bushing_0_500_to_2_938_Bore 'square per cat no size
                    x = Inch
                Case Bushing.MountingStyle.SH_Bushing_0_500_to_1_688_Bore ' square per cat 4/20/12
                    x = Inch
                Case Bushing.MountingStyle.SK_Bushing_0_500_to_2_625_Bore 'square per cat 4/19/12
                    x = Inch
                Case Bushing.MountingStyle.U0_Bushing_3_250_to_4_250_Bore 'round  prelim inch
                    x = Inch
                Case Bushing.MountingStyle.U1_Bushing_2_375_to_4_250_Bore 'round  prelim inch
                    x = Inch
                Case Bushing.MountingStyle.U2_Bushing_2_438_to_4_250_Bore 'round  prelim inch
                    x = Inch
                Case Bushing.MountingStyle.W1_Bushing_3_375_to_6_188_Bore 'round  prelim inch
                    x = Inch
            End Select
            Return x
        End Get
    End Property

    ''' <summary>
    ''' Looks up the keyseat height for a keyway standard and a bore. dblBore is in model units and
    ''' Inch converts between them: the bore is divided by Inch to search the inch tables, and the
    ''' result is multiplied back. The width is fetched first because the ANSI square height equals
    ''' it. Bore_only and bores outside a table's range return 0.
    ''' </summary>
    Public ReadOnly Property dblKeyHeight(ByVal Keyseat As BoreKeyway, ByVal dblBore As Double, ByVal Inch As Single) As Double
        Get
            'purpose: to receive the current keyway type and the shaft diameter
            'and return a valid keyseat height
            Dim HT As Double
            Dim WD As Double
            WD = Me.dblKeyWidth(Keyseat, dblBore, Inch)
            Select Case Keyseat
                ' WD is already scaled by Inch, so it is divided here and scaled again at the end,
                ' which makes the height equal the width.
                Case BoreKeyway.ANSI_Square_Keyway ' square = height = width
                    HT = WD / Inch
                ' Inch table for rectangular keys. Bores up to 0.3125 in fall through with HT at
                ' 0, and bores over 11 in match no branch. Example with Inch = 25.4: a bore of
                ' 25.4 is 1.0 in, which lands in the ≤ 1.25 band, so HT is 0.1875 in and the
                ' result is 4.7625.
                Case BoreKeyway.ANSI_Rectangular_Keyway ' rect  'table is defined in inches
                    If dblBore / Inch <= 0.4375 Then 'height
                        If dblBore / Inch > 0.3125 Then
                            HT = 0.09375
                        End If
                    ElseIf dblBore / Inch <= 0.5625 Then
                        HT = 0.09375
                    ElseIf dblBore / Inch <= 0.875 Then
                        HT = 0.125
                    ElseIf dblBore / Inch <= 1.25 Then
                        HT = 0.1875
                    ElseIf dblBore / Inch <= 1.375 Then
                        HT = 0.25
                    ElseIf dblBore / Inch <= 1.75 Then
                        HT = 0.25
                    ElseIf dblBore / Inch <= 2.25 Then
                        HT = 0.375
                    ElseIf dblBore / Inch <= 2.75 Then
                        HT = 0.4375
                    ElseIf dblBore / Inch <= 3.25 Then
                        HT = 0.5
                    ElseIf dblBore / Inch <= 3.75 Then
                        HT = 0.625
                    ElseIf dblBore / Inch <= 4.5 Then
                        HT = 0.75
                    ElseIf dblBore / Inch <= 5.5 Then
                        HT = 0.875
                    ElseIf dblBore / Inch <= 6.5 Then
                        HT = 1
                    ElseIf dblBore / Inch <= 7.5 Then
                        HT = 1.5
                    ElseIf dblBore / Inch <= 9 Then
                        HT = 1.5
                    ElseIf dblBore / Inch <= 11 Then
                        HT = 1.75
                    End If
                ' Table stored in inches. The first band also has a lower bound, so smaller bores
                ' return 0, and bores past the last threshold return 0 as well. Several
                ' neighbouring bands share one height.
                Case BoreKeyway.British_Metric_Keyway ' metric square/rect table is defined in metric units in inch
                    If dblBore / Inch < 0.31496062992125984 Then
                        If dblBore / Inch >= 0.2362204724409449 Then
                            HT = 0.07874015748031496
                        End If
                    ElseIf dblBore / Inch <= 0.3937007874015748 Then
                        HT = 0.11023622047244094
                    ElseIf dblBore / Inch <= 0.4724409448818898 Then
                        HT = 0.14173228346456693
                    ElseIf dblBore / Inch <= 0.6692913385826772 Then
                        HT = 0.1811023622047244
                    ElseIf dblBore / Inch <= 0.8661417322834646 Then
                        HT = 0.2204724409448819
                    ElseIf dblBore / Inch <= 1.1811023622047245 Then
                        HT = 0.25984251968503935
                    ElseIf dblBore / Inch <= 1.4960629921259843 Then
                        HT = 0.25984251968503935
                    ElseIf dblBore / Inch <= 1.7322834645669292 Then
                        HT = 0.25984251968503935
                    ElseIf dblBore / Inch <= 1.968503937007874 Then
                        HT = 0.2992125984251969
                    ElseIf dblBore / Inch <= 2.283464566929134 Then
                        HT = 0.33858267716535434
                    ElseIf dblBore / Inch <= 2.5590551181102366 Then
                        HT = 0.3464566929133859
                    ElseIf dblBore / Inch <= 2.952755905511811 Then
                        HT = 0.38582677165354334
                    ElseIf dblBore / Inch <= 3.346456692913386 Then
                        HT = 0.42519685039370086
                    ElseIf dblBore / Inch <= 3.7401574803149606 Then
                        HT = 0.42519685039370086
                    ElseIf dblBore / Inch <= 4.330708661417323 Then
                        HT = 0.5039370078740159
                    ElseIf dblBore / Inch <= 5.118110236220473 Then
                        HT = 0.5826771653543308
                    ElseIf dblBore / Inch <= 5.905511811023622 Then
                        HT = 0.6614173228346457
                    ElseIf dblBore / Inch <= 6.692913385826772 Then
                        HT = 0.7401574803149606
                    ElseIf dblBore / Inch <= 7.874015748031496 Then
                        HT = 0.8188976377952757
                    ElseIf dblBore / Inch <= 9.05511811023622 Then
                        HT = 0.8976377952755906
                    ElseIf dblBore / Inch <= 10.236220472440946 Then
                        HT = 0.9763779527559056
                    ElseIf dblBore / Inch <= 11.41732283464567 Then
                        HT = 0.9763779527559056
                    ElseIf dblBore / Inch <= 12.992125984251969 Then
                        HT = 1.1338582677165354
                    ElseIf dblBore / Inch <= 14.960629921259843 Then
                        HT = 1.2125984251968505
                    ElseIf dblBore / Inch <= 17.322834645669293 Then
                        HT = 1.3700787401574803
                    ElseIf dblBore / Inch <= 19.68503937007874 Then
                        HT = 1.535433070866142
                    End If
                ' Same threshold pattern as the British table, but with a higher lower bound on
                ' the first band, different heights and a much smaller largest bore; above that HT
                ' stays 0.
                Case BoreKeyway.DIN_6885_Keyway ' metric rectangular table is defined in metric units in inch
                    If dblBore / Inch < 0.31496062992125984 Then
                        If dblBore / Inch >= 0.2755905511811024 Then HT = 0.07874015748031496
                    ElseIf dblBore / Inch <= 0.3937007874015748 Then
                        HT = 0.11811023622047245
                    ElseIf dblBore / Inch <= 0.4724409448818898 Then
                        HT = 0.15748031496062992
                    ElseIf dblBore / Inch <= 0.6692913385826772 Then
                        HT = 0.1968503937007874
                    ElseIf dblBore / Inch <= 0.8661417322834646 Then
                        HT = 0.2362204724409449
                    ElseIf dblBore / Inch <= 1.1811023622047245 Then
                        HT = 0.2755905511811024
                    ElseIf dblBore / Inch <= 1.7322834645669292 Then
                        HT = 0.31496062992125984
                    ElseIf dblBore / Inch <= 1.968503937007874 Then
                        HT = 0.35433070866141736
                    ElseIf dblBore / Inch <= 2.283464566929134 Then
                        HT = 0.3937007874015748
                    ElseIf dblBore / Inch <= 2.5590551181102366 Then
                        HT = 0.4330708661417323
                    ElseIf dblBore / Inch <= 2.952755905511811 Then
                        HT = 0.4724409448818898
                    ElseIf dblBore / Inch <= 3.346456692913386 Then
                        HT = 0.5511811023622047
                    ElseIf dblBore / Inch <= 3.7401574803149606 Then
                        HT = 0.5511811023622047
                    ElseIf dblBore / Inch <= 4.330708661417323 Then
                        HT = 0.6299212598425197
                    ElseIf dblBore / Inch <= 5.118110236220473 Then
                        HT = 0.7086614173228347
                    ElseIf dblBore / Inch <= 5.905511811023622 Then
                        HT = 0.7874015748031497
                    End If
            End Select
            ' Converts the inch table value back to model units.
            Return HT * Inch
        End Get
    End Property

    ''' <summary>
    ''' Purpose: to receive the current keyway type and the shaft diameter
    ''' and return a valid keyseat width
    ''' </summary>
    ''' <param name="Keyseat">The keyway standard</param>
    ''' <returns>Valid Inch Length</returns>
    Public ReadOnly Property dblKeyWidth(ByVal Keyseat As BoreKeyway, ByVal dblBore As Double, ByVal Inch As Single) As Double
        Get
            'it determines if the value should return the inch table value or a metric value
            Dim WD As Double = 0
            ' Square and rectangular ANSI keyways share this width table; only their heights
            ' differ. Bores up to 0.3125 in and over 11 in give 0. Example with Inch = 1: a bore
            ' of 1.0 gets past ≤ 0.875 and lands in ≤ 1.25, giving 0.25; a bore of 2.0 gives 0.5.
            Select Case Keyseat
                Case BoreKeyway.ANSI_Square_Keyway, BoreKeyway.ANSI_Rectangular_Keyway ' square = height = width
                    If dblBore / Inch <= 0.4375 Then
                        If dblBore / Inch >= 0.3125 Then
                            WD = 0.09375 ' (3/32)
                        End If
                    ElseIf dblBore / Inch <= 0.5625 Then
                        WD = 0.125  '(1/8)
                    ElseIf dblBore / Inch <= 0.875 Then
                        WD = 0.1875 '(3/16)
                    ElseIf dblBore / Inch <= 1.25 Then
                        WD = 0.25 '(1/4)
                    ElseIf dblBore / Inch <= 1.375 Then
                        WD = 0.312 '(5/16)
                    ElseIf dblBore / Inch <= 1.75 Then
                        WD = 0.375 '(3/8)
                    ElseIf dblBore / Inch <= 2.25 Then
                        WD = 0.5 '(1/2)
                    ElseIf dblBore / Inch <= 2.75 Then
                        WD = 0.625 '(5/8)
                    ElseIf dblBore / Inch <= 3.25 Then
                        WD = 0.75 '(6/8)
                    ElseIf dblBore / Inch <= 3.75 Then
                        WD = 0.875 '(7/8)
                    ElseIf dblBore / Inch <= 4.5 Then
                        WD = 1 '(8/8)
                    ElseIf dblBore / Inch <= 5.5 Then
                        WD = 1.25 '(10/8)
                    ElseIf dblBore / Inch <= 6.5 Then
                        WD = 1.5 '(12/8)
                    ElseIf dblBore / Inch <= 7.5 Then
                        WD = 1.75 '(14/8)
                    ElseIf dblBore / Inch <= 9 Then
                        WD = 2 '(16/8)
                    ElseIf dblBore / Inch <= 11 Then
                        WD = 2.5 '(20/8)
                    ElseIf dblBore / Inch > 11 Then
                        WD = 0
                    End If
                ' Widths stored in inches. The explicit Else returns 0 above the last band, and a
                ' bore below the first band's lower bound also leaves WD at 0.
                Case BoreKeyway.British_Metric_Keyway ' metric square/rect table is defined in metric units in inch
                    If dblBore / Inch < 0.31496062992125984 Then
                        If dblBore / Inch >= 0.2362204724409449 Then
                            WD = 0.07874015748031496
                        End If
                    ElseIf dblBore / Inch <= 0.3937007874015748 Then
                        WD = 0.11811023622047245
                    ElseIf dblBore / Inch <= 0.4724409448818898 Then
                        WD = 0.15748031496062992
                    ElseIf dblBore / Inch <= 0.6692913385826772 Then
                        WD = 0.1968503937007874
                    ElseIf dblBore / Inch <= 0.8661417322834646 Then
                        WD = 0.2362204724409449
                    ElseIf dblBore / Inch <= 1.1811023622047245 Then
                        WD = 0.31496062992125984
                    ElseIf dblBore / Inch <= 1.4960629921259843 Then
                        WD = 0.3937007874015748
                    ElseIf dblBore / Inch <= 1.7322834645669292 Then
                        WD = 0.4724409448818898
                    ElseIf dblBore / Inch <= 1.968503937007874 Then
                        WD = 0.5511811023622047
                    ElseIf dblBore / Inch <= 2.283464566929134 Then
                        WD = 0.6299212598425197
                    ElseIf dblBore / Inch <= 2.5590551181102366 Then
                        WD = 0.7086614173228347
                    ElseIf dblBore / Inch <= 2.952755905511811 Then
                        WD = 0.7874015748031497
                    ElseIf dblBore / Inch <= 3.346456692913386 Then
                        WD = 0.8661417322834646
                    ElseIf dblBore / Inch <= 3.7401574803149606 Then
                        WD = 0.984251968503937
                    ElseIf dblBore / Inch <= 4.330708661417323 Then
                        WD = 1.1023622047244095
                    ElseIf dblBore / Inch <= 5.118110236220473 Then
                        WD = 1.2598425196850394
                    ElseIf dblBore / Inch <= 5.905511811023622 Then
                        WD = 1.4173228346456694
                    ElseIf dblBore / Inch <= 6.692913385826772 Then
                        WD = 1.5748031496062993
                    ElseIf dblBore / Inch <= 7.874015748031496 Then
                        WD = 1.7716535433070868
                    ElseIf dblBore / Inch <= 9.05511811023622 Then
                        WD = 1.968503937007874
                    ElseIf dblBore / Inch <= 10.236220472440946 Then
                        WD = 2.204724409448819
                    ElseIf dblBore / Inch <= 11.41732283464567 Then
                        WD = 2.4803149606299213
                    ElseIf dblBore / Inch <= 12.992125984251969 Then
                        WD = 2.7559055118110236
                    ElseIf dblBore / Inch <= 14.960629921259843 Then
                        WD = 3.1496062992125986
                    ElseIf dblBore / Inch <= 17.322834645669293 Then
                        WD = 3.5433070866141736
                    ElseIf dblBore / Inch <= 19.68503937007874 Then
                        WD = 3.937007874015748
                    Else
                        WD = 0
                    End If
                ' The DIN widths match the British width values band for band, except for the
                ' first band's lower bound; past the DIN table's last threshold the Else gives 0.
                Case BoreKeyway.DIN_6885_Keyway ' metric rect. table is defined in metric units in inch
                    If dblBore / Inch < 0.31496062992125984 Then
                        If dblBore / Inch >= 0.2755905511811024 Then WD = 0.07874015748031496
                    ElseIf dblBore / Inch <= 0.3937007874015748 Then
                        WD = 0.11811023622047245
                    ElseIf dblBore / Inch <= 0.4724409448818898 Then
                        WD = 0.15748031496062992
                    ElseIf dblBore / Inch <= 0.6692913385826772 Then
                        WD = 0.1968503937007874
                    ElseIf dblBore / Inch <= 0.8661417322834646 Then
                        WD = 0.2362204724409449
                    ElseIf dblBore / Inch <= 1.1811023622047245 Then
                        WD = 0.31496062992125984
                    ElseIf dblBore / Inch <= 1.4960629921259843 Then
                        WD = 0.3937007874015748
                    ElseIf dblBore / Inch <= 1.7322834645669292 Then
                        WD = 0.4724409448818898
                    ElseIf dblBore / Inch <= 1.968503937007874 Then
                        WD = 0.5511811023622047
                    ElseIf dblBore / Inch <= 2.283464566929134 Then
                        WD = 0.6299212598425197
                    ElseIf dblBore / Inch <= 2.5590551181102366 Then
                        WD = 0.7086614173228347
                    ElseIf dblBore / Inch <= 2.952755905511811 Then
                        WD = 0.7874015748031497
                    ElseIf dblBore / Inch <= 3.346456692913386 Then
                        WD = 0.8661417322834646
                    ElseIf dblBore / Inch <= 3.7401574803149606 Then
                        WD = 0.984251968503937
                    ElseIf dblBore / Inch <= 4.330708661417323 Then
                        WD = 1.1023622047244095
                    ElseIf dblBore / Inch <= 5.118110236220473 Then
                        WD = 1.2598425196850394
                    ElseIf dblBore / Inch <= 5.905511811023622 Then
                        WD = 1.4173228346456694
                    Else
                        WD = 0
                    End If
            End Select
            ' The width comes back in model units, so callers such as colKeyway and
            ' dblKeySetScrewSize receive it already scaled.
            Return WD * Inch

        End Get
    End Property

    ''' <summary>
    ''' Maps a keyseat width, already in model units, to a set-screw size. The width is rounded to 5
    ''' decimals and compared with inch thresholds multiplied by Inch. The chosen size is stored in
    ''' inches and multiplied by Inch on return. Bore_only, and widths past the last band, return 0.
    ''' </summary>
    Public ReadOnly Property dblKeySetScrewSize(ByVal Keyseat As BoreKeyway, ByVal dblKeyWidth As Double, ByVal Inch As Single) As Double
        'all contained values are stored in inch and the result is scaled by the Inch value
        Get
            ' mm = 25.4 / Inch, so n / mm is n millimetres in model units; the metric branch
            ' compares the width against those values.
            Dim OutPut As Double = 0, SSize As Double, mm As Single = 25.4 / Inch
            Select Case Keyseat
                Case BoreKeyway.ANSI_Square_Keyway, BoreKeyway.ANSI_Rectangular_Keyway ' square = height = width
                    SSize = Math.Round(dblKeyWidth, 5)
                    ' Each band mixes "<" tests with exact "=" tests for particular widths, and
                    ' the first test that matches wins. Example with Inch = 1: a width of 0.25
                    ' fails = 0.09375, < 0.125, < 0.1875 or = 0.19, and < 0.25, then passes <
                    ' 0.3125, giving 0.375. A width of 0.09375 matches the first test and gives
                    ' 0.19.
                    If SSize = 0.09375 * Inch Then
                        OutPut = 0.19 ' (3/32)
                    ElseIf SSize < 0.125 * Inch Then
                        OutPut = 0.19 ' (1/8)
                    ElseIf SSize < 0.1875 * Inch OrElse SSize = 0.19 * Inch Then
                        OutPut = 0.25 ' (3/16)
                    ElseIf SSize < 0.25 * Inch Then
                        OutPut = 0.3125 ' (1/4)
                    ElseIf SSize < 0.3125 * Inch OrElse SSize = 0.375 * Inch Then
                        OutPut = 0.375 ' (5/16)
                    ElseIf SSize < 0.5 * Inch OrElse SSize = 0.625 * Inch Then
                        OutPut = 0.5 ' (1/2)
                    ElseIf SSize < 0.75 * Inch Then
                        OutPut = 0.625 ' (3/4)
                    ElseIf SSize < 0.875 * Inch OrElse SSize = 1.0 * Inch Then
                        OutPut = 0.75 ' (7/8)
                    ElseIf SSize < 1.25 * Inch Then
                        OutPut = 0.875
                    ElseIf SSize < 1.5 * Inch OrElse SSize = 1.75 * Inch OrElse SSize = 2 * Inch Then
                        OutPut = 1
                    End If
                Case BoreKeyway.British_Metric_Keyway, BoreKeyway.DIN_6885_Keyway  ' metric square/rect table is defined in metric units in inch
                    ' British and DIN keyways share this table. Example with Inch = 1: a width of
                    ' 0.27559 is past 6 / mm and below 8 / mm, giving 0.31496.
                    SSize = Math.Round(dblKeyWidth, 5)
                    If SSize = 2 / mm Then
                        OutPut = 0.0984251968503937
                    ElseIf SSize < 3 / mm Then
                        OutPut = 0.1377952755905512
                    ElseIf SSize < 4 / mm Then
                        OutPut = 0.1968503937007874
                    ElseIf SSize < 5 / mm Then
                        OutPut = 0.2362204724409449
                    ElseIf SSize < 6 / mm Then
                        OutPut = 0.31496062992125984
                    ElseIf SSize < 8 / mm Then
                        OutPut = 0.31496062992125984
                    ElseIf SSize < 10 / mm Then
                        OutPut = 0.3937007874015748
                    ElseIf SSize < 12 / mm Then
                        OutPut = 0.4724409448818898
                    ElseIf SSize < 14 / mm Then
                        OutPut = 0.4724409448818898
                    ElseIf SSize < 16 / mm Then
                        OutPut = 0.4724409448818898
                    ElseIf SSize < 18 / mm Then
                        OutPut = 0.4724409448818898
                    ElseIf SSize < 20 / mm Then
                        OutPut = 0.6299212598425197
                    ElseIf SSize < 22 / mm Then
                        OutPut = 0.6299212598425197
                    ElseIf SSize < 25 / mm Then
                        OutPut = 0.7086614173228347
                    ElseIf SSize < 28 / mm Then
                        OutPut = 0.7086614173228347
                    ElseIf SSize < 32 / mm Then
                        OutPut = 0.7086614173228347
                    ElseIf SSize < 36 / mm Then
                        OutPut = 0.7874015748031497
                    ElseIf SSize < 40 / mm Then
                        OutPut = 0.7874015748031497
                    ElseIf SSize < 45 / mm Then
                        OutPut = 0.9448818897637796
                    ElseIf SSize < 50 / mm Then
                        OutPut = 0.9448818897637796
                    ElseIf SSize < 56 / mm Then
                        OutPut = 0.9448818897637796
                    ElseIf SSize < 63 / mm Then
                        OutPut = 0.9448818897637796
                    ElseIf SSize < 70 / mm Then
                        OutPut = 0.9448818897637796
                    ElseIf SSize < 80 / mm Then
                        OutPut = 0.9448818897637796
                    ElseIf SSize < 90 / mm Then
                        OutPut = 0.9448818897637796
                    ElseIf SSize < 100 / mm Then
                        OutPut = 0.9448818897637796
                    End If
            End Select
            ' Converts the inch table value to model units.
            Return OutPut * Inch
        End Get
    End Property


#Region "ENTITIES AND DIMENSIONS --  REVOLVE AROUND CENTER"
    'DEFAULT LOCATION FOR ALL ITEMS IS THE CENTER CLEAR BUSHING OR TAPER BUSHING
    ReadOnly Property colHubRevolveEntities(ByVal Index As Short, ByVal dblMid As Double) As Collection
        Get
            'VERTICAL CL ARE THE TOOTH LINES.  HORIZONTAL CL ARE SHAFT DATUM OR KEY SEAT CL.
            'the hub is only created where the diameter and the hub projection are not zero.
            'top = side 1, bottom = side 2

            If Me.dblHubDiameterSide(Index) < 0.001 Or Math.Round(Me.dblHubProjectionSide(Index), 3) = 0 Then Return Nothing

            ' Builds the closed half-profile of one hub, starting at x = dblMid and running out
            ' along the projection; intMultiplier mirrors x for side 2. The guard above returns
            ' Nothing when the diameter is under 0.001 or the projection rounds to 0 at three
            ' decimals. Its call to dblHubDiameterSide also refreshes that side's warning slot.
            Dim intMultiplier As Short = 1
            If Index = 2 Then intMultiplier = -1 'bottom point = side 2

            ' Sign follows the projection, so the fillet and chamfer offsets step the same way as
            ' the projection even when it is negative.
            Dim Sign As Short = 1
            If Me.dblHubProjectionSide(Index) < 0 Then Sign = -1
            Dim Line As New LineCI
            Dim LineA As New ArcByCSECI

            ' Entities are appended in path order, each starting where the previous one ended, and
            ' the last closes the loop. Example, side 1 with dblMid 0.5, diameter 2, projection
            ' 0.75 and fillet 0.05: arc (0.5, 1.05)→(0.55, 1.0) with centre (0.55, 1.05); top
            ' (0.55, 1.0)→(1.2, 1.0); chamfer →(1.25, 0.95); face →(1.25, 0); axis →(0.5, 0); root
            ' line →(0.5, 1.05).
            Dim XenEnt1st_fillet As New Collection

            'the profile flows from the starting point (0,0) out to the hub diameter, along the projection N,
            'down the hub face and back to (0,0). Always define the diameter of the hub and the projection with same sign.
            If Me.dblHubFilletSide(Index) > 0 Then
                'create an arc first to offset the arc from the line and maintain the diameter at the declared hub size
                XenEnt1st_fillet.Add(New ArcByCSECI)
                ' The arc starts on the component face at radius plus fillet and ends on the hub
                ' diameter one fillet along x, so the blend stays outside the hub and the cylinder
                ' keeps the declared diameter.
                LineA = XenEnt1st_fillet.Item(XenEnt1st_fillet.Count)
                LineA.Xs = intMultiplier * (dblMid + 0)
                LineA.Ys = Me.dblHubFilletSide(Index) + Me.dblHubDiameterSide(Index) / 2 '=d2
                'center is ( 0 , d2)
                LineA.Xe = intMultiplier * (dblMid + Me.dblHubFilletSide(Index) * Sign) '= f
                LineA.Ye = Me.dblHubDiameterSide(Index) / 2 '=d1
                LineA.Xc = intMultiplier * (dblMid + Me.dblHubFilletSide(Index) * Sign) '= f+0
                LineA.Yc = Me.dblHubFilletSide(Index) + Me.dblHubDiameterSide(Index) / 2 ' = f+d/2

                ' Direction is the product of the side multiplier and the projection sign, so it
                ' flips for side 2 and for a negative projection.
                LineA.Direction = intMultiplier * Sign

                LineA(0) = EntitiesCI.DimensionOrient.Diameter
                ' Dimension names carry the side index (HubFillet1, HubFillet2), which keeps the
                ' two hubs' dimensions apart.
                LineA.DimensionName(0) = "HubFillet" & Index.ToString
            End If

            'create a line which is(-N,d/2 - f) thru the length of the projection
            XenEnt1st_fillet.Add(New LineCI)
            Line = XenEnt1st_fillet.Item(XenEnt1st_fillet.Count)
            ' Without a fillet the top line starts at dblMid itself, since the fillet times Sign
            ' is 0.
            Line.Xs = intMultiplier * (dblMid + Me.dblHubFilletSide(Index) * Sign) '= f+0
            Line.Ys = Me.dblHubDiameterSide(Index) / 2 ' =d/2
            Line.Xe = intMultiplier * (dblMid + Me.dblHubProjectionSide(Index) - Me.dblHubFilletSide(Index) * Sign) '= N - f
            Line.Ye = Me.dblHubDiameterSide(Index) / 2 '=d / 2
            Line.Restraint(0) = EntitiesCI.Restraints.Horizontal

            ' The hub radius gets a vertical dimension named HubRadius plus the side index; the
            ' second dimension slot holds a tangent relation with partner 1.
            Line(0) = EntitiesCI.DimensionOrient.Vertical
            Line.DimensionPartner(0) = -1
            Line.DimensionName(0) = "HubRadius" & Index.ToString
            Line.DimX(0) = Line.Xe * 2
            Line.DimY(0) = Line.Ye * 2

            Line(1) = EntitiesCI.DimensionOrient.Tangent
            Line.DimensionPartner(1) = 1

            ' The chamfer uses the fillet size for both legs, one step along x and one down in y,
            ' so it is a 45-degree chamfer.
            If Me.dblHubFilletSide(Index) > 0 Then
                'create chamfer
                XenEnt1st_fillet.Add(New LineCI)
                Line = XenEnt1st_fillet.Item(XenEnt1st_fillet.Count)
                Line.Xs = intMultiplier * (dblMid + Me.dblHubProjectionSide(Index) - Me.dblHubFilletSide(Index) * Sign) '=N-f
                Line.Ys = Me.dblHubDiameterSide(Index) / 2 ' = d / 2
                Line.Xe = intMultiplier * (dblMid + Me.dblHubProjectionSide(Index)) ' = N
                Line.Ye = Me.dblHubDiameterSide(Index) / 2 - Me.dblHubFilletSide(Index) '=d / 2 - fillet

                Line(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                Line.DimensionName(0) = "HubChamferX" & Index.ToString
                Line(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                Line.DimensionName(1) = "HubChamferY" & Index.ToString
            End If

            'draw line from (N, d/2- f) to (N,0)
            XenEnt1st_fillet.Add(New LineCI)
            Line = XenEnt1st_fillet.Item(XenEnt1st_fillet.Count)
            Line.Xs = intMultiplier * (dblMid + Me.dblHubProjectionSide(Index)) ' = N
            ' The face line starts at d/2 − f; without a fillet that is d/2, so the face meets the
            ' top line directly.
            Line.Ys = Me.dblHubDiameterSide(Index) / 2 - Me.dblHubFilletSide(Index) '=d / 2 - f
            Line.Xe = intMultiplier * (dblMid + Me.dblHubProjectionSide(Index)) '=N
            Line.Ye = 0 '= 0
            Line.Restraint(0) = EntitiesCI.Restraints.Vertical

            Line(0) = EntitiesCI.DimensionOrient.Horizontal
            Line.DimensionPartner(0) = 0
            Line.DimensionName(0) = "HubFace" & Index.ToString
            Line.DimX(0) = Line.Xe * 2
            Line.DimY(0) = Line.Ye * 2

            'draw line from (N,0) to (0,0)
            XenEnt1st_fillet.Add(New LineCI)
            Line = XenEnt1st_fillet.Item(XenEnt1st_fillet.Count)
            ' Axis line from the hub end back to dblMid along y = 0, marked Fixed as the sketch's
            ' anchor.
            Line.Xs = intMultiplier * (dblMid + Me.dblHubProjectionSide(Index)) '= N
            Line.Ys = 0 '=0
            Line.Xe = intMultiplier * (dblMid + 0) '=0
            Line.Ye = 0 '=0
            Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            Line.Restraint(1) = EntitiesCI.Restraints.Fixed

            ' Closing line up the component face at dblMid to d/2 + f, where the arc starts.
            ' Without a fillet it stops at d/2, where the top line starts.
            XenEnt1st_fillet.Add(New LineCI)
            Line = XenEnt1st_fillet.Item(XenEnt1st_fillet.Count)
            Line.Xs = intMultiplier * (dblMid + 0) '=0
            Line.Ys = 0 '=0
            Line.Xe = intMultiplier * (dblMid + 0) '=0
            Line.Ye = Me.dblHubFilletSide(Index) + Me.dblHubDiameterSide(Index) / 2 '=d/2 + f
            Line.Restraint(0) = EntitiesCI.Restraints.Vertical

            Line(0) = EntitiesCI.DimensionOrient.Horizontal
            Line.DimensionPartner(0) = 0
            Line.DimensionName(0) = "HubComponentFace" & Index.ToString
            Line.DimX(0) = Line.Xe * 2
            Line.DimY(0) = Line.Ye * 2

            ' The tangent relation is added only when the fillet arc exists.
            If Me.dblHubFilletSide(Index) > 0 Then
                Line(1) = EntitiesCI.DimensionOrient.Tangent
                Line.DimensionPartner(1) = 5
            End If


            Return XenEnt1st_fillet

        End Get
    End Property


    ReadOnly Property colBoreCutRevolveEntities(ByVal s As Object, ByVal intWorm As Short) As Collection
        Get

            'purpose: to take in the object and receive a viable revolve profile for bushing, bore and its respective chamfers.
            'VERTICAL CL ARE THE TOOTH LINES.  HORIZONTAL CL ARE SHAFT DATUM OR KEY SEAT CL.

            Dim Line As New LineCI
            ' Builds the closed half-profile of the bore cut: an axis line, a vertical up at
            ' dblSide1, an optional chamfer, the bore or bushing-taper line, an optional end
            ' chamfer, and a vertical down at dblDimMountDistance. dblDimFaceWidth is the starting
            ' radius. dblBushingFaceDistance_Taper is the radius at the far end, reduced by the
            ' run length × tan(taper angle).
            Dim xenEnt1st_Chamfer As New Collection
            Dim dblChamfer As Double = s.dblBoreChamfer : Dim bln As Boolean = False
            Dim dblBushingOD As Double = s.Bushing.dblOD(s.Mounting_Split_Taper_Bushing, s.Inch)
            ' Starts from half the bushing bore for the mounting style; a zero here leads to the
            ' plain-bore fallback below.
            Dim dblDimFaceWidth As Double = s.Bushing.dblBushingBore(s.Mounting_Split_Taper_Bushing, s.Inch) / 2
            Dim dblBushingFaceDistance_Taper As Double = 0
            Dim dblBushingAngleTaperRad As Double = s.Bushing.dblTapperAngleRad(s.Mounting_Split_Taper_Bushing)
            Dim Side As Short = 1
            Dim dblSide1 As Double
            Dim dblDimMountDistance As Double

            Select Case True
                ' A Bevel runs from its side-1 extent, worked out as in dblSide1, to its mounting
                ' distance, and always negates the chamfer.
                Case TypeOf s Is Bevel
                    Dim d As Bevel = s
                    Side = 1
                    If d.dblWeb < 0.001 Then
                        dblSide1 = d.dblApexToFace
                    Else
                        dblSide1 = d.dblMountingDistance - d.dblHubProjectionSide(1) - d.dblWeb
                    End If
                    dblDimMountDistance = d.dblMountingDistance
                    ' Far-end radius = start radius − (dblSide1 − mount distance) × tan θ.
                    ' Example: radius 1, run 1.75 and tan θ = 0.02 give 0.965.
                    dblBushingFaceDistance_Taper = dblDimFaceWidth - (dblSide1 - dblDimMountDistance) * Math.Tan(dblBushingAngleTaperRad)
                    dblChamfer = -dblChamfer
                Case TypeOf s Is Spur
                    Dim d As Spur = s
                    ' When the bushing is on side 1, face-type spurs offset side 1 by the rack
                    ' pitch depth instead of half the face width and shorten the side-2 end by
                    ' half that depth.
                    If d.External_Internal_Rack = Spur.ExternalInternalRack.Face Then
                        If s.Mounting_Bushing_Side = BushingSide.Bushing_on_1st_Side Then
                            Side = -1
                            dblSide1 = s.dblHubProjectionSide(1) + d.dblPitchDepthRack
                            dblDimMountDistance = -(s.dblHubProjectionSide(2) - d.dblPitchDepthRack / 2)
                            dblBushingFaceDistance_Taper = dblDimFaceWidth - (dblSide1 - dblDimMountDistance) * Math.Tan(dblBushingAngleTaperRad)
                        Else
                            ' Bushing on side 2: the ends swap, so the profile starts on the
                            ' negative side, and the chamfer is negated so its step still moves
                            ' from the end toward the middle of the bore.
                            Side = 1
                            dblSide1 = -(s.dblHubProjectionSide(2) + s.dblFaceWidth / 2)
                            dblDimMountDistance = s.dblHubProjectionSide(1) + s.dblFaceWidth / 2
                            dblBushingFaceDistance_Taper = dblDimFaceWidth - (-dblSide1 + dblDimMountDistance) * Math.Tan(dblBushingAngleTaperRad)
                            dblChamfer = -dblChamfer
                        End If
                    Else
                        If s.Mounting_Bushing_Side = BushingSide.Bushing_on_1st_Side Then
                            Side = -1
                            dblSide1 = s.dblHubProjectionSide(1) + s.dblFaceWidth / 2
                            dblDimMountDistance = -(s.dblHubProjectionSide(2) + s.dblFaceWidth / 2)
                            dblBushingFaceDistance_Taper = dblDimFaceWidth - (dblSide1 - dblDimMountDistance) * Math.Tan(dblBushingAngleTaperRad)
                        Else
                            Side = 1
                            dblSide1 = -(s.dblHubProjectionSide(2) + s.dblFaceWidth / 2)
                            dblDimMountDistance = s.dblHubProjectionSide(1) + s.dblFaceWidth / 2
                            dblBushingFaceDistance_Taper = dblDimFaceWidth - (-dblSide1 + dblDimMountDistance) * Math.Tan(dblBushingAngleTaperRad)
                            dblChamfer = -dblChamfer
                        End If
                    End If

                Case Else
                    ' Other component types use the same two cases as a non-face spur. Example:
                    ' bushing on side 1, side-1 hub 0.5, side-2 hub 0.25 and face width 1 give
                    ' dblSide1 = 1.0, dblDimMountDistance = −0.75 and a run of 1.75.
                    If s.Mounting_Bushing_Side = BushingSide.Bushing_on_1st_Side Then
                        Side = -1
                        dblSide1 = s.dblHubProjectionSide(1) + s.dblFaceWidth / 2
                        dblDimMountDistance = -(s.dblHubProjectionSide(2) + s.dblFaceWidth / 2)
                        dblBushingFaceDistance_Taper = dblDimFaceWidth - (dblSide1 - dblDimMountDistance) * Math.Tan(dblBushingAngleTaperRad)
                    Else
                        Side = 1
                        dblSide1 = -(s.dblHubProjectionSide(2) + s.dblFaceWidth / 2)
                        dblDimMountDistance = s.dblHubProjectionSide(1) + s.dblFaceWidth / 2
                        dblBushingFaceDistance_Taper = dblDimFaceWidth - (-dblSide1 + dblDimMountDistance) * Math.Tan(dblBushingAngleTaperRad)
                        dblChamfer = -dblChamfer
                    End If
            End Select

            ' For intWorm 0 or 1 with no bushing radius, half the bore replaces it at both ends,
            ' so the cut is a straight cylinder. Any other intWorm takes the worm branch, which
            ' spans ± half the worm length and falls back to half the worm bore.
            If intWorm = 0 Or intWorm = 1 Then
                If dblBushingFaceDistance_Taper = 0.00001 Or dblDimFaceWidth = 0 Then
                    dblDimFaceWidth = s.dblbore(s) / 2
                    dblBushingFaceDistance_Taper = dblDimFaceWidth
                Else
                    bln = True
                End If
            Else
                dblSide1 = s.dblWormLength / 2
                dblDimMountDistance = -dblSide1
                If dblDimFaceWidth = 0 Or dblBushingFaceDistance_Taper = 0 Then
                    dblDimFaceWidth = s.dblWormBore / 2
                    dblBushingFaceDistance_Taper = dblDimFaceWidth
                Else
                    bln = True
                End If
            End If

            'here is the bore
            If Not (dblDimFaceWidth = 0 Or dblBushingFaceDistance_Taper = 0) Then
                ' If either radius is still zero, nothing is added and the collection comes back
                ' empty. Example with no bushing, bore 1, chamfer 0.01 and ends at 1.0 and −0.75:
                ' axis (−0.75, 0)→(1.0, 0); up to (1.0, 0.51); chamfer to (0.99, 0.5); bore to
                ' (−0.74, 0.5); chamfer to (−0.75, 0.51); down to (−0.75, 0).
                xenEnt1st_Chamfer.Add(New LineCI)
                Line = xenEnt1st_Chamfer.Item(xenEnt1st_Chamfer.Count)
                Line.Xs = dblDimMountDistance
                Line.Ys = 0
                Line.Xe = dblSide1
                Line.Ye = 0
                Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                Line.Restraint(1) = EntitiesCI.Restraints.Fixed

                xenEnt1st_Chamfer.Add(New LineCI)
                Line = xenEnt1st_Chamfer.Item(xenEnt1st_Chamfer.Count)
                Line.Xs = dblSide1
                Line.Ys = 0
                Line.Xe = dblSide1
                ' The first vertical reaches radius + |chamfer| so the chamfer line can slope from
                ' there down to the bore radius.
                Line.Ye = dblDimFaceWidth + Math.Abs(dblChamfer)
                Line.Restraint(0) = EntitiesCI.Restraints.Vertical
                Line(0) = EntitiesCI.DimensionOrient.Horizontal
                Line.DimensionPartner(0) = 0
                Line.DimensionName(0) = "BoreSide1"
                Line.DimX(0) = Line.Xe * 0.5
                Line.DimY(0) = Line.Ye * 0.5

                Line(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                Line.DimensionName(1) = "TaperSide1"
                Line.DimX(1) = Line.Xe * 2
                Line.DimY(1) = Line.Ye * 0.5

                ' A zero chamfer skips both chamfer lines, and the bore line then starts and ends
                ' directly on the two verticals.
                If Not dblChamfer = 0 Then
                    'Make chamfer at start of bore
                    xenEnt1st_Chamfer.Add(New LineCI)
                    Line = xenEnt1st_Chamfer.Item(xenEnt1st_Chamfer.Count)
                    Line.Xs = dblSide1
                    Line.Ys = dblDimFaceWidth + Math.Abs(dblChamfer)
                    Line.Xe = dblSide1 - dblChamfer
                    Line.Ye = dblDimFaceWidth
                    Line(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    Line.DimensionName(0) = "Chamfer1X"
                    Line(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    Line.DimensionName(1) = "Chamfer1Y"
                    Line.DimX(0) = Line.Xe * 1
                    Line.DimY(0) = Line.Ye * 2
                    Line.DimX(1) = Line.Xe * 2
                    Line.DimY(1) = Line.Ye * 1.2
                End If

                'bore or taper of the bushing
                xenEnt1st_Chamfer.Add(New LineCI)
                Line = xenEnt1st_Chamfer.Item(xenEnt1st_Chamfer.Count)
                ' This line carries the taper: it runs from the start radius to
                ' dblBushingFaceDistance_Taper. The two radii are equal in the fallback case or
                ' when the taper angle is 0.
                Line.Xs = dblSide1 - dblChamfer
                Line.Ys = dblDimFaceWidth
                Line.Xe = dblDimMountDistance + dblChamfer
                Line.Ye = dblBushingFaceDistance_Taper

                If Not dblChamfer = 0 Then
                    'chamfer at the end of the bore
                    xenEnt1st_Chamfer.Add(New LineCI)
                    Line = xenEnt1st_Chamfer.Item(xenEnt1st_Chamfer.Count)
                    Line.Xs = dblDimMountDistance + dblChamfer
                    Line.Ys = dblBushingFaceDistance_Taper
                    Line.Xe = dblDimMountDistance
                    Line.Ye = dblBushingFaceDistance_Taper + Math.Abs(dblChamfer)
                    ' The end chamfer is tied to entity 2 by perpendicular and equal relations
                    ' rather than getting named dimensions of its own.
                    Line(0) = EntitiesCI.DimensionOrient.Perpendicular
                    Line.DimensionPartner(0) = 2
                    Line(1) = EntitiesCI.DimensionOrient.Equal
                    Line.DimensionPartner(1) = 2
                End If

                xenEnt1st_Chamfer.Add(New LineCI)
                Line = xenEnt1st_Chamfer.Item(xenEnt1st_Chamfer.Count)
                Line.Xs = dblDimMountDistance
                Line.Ys = dblBushingFaceDistance_Taper + Math.Abs(dblChamfer)
                Line.Xe = dblDimMountDistance
                Line.Ye = 0
                Line.Restraint(0) = EntitiesCI.Restraints.Vertical
                Line(0) = EntitiesCI.DimensionOrient.Horizontal
                Line.DimensionPartner(0) = 0
                Line.DimensionName(0) = "BoreSide2"
                Line.DimX(0) = Line.Xs * 0.5
                Line.DimY(0) = Line.Ys * 0.5
                Line(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                Line.DimensionName(1) = "TaperSide2"
                Line.DimX(1) = Line.Xe * 2
                Line.DimY(1) = Line.Ye * 0.5
            End If

            Return xenEnt1st_Chamfer
        End Get
    End Property
    ReadOnly Property colBushingRevolveEntities(ByVal s As Object) As Collection
        Get


            'purpose: to return a drawing of the bushing profile as a collection
            Dim Xen_ent_collection_Bushing As New Collection

            ' Builds the bushing's closed half-profile from Bushing lookups for the mounting
            ' style, placed at the outer end of the hub on the bushing side. Every lookup takes
            ' the style and Inch, so the sizes come back in model units.
            Dim dblNewBushingLength As Double = s.Bushing.dblUnderCutWidth(s.Mounting_Split_Taper_Bushing, s.Inch)
            Dim dblNewBushingFillet As Double = s.Bushing.dblFillet(s.Mounting_Split_Taper_Bushing, s.Inch)
            Dim dblNewBushingRadi As Double = s.Bushing.dblOD(s.Mounting_Split_Taper_Bushing, s.Inch)
            Dim dblNewBushingBore As Double = s.Bushing.dblBushingBore(s.Mounting_Split_Taper_Bushing, s.Inch)


            ' A zero bushing bore returns an empty collection, not Nothing as
            ' colHubRevolveEntities does.
            If dblNewBushingBore = 0 Then Return Xen_ent_collection_Bushing

            Dim dblSmallTaperID As Double = dblNewBushingBore - dblNewBushingFillet * 2
            Dim dblSmallID As Double = s.Bushing.dblSmallEnd(s.Mounting_Split_Taper_Bushing, s.Inch)
            Dim flangeThickness As Double = s.Bushing.dblFlangeThickness(s.Mounting_Split_Taper_Bushing, s.Inch)
            ' The taper length is dblLength minus the flange thickness and the undercut width.
            Dim BushingLength As Double = s.Bushing.dblLength(s.Mounting_Split_Taper_Bushing, s.Inch) - flangeThickness - dblNewBushingLength
            Dim multip As Short = 1 : Dim start_point As Double = 0
            Dim Line As New LineCI
            ' start_point is the distance from the centre to the hub end on the bushing side (hub
            ' projection + half face width). multip flips x, so a side-1 bushing is built from
            ' +start_point and a side-2 bushing from −start_point. Example: side-1 hub 0.5 and
            ' face width 1 give start_point 1.0.
            If s.Mounting_Bushing_Side = BushingSide.Bushing_on_1st_Side Then
                multip = -1
                start_point = s.dblHubProjectionSide(1) + s.dblFaceWidth / 2
            Else
                multip = 1
                start_point = s.dblHubProjectionSide(2) + s.dblFaceWidth / 2
            End If

            ' Styles whose MountingStyle value is at or above B_Bushing_0_500_to_1_938_Bore get a
            ' flange outline. This depends on the numeric order of the MountingStyle enum, so
            ' inserting members can move styles across this boundary.
            If s.Mounting_Split_Taper_Bushing >= Bushing.MountingStyle.B_Bushing_0_500_to_1_938_Bore Then
                Xen_ent_collection_Bushing.Add(New LineCI)
                Line = Xen_ent_collection_Bushing.Item(Xen_ent_collection_Bushing.Count)
                ' Flange path: a vertical at the outer flange face up to OD/2 − fillet, a
                ' 45-degree corner of the fillet size, the OD line, the opposite corner, and a
                ' drop at the inner flange face to the small taper radius. It then steps across to
                ' the hub end and rises to the bushing bore radius.
                Line.Xs = (-start_point - dblNewBushingLength - flangeThickness) * multip
                Line.Ys = 0
                Line.Xe = (-start_point - dblNewBushingLength - flangeThickness) * multip
                Line.Ye = dblNewBushingRadi / 2 - dblNewBushingFillet
                Line.Restraint(0) = EntitiesCI.Restraints.Vertical
                Line(0) = EntitiesCI.DimensionOrient.Horizontal
                Line.DimensionPartner(0) = 0

                Xen_ent_collection_Bushing.Add(New LineCI)
                Line = Xen_ent_collection_Bushing.Item(Xen_ent_collection_Bushing.Count)
                Line.Xs = (-start_point - dblNewBushingLength - flangeThickness) * multip
                Line.Ys = dblNewBushingRadi / 2 - dblNewBushingFillet
                Line.Xe = (-start_point - dblNewBushingLength - flangeThickness + dblNewBushingFillet) * multip
                Line.Ye = dblNewBushingRadi / 2

                Xen_ent_collection_Bushing.Add(New LineCI)
                Line = Xen_ent_collection_Bushing.Item(Xen_ent_collection_Bushing.Count)
                Line.Xs = (-start_point - dblNewBushingLength - flangeThickness + dblNewBushingFillet) * multip
                Line.Ys = dblNewBushingRadi / 2
                Line.Xe = (-start_point - dblNewBushingLength - dblNewBushingFillet) * multip
                Line.Ye = dblNewBushingRadi / 2
                Line.Restraint(0) = EntitiesCI.Restraints.Horizontal

                Xen_ent_collection_Bushing.Add(New LineCI)
                Line = Xen_ent_collection_Bushing.Item(Xen_ent_collection_Bushing.Count)
                Line.Xs = (-start_point - dblNewBushingLength - dblNewBushingFillet) * multip
                Line.Ys = dblNewBushingRadi / 2
                Line.Xe = (-start_point - dblNewBushingLength) * multip
                Line.Ye = dblNewBushingRadi / 2 - dblNewBushingFillet

                Xen_ent_collection_Bushing.Add(New LineCI)
                Line = Xen_ent_collection_Bushing.Item(Xen_ent_collection_Bushing.Count)
                Line.Xs = (-start_point - dblNewBushingLength) * multip
                Line.Ys = dblNewBushingRadi / 2 - dblNewBushingFillet
                Line.Xe = (-start_point - dblNewBushingLength) * multip
                Line.Ye = dblSmallTaperID / 2
                Line.Restraint(0) = EntitiesCI.Restraints.Vertical

                Xen_ent_collection_Bushing.Add(New LineCI)
                Line = Xen_ent_collection_Bushing.Item(Xen_ent_collection_Bushing.Count)
                Line.Xs = (-start_point - dblNewBushingLength) * multip
                Line.Ys = dblSmallTaperID / 2
                Line.Xe = -start_point * multip
                Line.Ye = dblSmallTaperID / 2
                Line.Restraint(0) = EntitiesCI.Restraints.Horizontal

                Xen_ent_collection_Bushing.Add(New LineCI)
                Line = Xen_ent_collection_Bushing.Item(Xen_ent_collection_Bushing.Count)
                Line.Xs = -start_point * multip
                Line.Ys = dblSmallTaperID / 2
                Line.Xe = -start_point * multip 'sometimes the same value as first line x1 coordinate
                Line.Ye = dblNewBushingBore / 2
                Line.Restraint(0) = EntitiesCI.Restraints.Vertical
            Else
                ' Styles without a flange start with a single vertical at the hub end, from the
                ' axis up to the bushing bore radius.
                Xen_ent_collection_Bushing.Add(New LineCI)
                Line = Xen_ent_collection_Bushing.Item(Xen_ent_collection_Bushing.Count)
                Line.Xs = -start_point * multip
                Line.Ys = 0
                Line.Xe = -start_point * multip 'sometimes the same value as first line x1 coordinate
                Line.Ye = dblNewBushingBore / 2
                Line.Restraint(0) = EntitiesCI.Restraints.Vertical
            End If

            ' Taper line from the bushing bore radius at the hub end to the small-end radius,
            ' BushingLength further along toward the component.
            Xen_ent_collection_Bushing.Add(New LineCI)
            Line = Xen_ent_collection_Bushing.Item(Xen_ent_collection_Bushing.Count)
            Line.Xs = -start_point * multip 'sometimes the same value as first line x1 coordinate
            Line.Ys = dblNewBushingBore / 2
            Line.Xe = (BushingLength - start_point) * multip
            Line.Ye = dblSmallID / 2


            Xen_ent_collection_Bushing.Add(New LineCI)
            Line = Xen_ent_collection_Bushing.Item(Xen_ent_collection_Bushing.Count)
            Line.Xs = (BushingLength - start_point) * multip
            Line.Ys = dblSmallID / 2
            Line.Xe = (BushingLength - start_point) * multip
            Line.Ye = 0
            Line.Restraint(0) = EntitiesCI.Restraints.Vertical

            ' Axis line back to x = −undercut − flange − start_point (times multip), where the
            ' flanged outline began.
            Xen_ent_collection_Bushing.Add(New LineCI)
            Line = Xen_ent_collection_Bushing.Item(Xen_ent_collection_Bushing.Count)
            Line.Xs = (BushingLength - start_point) * multip
            Line.Ys = 0
            Line.Xe = (-dblNewBushingLength - flangeThickness - start_point) * multip
            Line.Ye = 0
            Line.Restraint(0) = EntitiesCI.Restraints.Horizontal

            'if you ever get face width reference problems its because this is hard code
            Return Xen_ent_collection_Bushing

        End Get
    End Property

    ReadOnly Property colBushingKeyway(ByVal objCom As Object, ByVal intWorm As Short) As Collection
        Get

            Dim Xen As New Collection
            Dim Line As New LineCI
            Dim dblBushingAngle As Single = 0

            Return Nothing
        End Get
    End Property
    ReadOnly Property colKeyway(ByVal objCom As Object, ByVal intWorm As Short) As Collection
        Get
            ' Builds the keyseat outline in the bore cross-section, for the component (intWorm 0
            ' or 1) or for its worm (intWorm 2). Any other intWorm value, or Bore_only, returns an
            ' empty collection.
            Dim Xen As New Collection
            Dim Line As New LineCI
            Dim dblKeyAngle As Single = 0
            Dim blnKeyway As Boolean = False
            Select Case intWorm 'local
                Case 0, 1
                    If objCom.Keyway <> HubBore.BoreKeyway.Bore_only Then blnKeyway = True
                Case 2 'worm
                    If objCom.Keyway_Worm <> HubBore.BoreKeyway.Bore_only Then blnKeyway = True
            End Select

            If blnKeyway Then
                'START KEY SEAT
                Dim dblOutSide As Double, dblOutSideY As Double, dblInSide1 As Double, dblInSide1Y As Double
                Dim dblInSide2 As Double, dblInSide2Y As Double, dblOutSide2 As Double, dblOutSide2Y As Double
                Dim intCutter As Short
                Dim dblKeyWidth As Double, dblKeyHeight As Double, dblDiameter As Double
                'transfer the widths to local variables
                'Local or worm variables.
                If intWorm = 0 Or intWorm = 1 Then
                    ' Height and width come from objCom's own lookups for its keyway and bore; the
                    ' worm branch uses Keyway_Worm and dblWormBore instead.
                    dblKeyHeight = objCom.dblKeyHeight(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch)
                    dblKeyWidth = objCom.dblKeyWidth(objCom.Keyway, objCom.dblBore(objCom), objCom.Inch)
                    dblDiameter = Me.dblBore(objCom)
                ElseIf intWorm = 2 Then
                    dblKeyHeight = objCom.dblKeyHeight(objCom.Keyway_Worm, objCom.dblWormBore, objCom.Inch)
                    dblKeyWidth = objCom.dblKeyWidth(objCom.Keyway_Worm, objCom.dblWormBore, objCom.Inch)
                    dblDiameter = objCom.dblWormBore
                End If
                ' intCutter holds the keyway enum as a Short so the Select below can test it
                ' whichever source it came from.
                If intWorm = 2 Then intCutter = objCom.Keyway_Worm Else intCutter = objCom.Keyway
                'First, find the outer most intersection of the keyseat and the shaft. (dblOutSide)
                '(Exceptions: ANSI code assumes tolerance for the fit. That is not compensated for by this program)
                Select Case intCutter
                    Case HubBore.BoreKeyway.British_Metric_Keyway
                        ' British keyseats centre the key height on the bore circle: the outer
                        ' edge is at D/2 + h/2 and the inner edge at D/2 − h/2.
                        dblOutSide = dblKeyHeight / 2 + dblDiameter / 2
                        dblInSide1 = dblOutSide - dblKeyHeight
                        dblInSide2 = dblOutSide - dblKeyHeight
                        dblOutSide2 = dblOutSide
                    Case Else
                        ' Other standards measure from the chord where the key sides meet the
                        ' bore, x = √((D/2)² − (w/2)²), then add h/2. Example, ANSI square on a
                        ' 1.0 bore at Inch = 1: w = h = 0.25, √0.234375 ≈ 0.48412, so outside ≈
                        ' 0.60912 and inside ≈ 0.35912. A width larger than the bore makes the
                        ' root negative, and Math.Sqrt returns NaN.
                        dblOutSide = Math.Sqrt((dblDiameter / 2) ^ 2 - (dblKeyWidth / 2) ^ 2) + dblKeyHeight / 2
                        dblInSide1 = dblOutSide - dblKeyHeight
                        dblInSide2 = dblInSide1
                        dblOutSide2 = dblOutSide
                End Select

                'the sides of the keyway
                dblOutSideY = dblKeyWidth / 2
                ' The corners sit at y = ±w/2, so the key is a rectangle between the inside and
                ' outside x values.
                dblInSide1Y = dblKeyWidth / 2
                dblInSide2Y = -dblKeyWidth / 2
                dblOutSide2Y = -dblKeyWidth / 2

                'key position angle
                If objCom.Keyway_Position = KeywayPos.On_Tooth_Center Then
                    ' On_Tooth_Center rotates all four corners about the origin through
                    ' RotatePointDBL. The angle is π / number of teeth, half a tooth pitch in
                    ' radians, divided by DegToRad. Example: 20 teeth give π/20 ≈ 0.15708 before
                    ' the division.
                    dblKeyAngle = (Math.PI / objCom.intNumberOfTeeth) / DegToRad
                    'rotate the corners of the key
                    DrawRoutines.RotatePointDBL(dblOutSide, dblOutSideY, 0, 0, dblKeyAngle)
                    DrawRoutines.RotatePointDBL(dblInSide1, dblInSide1Y, 0, 0, dblKeyAngle)
                    DrawRoutines.RotatePointDBL(dblInSide2, dblInSide2Y, 0, 0, dblKeyAngle)
                    DrawRoutines.RotatePointDBL(dblOutSide2, dblOutSide2Y, 0, 0, dblKeyAngle)
                End If

                'no dimensions
                Xen.Add(New LineCI)
                ' Fixed construction line along +x to twice the outside distance, used as the
                ' horizontal reference; it is not rotated with the corners.
                Line = Xen.Item(Xen.Count)
                Line.Xs = 0
                Line.Ys = 0
                Line.Xe = (dblOutSide) * 2
                Line.Ye = 0
                Line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                Line.Restraint(1) = EntitiesCI.Restraints.Fixed
                Line.Construction = True


                ' The four sides run outside → inside 1 → inside 2 → outside 2 → outside, closing
                ' the rectangle. KeyWidth1, KeyInside, KeyWidth2 and KeyOutside name their length
                ' dimensions.
                Xen.Add(New LineCI)
                Line = Xen.Item(Xen.Count)
                Line.Xs = dblOutSide
                Line.Ys = dblOutSideY
                Line.Xe = dblInSide1
                Line.Ye = dblInSide1Y
                Line(0) = EntitiesCI.DimensionOrient.FreeLengthAngle
                Line.DimensionPartner(0) = 0
                Line.DimensionName(0) = "KeyWidth1"
                Line.DimX(0) = Line.Xe * 2
                Line.DimY(0) = Line.Ye * 2

                Line(1) = EntitiesCI.DimensionOrient.FreeLengthAngle
                Line.DimensionPartner(1) = 1
                Line.DimensionName(1) = "KeyAngle"
                Line.DimX(1) = Line.Xe * 2
                Line.DimY(1) = Line.Ye * 2

                'opposite side needs to be coordinated to the first side line so side 2 does not flip flop anywhere
                Xen.Add(New LineCI)
                Line = Xen.Item(Xen.Count)
                Line.Xs = dblInSide1
                Line.Ys = dblInSide1Y
                Line.Xe = dblInSide2
                Line.Ye = dblInSide2Y
                Line(0) = EntitiesCI.DimensionOrient.FreeLengthAngle
                Line.DimensionPartner(0) = 0
                Line.DimensionName(0) = "KeyInside"
                Line.DimX(0) = Line.Xe * 2
                Line.DimY(0) = Line.Ye * 2
                Line(1) = EntitiesCI.DimensionOrient.Perpendicular
                Line.DimensionPartner(1) = 1

                Xen.Add(New LineCI)
                Line = Xen.Item(Xen.Count)
                Line.Xs = dblInSide2
                Line.Ys = dblInSide2Y
                Line.Xe = dblOutSide2
                Line.Ye = dblOutSide2Y
                Line(0) = EntitiesCI.DimensionOrient.FreeLengthAngle
                Line.DimensionPartner(0) = 0
                Line.DimensionName(0) = "KeyWidth2"
                Line.DimX(0) = Line.Xe * 2
                Line.DimY(0) = Line.Ye * 2
                Line(1) = EntitiesCI.DimensionOrient.Perpendicular
                Line.DimensionPartner(1) = 1

                Xen.Add(New LineCI)
                Line = Xen.Item(Xen.Count)
                Line.Xs = dblOutSide2
                Line.Ys = dblOutSide2Y
                Line.Xe = dblOutSide
                Line.Ye = dblOutSideY
                Line(0) = EntitiesCI.DimensionOrient.FreeLengthAngle
                Line.DimensionPartner(0) = 0
                Line.DimensionName(0) = "KeyOutside"
                Line.DimX(0) = Line.Xe * 2
                Line.DimY(0) = Line.Ye * 2
                Line(1) = EntitiesCI.DimensionOrient.Perpendicular
                Line.DimensionPartner(1) = 3
            End If

            Return Xen

        End Get
    End Property
#End Region

    ''' <summary>
    ''' Retrieve the distance the key seat is above the face of the gear.  This is used for setting the blank diameter for the gear.
    ''' </summary>
    ''' <returns>Return the height of the KeySeat from the base of the bore.
    ''' </returns>
    <Browsable(False)> ReadOnly Property dblKeyOutside() As Double
        Get
            'returns the distance from 0 to the top of the key.
            Dim blnKeyway As Boolean = False
            ' Repeats colKeyway's outer-edge formula for this component's own keyway and bore,
            ' without rotation. A height of 0 (bore outside the table) returns 0 before the square
            ' root is taken. Example: ANSI square on a 1.0 bore at Inch = 1 gives ≈ 0.60912.
            If Not Me.Keyway = BoreKeyway.Bore_only Then blnKeyway = True
            If blnKeyway Then
                Dim dblHeight As Double, dblWidth As Double
                dblHeight = Me.dblKeyHeight(Me.Keyway, Me.dblBore(Me), Me.Inch)
                dblWidth = Me.dblKeyWidth(Me.Keyway, Me.dblBore(Me), Me.Inch)


                If dblHeight = 0 Then Return 0
                Select Case Me.Keyway 'local
                    Case BoreKeyway.British_Metric_Keyway
                        Return dblHeight / 2 + Me.dblBore(Me) / 2
                    Case Else
                        Return Math.Sqrt((Me.dblBore(Me) / 2) ^ 2 - (dblWidth / 2) ^ 2) + dblHeight / 2
                End Select
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Retrieve the bottom of the KeySeat once cut into the bore.
    ''' </summary>
    ''' <returns>Return the distance from 0 to the base of the keyway.</returns>
    <Browsable(False)> ReadOnly Property dblKeyInside() As Double
        Get
            'returns the distance from 0 to the base of the key.
            Dim blnKeyway As Boolean = False
            ' The inner edge is the outside value minus the height, ≈ 0.35912 for the same
            ' 1.0-bore example. When the height, width or bore is 0, it returns half of
            ' dblKeyOutside instead; with a height of 0 that is 0.
            If Not Me.Keyway = BoreKeyway.Bore_only Then blnKeyway = True
            If blnKeyway Then
                Dim dblHeight As Double, dblWidth As Double
                dblHeight = Me.dblKeyHeight(Me.Keyway, Me.dblBore(Me), Me.Inch)
                dblWidth = Me.dblKeyWidth(Me.Keyway, Me.dblBore(Me), Me.Inch)
                If dblHeight = 0 Or dblWidth = 0 Or Me.dblBore(Me) = 0 Then
                    Return Me.dblKeyOutside / 2
                Else
                    Return (Me.dblKeyOutside - dblHeight)
                End If
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' The DXF does not have a set angle for a keyway, so we are assuming a horizontal keyway.
    ''' </summary>
    ''' <returns>Always return 0 since we assume a standard horizontal keyway.</returns>
    <Browsable(False)> ReadOnly Property dblKeywayAngle() As Double
        Get
            'dxf does not have a set angle, so we are assuming a horizontal key way
            Return 0
        End Get
    End Property
#End Region
End Class
