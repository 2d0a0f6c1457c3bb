' Supplies GearBelt's pitch-circle sketch and its choice enums, a property-grid converter that
' lists belt widths for a belt's pitch, a serializable set of flags that builds annotation text,
' and a module of gear-load routines. In the grid, the converter finds the GearBelt being shown,
' reads its Belt_Pitch and returns the fixed width strings for that pitch. The widths must
' therefore be kept in step with the BeltPitch members. Option Strict Off lets Object values, such
' as grid selections and Collection items, be assigned to typed variables without casts.
Option Strict Off
Option Explicit On

Partial Public Class GearBelt
    Inherits HubBore

    ''' <summary>
    ''' NonSerialized keeps these collections out of serialized GearBelt data.
    ''' </summary>
    <NonSerialized()> Private m_colToothEntities As Collection
    <NonSerialized()> Private m_colAuxiliarySketch As Collection

    'Public WriteOnly Property colToothEntities(ByVal blnForDXF As Boolean) As Collection
    '    Set(ByVal Value As Collection)
    '        m_colToothEntities = Value
    '    End Set
    'End Property

    <System.ComponentModel.Browsable(False)> Public Property colAuxiliarySketch() As Collection
        Get
            ' Each read builds a new one-circle Collection from the current dblPitchDiameter
            ' rather than returning m_colAuxiliarySketch, so the circle always matches the latest
            ' pitch diameter.
            Dim colSketch As New Collection
            Dim objCircle As New CircleCI
            Dim sngInch As Single = Inch

            colSketch.Add(New CircleCI)
            ' Collection is 1-based and Count is 1 after the single Add, so this takes back the
            ' circle just added. Without Option Strict the Object item converts to CircleCI
            ' implicitly, replacing the instance created in the declaration.
            objCircle = colSketch(colSketch.Count)
            objCircle.Xc = 0
            objCircle.Yc = 0
            objCircle.Zc = 0
            ' The circle's diameter and both dimension coordinates take the same value. For
            ' example, a 2.0 pitch diameter gives Diameter, DimX(0) and DimY(0) all equal to 2.0.
            objCircle.Diameter = dblPitchDiameter
            objCircle.DimensionName(0) = "PitchDiameter"
            ' Slot 0 of CircleCI's default indexed property pairs with DimensionName(0) to give a
            ' diameter dimension. Slot 1 below is a concentric relation whose DimensionPartner is
            ' set to 0.
            objCircle(0) = EntitiesCI.DimensionOrient.Diameter
            objCircle.DimX(0) = dblPitchDiameter
            objCircle.DimY(0) = dblPitchDiameter
            objCircle.Construction = True
            objCircle(1) = EntitiesCI.DimensionOrient.Concentric
            objCircle.DimensionPartner(1) = 0

            Return colSketch
        End Get
        Set(ByVal Value As Collection)
            m_colAuxiliarySketch = Value
        End Set
    End Property

    ''' <summary>
    ''' Values are not contiguous: inch pitches use 1 to 6, and the metric families start at 10, 20,
    ''' 30, 40 and 50. Code must not assume the members are consecutive. Any new member also needs a
    ''' Case in BeltWidthClass.GetStandardValues, or no width list is built for it.
    ''' </summary>
    Enum BeltPitch
        'Select one of the following belt standards then select a belt width:
        XL_Pitch_0_200in = 1
        MXL_Pitch_0_080in = 2
        XXL_Pitch_0_0816in = 3
        L_Pitch_0_375in = 4
        H_Pitch_0_500in = 5
        XH_Pitch_0_875in = 6

        ' METRIC: BEGIN ' 
        HTS_5mm = 10
        HTS_8mm = 11
        HTS_14mm = 12
        HTS_20mm = 13
        HTD_3mm = 20
        HTD_5mm = 21
        HTD_8mm = 22
        HTD_14mm = 23
        T_2_5_Form_SE_DIN_7721 = 30
        T_5_Form_SE_DIN_7721 = 31
        T_10_Form_SE_DIN_7721 = 32
        T_20_Form_SE_DIN_7721 = 33
        T_2_5_Form_N_DIN_7721 = 34
        T_5_Form_N_DIN_7721 = 35
        T_10_Form_N_DIN_7721 = 36
        T_20_Form_N_DIN_7721 = 37
        Gates_PowerGrip_GT_2mm = 40
        Gates_PowerGrip_GT_3mm = 41
        Gates_PowerGrip_GT_5mm = 42
        Gates_PowerGrip_GT_8mm = 43
        Gates_PowerGrip_GT_14mm = 44
        Gates_PolyChain_GT_8mm = 50
        Gates_PolyChain_GT_14mm = 51
        ' METRIC: End
    End Enum

    ''' <summary>
    ''' No_Flange is 0, so a field of this type that is never set means no flange, even though
    ''' Standard_Flange is listed first.
    ''' </summary>
    Public Enum FlangeCreation
        'Select how to create the flange for this major diameter. 
        Standard_Flange = 1
        No_Flange = 0
        Cast_Flange = 2
        Single_Cast_Flange = 3
    End Enum


    ''' <summary>
    ''' Maximum is 0, so an unset field of this type selects Maximum.
    ''' </summary>
    Public Enum TeethToPattern
        'Select how many teeth to create. 
        Maximum = 0
        First_10 = 1
        None = 2
    End Enum

End Class

''' <summary>
''' A type converter that turns a string property into a drop-down of belt widths. The list depends
''' on the Belt_Pitch of the GearBelt currently in a grid.
''' </summary>
Public Class BeltWidthClass
    Inherits System.ComponentModel.StringConverter

    ''' <summary>
    ''' Returning True tells the property grid to offer a list of standard values instead of a plain
    ''' text box.
    ''' </summary>
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Builds the width list fresh on each call, so changing Belt_Pitch changes the choices the
    ''' next time the drop-down opens.
    ''' </summary>
    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        Dim objGearBelt As GearBelt

        ' When the main grid shows an Options object, or anything other than a GearBelt, the
        ' GearBelt is read from the add-gear-belt dialog's grid. Only a GearBelt selected in the
        ' main grid is used directly. Option Strict Off allows the Object selection to be assigned
        ' to GearBelt without a cast.
        If TypeOf (Startup.objDraleLor.grdData.SelectedObject) Is Options Then
            objGearBelt = Default1.objAddGearBelt.grdAddComponent.SelectedObject
        Else
            If TypeOf (Startup.objDraleLor.grdData.SelectedObject) Is GearBelt Then
                objGearBelt = Startup.objDraleLor.grdData.SelectedObject
            Else
                objGearBelt = Default1.objAddGearBelt.grdAddComponent.SelectedObject
            End If
        End If

        ' Starts as Nothing, and each Case sizes it with ReDim. ReDim takes the upper bound, not
        ' the count: ReDim(4) gives five slots, 0 to 4, as in the MXL case.
        Dim iMetricLeadScrewTPI() As String = Nothing

        ' Every BeltPitch member has a Case. Some Cases cover two members, such as HTS_14mm with
        ' HTD_14mm, and the SE and N forms of each T pitch. Identical lists also appear under
        ' separate Cases, for example HTS_8mm, HTD_8mm and Gates_PowerGrip_GT_8mm. Changing one of
        ' those does not change the others.
        Select Case objGearBelt.Belt_Pitch
            Case GearBelt.BeltPitch.MXL_Pitch_0_080in
                ReDim iMetricLeadScrewTPI(4)

                iMetricLeadScrewTPI(0) = "0.125in Belt Width"
                iMetricLeadScrewTPI(1) = "0.188in Belt Width"
                iMetricLeadScrewTPI(2) = "0.250in Belt Width"
                iMetricLeadScrewTPI(3) = "0.313in Belt Width"
                iMetricLeadScrewTPI(4) = "0.375in Belt Width"

            Case GearBelt.BeltPitch.XXL_Pitch_0_0816in
                ReDim iMetricLeadScrewTPI(3)

                iMetricLeadScrewTPI(0) = "0.125in Belt Width"
                iMetricLeadScrewTPI(1) = "0.188in Belt Width"
                iMetricLeadScrewTPI(2) = "0.250in Belt Width"
                iMetricLeadScrewTPI(3) = "0.625in Belt Width"

            Case GearBelt.BeltPitch.XL_Pitch_0_200in
                ReDim iMetricLeadScrewTPI(1)

                iMetricLeadScrewTPI(0) = "0.250in Belt Width"
                iMetricLeadScrewTPI(1) = "0.375in Belt Width"

            Case GearBelt.BeltPitch.L_Pitch_0_375in
                ReDim iMetricLeadScrewTPI(2)

                iMetricLeadScrewTPI(0) = "0.500in Belt Width"
                iMetricLeadScrewTPI(1) = "0.750in Belt Width"
                iMetricLeadScrewTPI(2) = "1.000in Belt Width"

            Case GearBelt.BeltPitch.H_Pitch_0_500in
                ReDim iMetricLeadScrewTPI(4)

                iMetricLeadScrewTPI(0) = "0.750in Belt Width"
                iMetricLeadScrewTPI(1) = "1.000in Belt Width"
                iMetricLeadScrewTPI(2) = "1.500in Belt Width"
                iMetricLeadScrewTPI(3) = "2.000in Belt Width"
                iMetricLeadScrewTPI(4) = "3.000in Belt Width"

            Case GearBelt.BeltPitch.XH_Pitch_0_875in
                ReDim iMetricLeadScrewTPI(2)

                iMetricLeadScrewTPI(0) = "2.000in Belt Width"
                iMetricLeadScrewTPI(1) = "3.000in Belt Width"
                iMetricLeadScrewTPI(2) = "4.000in Belt Width"

            Case GearBelt.BeltPitch.HTS_5mm  ' Pitch = 5mm
                ReDim iMetricLeadScrewTPI(1)

                iMetricLeadScrewTPI(0) = "15mm Belt Width"
                iMetricLeadScrewTPI(1) = "25mm Belt Width"

            Case GearBelt.BeltPitch.HTS_8mm  ' Pitch = 8mm
                ReDim iMetricLeadScrewTPI(3)

                iMetricLeadScrewTPI(0) = "20mm Belt Width"
                iMetricLeadScrewTPI(1) = "30mm Belt Width"
                iMetricLeadScrewTPI(2) = "50mm Belt Width"
                iMetricLeadScrewTPI(3) = "85mm Belt Width"

            Case GearBelt.BeltPitch.HTS_14mm, GearBelt.BeltPitch.HTD_14mm  ' Pitch = 14mm
                ReDim iMetricLeadScrewTPI(4)

                iMetricLeadScrewTPI(0) = "40mm Belt Width"
                iMetricLeadScrewTPI(1) = "55mm Belt Width"
                iMetricLeadScrewTPI(2) = "85mm Belt Width"
                iMetricLeadScrewTPI(3) = "115mm Belt Width"
                iMetricLeadScrewTPI(4) = "170mm Belt Width"

            Case GearBelt.BeltPitch.HTS_20mm  ' Pitch = 20mm
                ReDim iMetricLeadScrewTPI(4)

                iMetricLeadScrewTPI(0) = "115mm Belt Width"
                iMetricLeadScrewTPI(1) = "170mm Belt Width"
                iMetricLeadScrewTPI(2) = "230mm Belt Width"
                iMetricLeadScrewTPI(3) = "290mm Belt Width"
                iMetricLeadScrewTPI(4) = "340mm Belt Width"

            Case GearBelt.BeltPitch.HTD_3mm  ' Pitch = 3mm
                ReDim iMetricLeadScrewTPI(1)

                iMetricLeadScrewTPI(0) = "9mm Belt Width"
                iMetricLeadScrewTPI(1) = "15mm Belt Width"

            Case GearBelt.BeltPitch.HTD_5mm  ' Pitch = 5mm
                ReDim iMetricLeadScrewTPI(2)

                iMetricLeadScrewTPI(0) = "9mm Belt Width"
                iMetricLeadScrewTPI(1) = "15mm Belt Width"
                iMetricLeadScrewTPI(2) = "25mm Belt Width"

            Case GearBelt.BeltPitch.HTD_8mm  ' Pitch = 8mm
                ReDim iMetricLeadScrewTPI(3)

                iMetricLeadScrewTPI(0) = "20mm Belt Width"
                iMetricLeadScrewTPI(1) = "30mm Belt Width"
                iMetricLeadScrewTPI(2) = "50mm Belt Width"
                iMetricLeadScrewTPI(3) = "85mm Belt Width"

            Case GearBelt.BeltPitch.T_2_5_Form_SE_DIN_7721, GearBelt.BeltPitch.T_2_5_Form_N_DIN_7721  ' Pitch = 2.5mm
                ReDim iMetricLeadScrewTPI(2)

                iMetricLeadScrewTPI(0) = "4mm Belt Width"
                iMetricLeadScrewTPI(1) = "6mm Belt Width"
                iMetricLeadScrewTPI(2) = "10mm Belt Width"

            Case GearBelt.BeltPitch.T_5_Form_SE_DIN_7721, GearBelt.BeltPitch.T_5_Form_N_DIN_7721  ' Pitch = 5mm
                ReDim iMetricLeadScrewTPI(3)

                iMetricLeadScrewTPI(0) = "6mm Belt Width"
                iMetricLeadScrewTPI(1) = "10mm Belt Width"
                iMetricLeadScrewTPI(2) = "16mm Belt Width"
                iMetricLeadScrewTPI(3) = "25mm Belt Width"

            Case GearBelt.BeltPitch.T_10_Form_SE_DIN_7721, GearBelt.BeltPitch.T_10_Form_N_DIN_7721  ' Pitch = 10mm
                ReDim iMetricLeadScrewTPI(3)

                iMetricLeadScrewTPI(0) = "16mm Belt Width"
                iMetricLeadScrewTPI(1) = "25mm Belt Width"
                iMetricLeadScrewTPI(2) = "32mm Belt Width"
                iMetricLeadScrewTPI(3) = "50mm Belt Width"

            Case GearBelt.BeltPitch.T_20_Form_SE_DIN_7721, GearBelt.BeltPitch.T_20_Form_N_DIN_7721  ' Pitch = 20mm
                ReDim iMetricLeadScrewTPI(3)

                iMetricLeadScrewTPI(0) = "32mm Belt Width"
                iMetricLeadScrewTPI(1) = "50mm Belt Width"
                iMetricLeadScrewTPI(2) = "75mm Belt Width"
                iMetricLeadScrewTPI(3) = "100mm Belt Width"

            Case GearBelt.BeltPitch.Gates_PowerGrip_GT_2mm  ' Pitch = 2mm
                ReDim iMetricLeadScrewTPI(2)

                iMetricLeadScrewTPI(0) = "4mm Belt Width"
                iMetricLeadScrewTPI(1) = "6mm Belt Width"
                iMetricLeadScrewTPI(2) = "9mm Belt Width"

            Case GearBelt.BeltPitch.Gates_PowerGrip_GT_3mm  ' Pitch = 3mm
                ReDim iMetricLeadScrewTPI(2)

                iMetricLeadScrewTPI(0) = "6mm Belt Width"
                iMetricLeadScrewTPI(1) = "9mm Belt Width"
                iMetricLeadScrewTPI(2) = "15mm Belt Width"

            Case GearBelt.BeltPitch.Gates_PowerGrip_GT_5mm  ' Pitch = 5mm
                ReDim iMetricLeadScrewTPI(2)

                iMetricLeadScrewTPI(0) = "9mm Belt Width"
                iMetricLeadScrewTPI(1) = "15mm Belt Width"
                iMetricLeadScrewTPI(2) = "25mm Belt Width"

            Case GearBelt.BeltPitch.Gates_PowerGrip_GT_8mm  ' Pitch = 8mm
                ReDim iMetricLeadScrewTPI(3)

                iMetricLeadScrewTPI(0) = "20mm Belt Width"
                iMetricLeadScrewTPI(1) = "30mm Belt Width"
                iMetricLeadScrewTPI(2) = "50mm Belt Width"
                iMetricLeadScrewTPI(3) = "85mm Belt Width"

            Case GearBelt.BeltPitch.Gates_PowerGrip_GT_14mm  ' Pitch = 14mm
                ReDim iMetricLeadScrewTPI(4)

                iMetricLeadScrewTPI(0) = "40mm Belt Width"
                iMetricLeadScrewTPI(1) = "55mm Belt Width"
                iMetricLeadScrewTPI(2) = "85mm Belt Width"
                iMetricLeadScrewTPI(3) = "115mm Belt Width"
                iMetricLeadScrewTPI(4) = "170mm Belt Width"

            Case GearBelt.BeltPitch.Gates_PolyChain_GT_8mm  ' Pitch = 8mm
                ReDim iMetricLeadScrewTPI(3)

                iMetricLeadScrewTPI(0) = "12mm Belt Width"
                iMetricLeadScrewTPI(1) = "21mm Belt Width"
                iMetricLeadScrewTPI(2) = "36mm Belt Width"
                iMetricLeadScrewTPI(3) = "62mm Belt Width"

            Case GearBelt.BeltPitch.Gates_PolyChain_GT_14mm  ' Pitch = 14mm
                ReDim iMetricLeadScrewTPI(4)

                iMetricLeadScrewTPI(0) = "20mm Belt Width"
                iMetricLeadScrewTPI(1) = "37mm Belt Width"
                iMetricLeadScrewTPI(2) = "68mm Belt Width"
                iMetricLeadScrewTPI(3) = "90mm Belt Width"
                iMetricLeadScrewTPI(4) = "125mm Belt Width"

        End Select

        ' The strings keep the order they were stored in, and the drop-down shows them in that
        ' order.
        Return New System.ComponentModel.TypeConverter.StandardValuesCollection(iMetricLeadScrewTPI)
    End Function

    ''' <summary>
    ''' True makes the list exclusive, so the grid accepts only one of the listed width strings and
    ''' not typed text.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

End Class

''' <summary>
''' Flags that choose which GearBelt values are written into a CAD document's annotation. They are
''' serializable so the choices can be saved.
''' </summary>
<Serializable()> Public Class AnnotationGearBelt

    ''' <summary>
    ''' With these defaults only Belt Pitch and Number of Teeth are annotated. Belt_Width and
    ''' Pitch_Diameter start False as the Boolean default.
    ''' </summary>
    Private m_blnNumberofTeeth As Boolean = True
    Private m_blnBeltPitch As Boolean = True
    Private m_blnBeltWidth As Boolean
    Private m_blnPitchDiameter As Boolean

    Private m_blnAlpha As Boolean = True
    Private m_blnBeta As Boolean = True
    Private m_blnGamma As Boolean = True
    Private m_blnDelta As Boolean = True
    Private m_blnEpsilon As Boolean = True
    Private m_blnZeta As Boolean = True
    Private m_blnEta As Boolean = True
    Private m_blnTheta As Boolean = True

    ''' <summary>
    ''' Description and Category place each flag under "Annotation Selector" in a property grid,
    ''' with the shared help text.
    ''' </summary>
    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document."), System.ComponentModel.Category("Annotation Selector")> Public Property Number_of_Teeth() As Boolean
        Get
            Return m_blnNumberofTeeth
        End Get
        Set(ByVal Value As Boolean)
            m_blnNumberofTeeth = Value
        End Set
    End Property

    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document."), System.ComponentModel.Category("Annotation Selector")> Public Property Belt_Pitch() As Boolean
        Get
            Return m_blnBeltPitch
        End Get
        Set(ByVal Value As Boolean)
            m_blnBeltPitch = Value
        End Set
    End Property

    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document."), System.ComponentModel.Category("Annotation Selector")> Public Property Belt_Width() As Boolean
        Get
            Return m_blnBeltWidth
        End Get
        Set(ByVal Value As Boolean)
            m_blnBeltWidth = Value
        End Set
    End Property

    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document."), System.ComponentModel.Category("Annotation Selector")> Public Property Pitch_Diameter() As Boolean
        Get
            Return m_blnPitchDiameter
        End Get
        Set(ByVal Value As Boolean)
            m_blnPitchDiameter = Value
        End Set
    End Property

    ''' <summary>
    ''' Appends one line per enabled flag, in a fixed order: Belt Pitch, Belt Width, Number of
    ''' Teeth, Pitch Diameter. This order differs from the declaration order. Each line is the
    ''' padded label passed through Default1.CadCase, then strHeader, then the item name in double
    ''' quotes, then CRLF. With every flag False it returns an empty string.
    ''' </summary>
    Public Function CreateAnnotationString(ByVal strHeader As String) As String
        Dim strString As String = ""
        Dim strIncludeSpacing As String = ""

        ' Labels are padded with spaces to 20 characters. For example, "Belt Pitch:" has 11
        ' characters and gains 9 spaces, so the header text lines up for every item.
        Dim shtPadding As Short = 20

        ' The tripled quotes in the literal produce the item name wrapped in literal double-quote
        ' characters, such as "Belt Pitch", after strHeader.
        If Belt_Pitch = True Then strString += Default1.CadCase("Belt Pitch:".PadRight(shtPadding)) & strHeader & """Belt Pitch""" & vbCrLf
        If Belt_Width = True Then strString += Default1.CadCase("Belt Width:".PadRight(shtPadding)) & strHeader & """Belt Width""" & vbCrLf
        If Number_of_Teeth = True Then strString += Default1.CadCase("Number of Teeth:".PadRight(shtPadding)) & strHeader & """Number of Teeth""" & vbCrLf
        If Pitch_Diameter = True Then strString += Default1.CadCase("Pitch Diameter:".PadRight(shtPadding)) & strHeader & """Pitch Diameter""" & vbCrLf

        Return strString
    End Function

End Class

''' <summary>
''' Each Sub here has an empty body, so a call returns at once and changes nothing.
''' </summary>
Module GearToothLoads

    Public Sub MassValues()
    End Sub

    Public Sub ForcetoAccelerateSystem()
    End Sub

    Public Sub ErrorInAction()
    End Sub

    Public Sub HighSpeed()
    End Sub

    Public Sub CalcOfElasticityFactors()
    End Sub

    Public Sub DeflectionOfGearTeeth()
    End Sub

    Public Sub DeflectionOfShafts()
    End Sub

    Public Sub ResilientCouplings()
    End Sub

    Public Sub SurfaceDurabilityStress()
    End Sub

    Public Sub FilletTensileStress()
    End Sub

    Public Sub BearingLoad()
    End Sub

    Public Sub OptimumSpurGearSizingforStandardToothForm()
    End Sub

End Module
