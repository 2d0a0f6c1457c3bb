' Holds the program's user settings in one serializable object. Browsable properties carry
' category and description attributes for a property grid, and the others are used from code only.
' Most properties just read or write a field. The display toggles also set the matching menu
' checks on the main form objDraleLor, and Image_Quality applies smoothing to that form's drawing
' surface, so the form must exist before those setters run. Text-valued properties format numbers
' for display and parse input through Default1 helpers, with range checks. The class also keeps a
' most-recent-first file list that it shows in ten menu items, and it compares this build's
' revision against a downloaded text file.
Imports System.IO
Imports NorlaTo.Options
Imports NorlaTo.Default1
Imports NorlaTo.Formulas

''' <summary>
''' The class is marked Serializable, so its private fields, not its properties, make up the saved
''' state. Renaming a field or changing its type therefore changes what older saved data maps onto.
''' </summary>
<Serializable()> Public Class Options

    Private m_InvolutePrecision As Options.InvolutePrecision = Options.InvolutePrecision.Medium
    Private m_SmoothingMode As Options.Smoothing = Options.Smoothing.HighQuality
    ''' <summary>
    ''' These six fields each choose the average, maximum or minimum of one spline dimension for the
    ''' CAD model. In all four MMC enums the value 0 means average, so a zeroed field reads as
    ''' average.
    ''' </summary>
    Private m_MMCext As MMCext = MMCext.Use_Average_Actual_Tooth_Thickness
    Private m_MMCint As MMCint = MMCint.Use_Average_Actual_Space_Width
    Private m_MMCminorDiaExt As MMCminorDia = MMCminorDia.Use_Average_Minor_Diameter
    Private m_MMCmajorDiaExt As MMCmajorDia = MMCmajorDia.Use_Average_Major_Diameter
    Private m_MMCminorDiaInt As MMCminorDia = MMCminorDia.Use_Average_Minor_Diameter
    Private m_MMCmajorDiaInt As MMCmajorDia = MMCmajorDia.Use_Average_Major_Diameter

    Private m_BGColor As Color = Color.White
    Private m_clrPitchLine As Color = Color.Brown
    Private m_clrBaseLine As Color = Color.Brown
    ''' <summary>
    ''' In MouseDragSpeed and AnimationSpeed the stored number grows as the named speed falls. For
    ''' example, Slow is 8 and Fast is 2 for dragging.
    ''' </summary>
    Private m_MouseDragSpeed As MouseDragSpeed = MouseDragSpeed.Medium
    Private m_AnimationSpeed As AnimationSpeed = AnimationSpeed.Medium
    Private m_ShadedSideNear As ShadedSide = ShadedSide.Light_Shading
    Private m_ShadedSideFar As ShadedSide = ShadedSide.No_Shading
    ''' <summary>
    ''' Intensity values run from 80 for Light to 250 for Very_heavy.
    ''' </summary>
    Private m_PitchLineIntensity As Intensity = Intensity.Light
    Private m_BaseLineIntensity As Intensity = Intensity.Light
    ''' <summary>
    ''' This number has no unit of its own. Default_Bore_Size prints it with whichever unit
    ''' m_DefaultUnits selects at that moment, and it does no conversion.
    ''' </summary>
    Private m_dblDefaultBoreSize As Double = 0.5

    Private m_blnShowLineOfAction As Boolean = True
    Private m_blnShowXYReadout As Boolean = True
    Private m_blnShowAssemblyReadout As Boolean = True
    Private m_blnShowWarningsReadout As Boolean = True
    Private m_blnShowHobTip As Boolean = False
    ''' <summary>
    ''' With no initializer, this field starts False, as do the other Boolean fields below that have
    ''' none.
    ''' </summary>
    Private m_blnShowOverUnderPins As Boolean

    ''' <summary>
    ''' Both template fields start as Nothing. While they are empty, the template getters build a
    ''' default path instead.
    ''' </summary>
    Private m_strTemplateFilePart As String
    Private m_strTemplateFileAssembly As String

    Private m_clrActivePartColor As Color = Color.Blue
    Private m_clrDefaultPart As Color = Color.Gray
    Private m_LineWeight As LineWeight = LineWeight.Normal
    Private m_blnCollapseGridonStartup As Boolean = False
    Private m_strModelPath As String
    Private m_blnConstrainInvolute As Boolean = True
    ''' <summary>
    ''' Spin_Increment keeps this value within 1 to 30. Its setter ignores anything outside that
    ''' range.
    ''' </summary>
    Private m_intSpinIncrement As Integer = 15
    Private m_intGTQWidth As Integer
    Private m_intGTQHeight As Integer
    Private m_DefaultUnits As ciUnits = ciUnits.Inches

    Private m_blnCheckWebSite As Boolean = False
    ''' <summary>
    ''' This field is written only through the write-only blnNewVersionAvailable property.
    ''' </summary>
    Private m_blnNewVersionAvailable As Boolean

    Private m_blnViewToolbarsView As Boolean = True
    Private m_blnViewToolbarsStandardViews As Boolean = True
    Private m_blnViewToolbarsStandard As Boolean = True
    Private m_blnViewToolbarsSimulation As Boolean = True
    Private m_blnViewToolbarsInsert As Boolean = True
    Private m_blnDisplayAnnotationsinUpperCase As Boolean = True

    ''' <summary>
    ''' These two factors back the bevel loft properties, which show them as text with two decimals.
    ''' </summary>
    Private m_sngFWFactor As Single = CSng(1.2)
    Private m_sngFWFactor2 As Single = CSng(1.06)
    ''' <summary>
    ''' With no initializer, this field starts at Normal (0).
    ''' </summary>
    Private m_enmDecimalPlaces As enmDecimalPlaces
    Private m_enmMouseWheelDirection As MouseWheelDirection = MouseWheelDirection.Normal

    ''' <summary>
    ''' The list stays Nothing until AddRecentFile or the strRecentFiles setter fills it. Index 0
    ''' holds the most recent name, and AddRecentFile lets the list grow to at most ten entries.
    ''' </summary>
    Private m_strRecentFiles() As String
    Private m_enmToothCreation As enmToothCreation = enmToothCreation.With_Splines
    Private m_blnCreateWormGearWithAdvancedTooth As Boolean = True
    Private m_blnSplineExpandDataSheet As Boolean = False
    Private m_strDefaultYGI As String = ""

    ''' <summary>
    ''' VB array bounds give each of these arrays ten elements, indices 0 to 9. blnShowParabolic and
    ''' blnShowMinimumToothThickness live in slots 0 and 1 of m_blnStream.
    ''' </summary>
    Private m_dblStream(9) As Double
    Private m_blnStream(9) As Boolean
    Private m_intStream(9) As Short
    ''' <summary>
    ''' These two fields are left out of serialization. Runtime deserialization does not run field
    ''' initializers, so after loading they hold their type defaults (None and False), not the
    ''' values written here.
    ''' </summary>
    <NonSerialized> Private m_PlanetMode As PlanetMode = PlanetMode.None
    <NonSerialized> Private m_blnResetWhichCadVersion As Boolean = True

    ''' <summary>
    ''' Precision runs from Low (0) to Very_High (3), and the default is Medium.
    ''' </summary>
    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the color to be used for the background of the DraleLor drawing window.")> _
    Public Property Involute_Precision() As InvolutePrecision
        Get
            Return m_InvolutePrecision
        End Get
        Set(ByVal Value As InvolutePrecision)
            m_InvolutePrecision = Value
        End Set
    End Property


    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the color to be used for the background of the DraleLor drawing window.")> _
    Public Property Color_Back_Ground() As Color
        Get
            Return m_BGColor
        End Get
        Set(ByVal Value As Color)
            m_BGColor = Value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the color to be used for the pitch lines in the DraleLor drawing window.")> _
    Public Property Color_Pitch_Line() As Color
        Get
            Return m_clrPitchLine
        End Get
        Set(ByVal Value As Color)
            m_clrPitchLine = Value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the color to be used for the base lines in the DraleLor drawing window.")>
    Public Property Color_Base_Line() As Color
        Get
            Return m_clrBaseLine
        End Get
        Set(ByVal Value As Color)
            m_clrBaseLine = Value
        End Set
    End Property

    ''' <summary>
    ''' Each Plus_n member's value equals the n in its name, and Normal is 0.
    ''' </summary>
    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Determines the number of decimal places from normal.")>
    Public Property Decimal_Places() As enmDecimalPlaces
        Get
            Return m_enmDecimalPlaces
        End Get
        Set(ByVal Value As enmDecimalPlaces)
            m_enmDecimalPlaces = Value
        End Set
    End Property

    ''' <summary>
    ''' The property has no getter, so other code can set this flag but cannot read it through the
    ''' property.
    ''' </summary>
    WriteOnly Property blnNewVersionAvailable() As Boolean
        Set(ByVal value As Boolean)
            m_blnNewVersionAvailable = value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings")> _
    <System.ComponentModel.Description("Tip: Select 'Transparent' to use the part color of the active part.")> _
    Public Property Color_Active_Component() As Color
        Get
            Return m_clrActivePartColor
        End Get
        Set(ByVal Value As Color)
            m_clrActivePartColor = Value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings")> _
    <System.ComponentModel.Description("Sets the default color for new components.")> _
    Public Property Color_Default() As Color
        Get
            Return m_clrDefaultPart
        End Get
        Set(ByVal Value As Color)
            m_clrDefaultPart = Value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings")> _
    <System.ComponentModel.Description("Specifies the line weight for the solid lines.")> _
    Public Property Line_Weight() As LineWeight
        Get
            Return m_LineWeight
        End Get
        Set(ByVal Value As LineWeight)
            m_LineWeight = Value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the intensity of the color used to display the base line in the DraleLor drawing window.")> _
    Public Property Color_Base_Line_Intensity() As Intensity
        Get
            Return m_BaseLineIntensity
        End Get
        Set(ByVal Value As Intensity)
            m_BaseLineIntensity = Value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the intensity of the color used to display the pitch line in the DraleLor drawing window.")> _
    Public Property Color_Pitch_Line_Intensity() As Intensity
        Get
            Return m_PitchLineIntensity
        End Get
        Set(ByVal Value As Intensity)
            m_PitchLineIntensity = Value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the intensity of the shading used to display the near surface in the DraleLor drawing window.")> _
    Public Property Shaded_Display_Near_Side() As ShadedSide
        Get
            Return m_ShadedSideNear
        End Get
        Set(ByVal Value As ShadedSide)
            m_ShadedSideNear = Value
        End Set
    End Property

    ''' <summary>
    ''' The Smoothing values 1, 2 and 4 equal the System.Drawing.Drawing2D.SmoothingMode values
    ''' HighSpeed, HighQuality and AntiAlias. That is why the setter can assign Value straight to
    ''' grfx.SmoothingMode.
    ''' </summary>
    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the image quality for the drawing window.")> _
    Public Property Image_Quality() As Options.Smoothing
        Get
            Return m_SmoothingMode
        End Get
        Set(ByVal Value As Options.Smoothing)
            m_SmoothingMode = Value
            ' Setting this property creates a Graphics from objDraleLor.picScreen, so that picture
            ' box must exist when the setter runs.
            Using grfx = objDraleLor.picScreen.CreateGraphics
                grfx.SmoothingMode = Value
            End Using
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the animation speed.")> _
    Public Property Animation_Speed() As AnimationSpeed
        Get
            If m_AnimationSpeed = Nothing Then MessageBox.Show("here")
            Return m_AnimationSpeed
        End Get
        Set(ByVal Value As AnimationSpeed)
            m_AnimationSpeed = Value
        End Set
    End Property

    ''' <summary>
    ''' Changing the unit changes the text that Default_Bore_Size, DefaultUnits and Inch return. It
    ''' does not change the stored bore number.
    ''' </summary>
    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the units to be used for a new component.")> _
    Public Property Default_Units() As ciUnits
        Get
            Return m_DefaultUnits
        End Get
        Set(ByVal Value As ciUnits)
            m_DefaultUnits = Value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines if the grid should be collapsed on startup.")> _
    Public Property Collapse_Grid_on_Startup() As Boolean
        Get
            Return m_blnCollapseGridonStartup
        End Get
        Set(ByVal Value As Boolean)
            m_blnCollapseGridonStartup = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter shows the stored number in the current unit. For example, 0.5 reads "0.5000in"
    ''' with inches and "0.500mm" otherwise. The leading # signs do not limit the integer digits, so
    ''' 1234.5 becomes "1234.5000in".
    ''' </summary>
    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the bore size for a new component.")> _
    Public Property Default_Bore_Size() As String
        Get
            If m_DefaultUnits = ciUnits.Inches Then
                Return Format$(Me.m_dblDefaultBoreSize, "##0.0000in")
            Else
                Return Format$(Me.m_dblDefaultBoreSize, "##0.000mm")
            End If

        End Get
        Set(ByVal Value As String)
            Dim dblResult As Double
            Dim blnErr As Boolean
            ' DefaultUnits here is the read-only text property ("in" or "mm"), not the
            ' Default_Units enum. The stored size changes only when ExtractLinearValue leaves
            ' blnErr True.
            Default1.ExtractLinearValue(Value, dblResult, 4, DefaultUnits, blnErr)
            If blnErr Then dblDefaultBoreSize = dblResult
        End Set
    End Property

    ''' <summary>
    ''' This gives the unit suffix that the bore setter passes to the parser. Any unit other than
    ''' Inches yields "mm".
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property DefaultUnits() As String
        Get

            If Default_Units = ciUnits.Inches Then
                Return "in"
            Else
                Return "mm"
            End If

        End Get
    End Property
    ''' <summary>
    ''' This returns the number of current units in one inch. For example, a 2 inch length times
    ''' Inch gives 50.8 when the unit is millimetres.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Inch() As Single
        Get

            If Default_Units = ciUnits.Inches Then
                Return 1
            Else
                Return 25.4
            End If

        End Get
    End Property

    ''' <summary>
    ''' This is the raw bore number. It has no unit handling or range check, and the text setter
    ''' above writes through it.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
   Public Property dblDefaultBoreSize() As Double
        Get
            Return m_dblDefaultBoreSize
        End Get
        Set(ByVal Value As Double)
            m_dblDefaultBoreSize = Value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the mouse speed when dragging the components.")> _
    Public Property Mouse_Drag_Speed() As MouseDragSpeed
        Get
            Return m_MouseDragSpeed
        End Get
        Set(value As MouseDragSpeed)
            m_MouseDragSpeed = value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the direction of the mouse wheel.")> _
    Public Property Mouse_Wheel_Direction() As MouseWheelDirection
        Get
            Return m_enmMouseWheelDirection
        End Get
        Set(value As MouseWheelDirection)
            m_enmMouseWheelDirection = value
        End Set
    End Property

    ''' <summary>
    ''' The setter drops values outside 1 to 30 without an error. For example, assigning 45 leaves
    ''' the initial 15 in place.
    ''' </summary>
    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines the index increment when clicking on an index tool bar button.")> _
    Public Property Spin_Increment() As Integer
        Get
            If m_intSpinIncrement < 1 And m_intSpinIncrement > 30 Then Return 1 Else Return m_intSpinIncrement
        End Get
        Set(value As Integer)
            If value >= 1 And value <= 30 Then
                m_intSpinIncrement = value
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Settings, Spur"), System.ComponentModel.Description("Defines if the line of action should be displayed for spur gears.")> _
    Public Property Show_Line_of_Action() As Boolean
        Get
            Return m_blnShowLineOfAction
        End Get
        Set(value As Boolean)
            m_blnShowLineOfAction = value
            ' The setter also updates the matching menu check, so the main form objDraleLor must
            ' exist before it is called. The same holds for every setter here that touches
            ' objDraleLor.
            objDraleLor.mnuShowLineofAction.Checked = value
        End Set
    End Property

    <System.ComponentModel.Category("Settings, Spur"), System.ComponentModel.Description("This item is not used with this release of DraleLor.")> _
    Public Property Show_Over_Under_Pins() As Boolean
        Get
            Return m_blnShowOverUnderPins
        End Get
        Set(value As Boolean)
            m_blnShowOverUnderPins = value
            objDraleLor.mnuShowOverPins.Checked = value
        End Set
    End Property

    <System.ComponentModel.Category("Settings, Spur"), System.ComponentModel.Description("Defines if the hob tip should be displayed on racks.")> _
    Public Property Show_Hob_Tip_on_Racks() As Boolean
        Get
            Return m_blnShowHobTip
        End Get
        Set(value As Boolean)
            m_blnShowHobTip = value
            objDraleLor.mnuShowHobTip.Checked = value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines if the assembly data should be displayed on the DraleLor drawing window.")> _
    Public Property Show_Assembly_Readout() As Boolean
        Get
            Return m_blnShowAssemblyReadout
        End Get
        Set(value As Boolean)
            m_blnShowAssemblyReadout = value
            objDraleLor.mnuViewShowAssyReadout.Checked = value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings"), System.ComponentModel.Description("Defines if the warnings should be displayed on the DraleLor drawing window.")> _
    Public Property Show_Alert_Readout() As Boolean
        Get
            Return m_blnShowWarningsReadout
        End Get
        Set(value As Boolean)
            m_blnShowWarningsReadout = value
            objDraleLor.mnuViewShowWarningsReadout.Checked = value
        End Set
    End Property

    <System.ComponentModel.Category("DraleLor Settings")> _
    Public Property Show_XY_Readout() As Boolean
        Get
            Return m_blnShowXYReadout
        End Get
        Set(value As Boolean)
            m_blnShowXYReadout = value
            objDraleLor.mnuViewShowXYReadout.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Deserialization restores fields without calling these setters. After loading, the toolbar
    ''' menu checks therefore match the stored values only once each setter runs again.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property blnViewToolbarsView() As Boolean
        Get
            Return m_blnViewToolbarsView
        End Get
        Set(value As Boolean)
            m_blnViewToolbarsView = value
            objDraleLor.mnuViewToolbarsView.Checked = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Property blnViewToolbarsStandardViews() As Boolean
        Get
            Return m_blnViewToolbarsStandardViews
        End Get
        Set(value As Boolean)
            m_blnViewToolbarsStandardViews = value
            objDraleLor.mnuViewToolbarsStandardViews.Checked = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Property blnViewToolbarsStandard() As Boolean
        Get
            Return m_blnViewToolbarsStandard
        End Get
        Set(value As Boolean)
            m_blnViewToolbarsStandard = value
            objDraleLor.mnuViewToolbarsStandard.Checked = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Property blnViewToolbarsInsert() As Boolean
        Get
            Return m_blnViewToolbarsInsert
        End Get
        Set(value As Boolean)
            m_blnViewToolbarsInsert = value
            objDraleLor.mnuViewToolbarsInsert.Checked = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Property blnViewToolbarsSimulation() As Boolean
        Get
            Return m_blnViewToolbarsSimulation
        End Get
        Set(value As Boolean)
            m_blnViewToolbarsSimulation = value
            objDraleLor.mnuViewToolbarsSimulation.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Reading this property always gives the same fixed text, and the setter discards what it is
    ''' given.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property Name() As String
        Get
            Return "OptionsName"
        End Get
        Set(value As String)

        End Set
    End Property

    ''' <summary>
    ''' While the field is empty, the getter builds a path from the application's major version
    ''' number. It does not store that path, so every read rebuilds it, and assigning "" brings the
    ''' default back.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property strTemplateFilePart() As String
        Get
            Dim strYear As String
            ' VB's = "" test is also true for Nothing, which covers the field before it is ever
            ' set.
            If m_strTemplateFilePart = "" Then
                strYear = My.Application.Info.Version.Major.ToString
                Return "C:\Users\Public\Documents\Autodesk\Inventor " & strYear & "\Templates\Standard.ipt"
            Else
                Return m_strTemplateFilePart
            End If
        End Get
        Set(value As String)
            m_strTemplateFilePart = value
        End Set
    End Property

    ''' <summary>
    ''' This works the same way as strTemplateFilePart, except that the default path ends in the
    ''' assembly template name.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property strTemplateFileAssembly() As String
        Get
            Dim strYear As String
            If m_strTemplateFileAssembly = "" Then
                strYear = My.Application.Info.Version.Major.ToString
                Return "C:\Users\Public\Documents\Autodesk\Inventor " & strYear & "\Templates\Standard.iam"
            Else
                Return m_strTemplateFileAssembly
            End If
        End Get
        Set(value As String)
            m_strTemplateFileAssembly = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Property strDefaultYGI() As String
        Get
            Return m_strDefaultYGI
        End Get
        Set(value As String)
            m_strDefaultYGI = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Property intGTQWidth() As Integer
        Get
            Return m_intGTQWidth
        End Get
        Set(value As Integer)
            m_intGTQWidth = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Property intGTQHeight() As Integer
        Get
            Return m_intGTQHeight
        End Get
        Set(value As Integer)
            m_intGTQHeight = value
        End Set
    End Property


    ''' <summary>
    ''' sngX and sngY always read 0, and their setters keep nothing.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property sngX() As Single
        Get
            Return 0
        End Get
        Set(value As Single)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Property sngY() As Single
        Get
            Return 0
        End Get
        Set(value As Single)
        End Set
    End Property

    'This function checks the website for a new version of DraleLor.
    Function CheckWebSite() As Integer
        ' Returns 2 when the download throws, and 1 when the second line of the downloaded text is
        ' a number above this build's revision. It returns 0 otherwise, including when the file
        ' has fewer than two lines.
        Dim strWebLocation As String
        Dim strFileDownloaded As String
        ' This array holds up to 16 lines (indices 0 to 15), and the read loop stops there. Only
        ' index 1 is used afterwards.
        Dim strFile(15) As String 'Variable that stores the data from the downloaded file.
        Dim Counter As Short = 0

        'Determine the version to be used.
        Dim strYear As String = My.Application.Info.Version.Major.ToString
        ' For this one major version string the file name gets no suffix. Every other version
        ' appends its major number to the name.
        If strYear = "2010" Then strYear = ""

        'The name of the downloaded file begins with the location in the web.
        strWebLocation = "http://updates.example/demo/norlato" & strYear & ".txt"

        'The file is saved as...
        strFileDownloaded = Application.StartupPath & "\norlato.txt"

        'Now we create an instance of the WebClient class.
        Dim ourWebClient As New System.Net.WebClient

        'And use the DownloadFile() method to download the text file.
        Try
            ourWebClient.DownloadFile(strWebLocation, strFileDownloaded)
        Catch ex As Exception
            Return 2
        End Try

        'Now open the file.
        Dim ourFile As New FileStream(strFileDownloaded, FileMode.Open, FileAccess.Read)
        'Assign our file to a stream (used for reading our file).
        Dim ourStream As New StreamReader(ourFile)
        'Set beginning of stream to beginning of file.
        ourStream.BaseStream.Seek(0, SeekOrigin.Begin)

        'Now as long as there is still information in the file, add it to our array of strings.
        While ourStream.Peek() > -1 AndAlso Counter < strFile.Length
            strFile(Counter) = ourStream.ReadLine
            Counter = Counter + 1
        End While

        ourStream.Close()
        ourFile.Dispose()

        ' Checking Counter > 1 makes sure strFile(1) was actually filled before it is parsed.
        If Counter > 1 Then
            ' Val reads the leading number and returns 0 for text that does not start with one.
            ' For example, with revision 3, a line "5" gives 1, while "abc" gives Val 0, so 3 < 0
            ' is False and the result is 0.
            If My.Application.Info.Version.Revision < Val(strFile(1)) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Each list index i maps to menu item i, which is made visible and given the file name. The
    ''' code shows and relabels items but never hides one, so items past the end of the list keep
    ''' their earlier state. Entries beyond index 9 have no matching Case and are skipped.
    ''' </summary>
    Sub UpdateRecentFileList()
        Dim intCounter As Short


        ' With no list yet, the menus are left as they are.
        If m_strRecentFiles Is Nothing Then Exit Sub
        For intCounter = 0 To m_strRecentFiles.Length - 1
            Select Case intCounter
                Case 0
                    objDraleLor.mnuNewRecentFilesItem0.Visible = True
                    objDraleLor.mnuNewRecentFilesItem0.Text = m_strRecentFiles(intCounter)
                Case 1
                    objDraleLor.mnuNewRecentFilesItem1.Visible = True
                    objDraleLor.mnuNewRecentFilesItem1.Text = m_strRecentFiles(intCounter)
                Case 2
                    objDraleLor.mnuNewRecentFilesItem2.Visible = True
                    objDraleLor.mnuNewRecentFilesItem2.Text = m_strRecentFiles(intCounter)
                Case 3
                    objDraleLor.mnuNewRecentFilesItem3.Visible = True
                    objDraleLor.mnuNewRecentFilesItem3.Text = m_strRecentFiles(intCounter)
                Case 4
                    objDraleLor.mnuNewRecentFilesItem4.Visible = True
                    objDraleLor.mnuNewRecentFilesItem4.Text = m_strRecentFiles(intCounter)
                Case 5
                    objDraleLor.mnuNewRecentFilesItem5.Visible = True
                    objDraleLor.mnuNewRecentFilesItem5.Text = m_strRecentFiles(intCounter)
                Case 6
                    objDraleLor.mnuNewRecentFilesItem6.Visible = True
                    objDraleLor.mnuNewRecentFilesItem6.Text = m_strRecentFiles(intCounter)
                Case 7
                    objDraleLor.mnuNewRecentFilesItem7.Visible = True
                    objDraleLor.mnuNewRecentFilesItem7.Text = m_strRecentFiles(intCounter)
                Case 8
                    objDraleLor.mnuNewRecentFilesItem8.Visible = True
                    objDraleLor.mnuNewRecentFilesItem8.Text = m_strRecentFiles(intCounter)
                Case 9
                    objDraleLor.mnuNewRecentFilesItem9.Visible = True
                    objDraleLor.mnuNewRecentFilesItem9.Text = m_strRecentFiles(intCounter)
            End Select
        Next intCounter
    End Sub

    ''' <summary>
    ''' This setting is stored in slot 0 of the serialized m_blnStream array rather than in a field
    ''' of its own.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property blnShowParabolic() As Boolean
        Get
            Return Me.m_blnStream(0)
        End Get
        Set(value As Boolean)
            Me.m_blnStream(0) = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Property blnShowMinimumToothThickness() As Boolean
        Get
            Return Me.m_blnStream(1)
        End Get
        Set(value As Boolean)
            Me.m_blnStream(1) = value
        End Set
    End Property

    ''' <summary>
    ''' The backing field is not serialized, so this flag starts True for a new object and False
    ''' after deserialization.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Property blnResetWhichCadVersion() As Boolean
        Get
            Return m_blnResetWhichCadVersion
        End Get
        Set(value As Boolean)
            m_blnResetWhichCadVersion = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the field itself, and arrays are reference types, so changes to the
    ''' returned array change the list. The setter's CType throws InvalidCastException for an array
    ''' that is not String(), and Nothing passes through as Nothing.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
       Property strRecentFiles As Array
        Get
            Return m_strRecentFiles
        End Get
        Set(ByVal Value As Array)
            m_strRecentFiles = CType(Value, String())
        End Set
    End Property

    ''' <summary>
    ''' Keeps at most ten names with the most recent at index 0. Only the path that adds a new name
    ''' to an existing list calls frmDraleLor.SaveOptions.
    ''' </summary>
    Sub AddRecentFile(ByVal strNewFile As String)
        'This routine adds a new file to the list of the recent files.

        Dim intCounter As Short
        ' The list must never exceed ten names, because UpdateRecentFileList has menu items only
        ' for indices 0 to 9.
        Dim intCounter2 As Short
        Dim intPosition As Short 'Array index of the item to be moved.

        ' The first name creates a one-element list. The menu refresh goes through objOptions, not
        ' Me, so the menus show this list only when objOptions refers to this instance.
        If m_strRecentFiles Is Nothing Then
            ReDim m_strRecentFiles(0)
            m_strRecentFiles(0) = strNewFile
            objOptions.UpdateRecentFileList()
            Exit Sub
        End If

        ' A name already in the list is moved to index 0 by applying SwapStr to each adjacent
        ' pair, from its index down to 1. When SwapStr exchanges the pair, reopening C in [A,B,C]
        ' gives [A,C,B] and then [C,A,B], and the list length stays the same.
        For intCounter = 0 To m_strRecentFiles.Length - 1
            If strNewFile = m_strRecentFiles(intCounter) Then
                intPosition = intCounter
                For intCounter2 = intPosition To 1 Step -1
                    SwapStr(m_strRecentFiles(intCounter2 - 1), m_strRecentFiles(intCounter2))
                Next intCounter2
                objOptions.UpdateRecentFileList()
                Exit Sub
            End If
        Next intCounter

        ' ReDim Preserve with the old Length as the new upper bound adds one empty slot at the
        ' end. At ten entries the array is not grown.
        If m_strRecentFiles.Length < 10 Then ReDim Preserve m_strRecentFiles(m_strRecentFiles.Length)

        ' The outer loop runs its body once, because of Exit Sub. The inner swaps rotate the last
        ' element to index 0 and shift the rest up one place, and the new name then overwrites
        ' index 0. For example, with ten names the oldest one (index 9) is dropped, and with fewer
        ' names the new empty slot is the one overwritten.
        For intCounter = 0 To m_strRecentFiles.Length - 1
            For intCounter2 = m_strRecentFiles.Length - 1 To 1 Step -1
                SwapStr(m_strRecentFiles(intCounter2 - 1), m_strRecentFiles(intCounter2))
            Next intCounter2
            m_strRecentFiles(0) = strNewFile
            objOptions.UpdateRecentFileList()
            frmDraleLor.SaveOptions()
            Exit Sub
        Next intCounter
    End Sub

    ''' <summary>
    ''' This is the raw factor with no range check. The Tooth_Cut_Loft_Factor_Inside text property
    ''' is the checked path.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
        Public Property sngFWFactor() As Single
        Get
            Return m_sngFWFactor
        End Get
        Set(ByVal Value As Single)
            m_sngFWFactor = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter formats to two decimals, so 1.2 reads "1.20". The setter changes the factor only
    ''' when blnError comes back True and the parsed value lies within 1.0 to 2.5. For example, "3"
    ''' leaves the factor at 1.2.
    ''' </summary>
    <System.ComponentModel.Category("Settings, Bevel"), System.ComponentModel.Description("Defines how much the tooth loft cut should overcut from the default value of 1/3 the cone distance.  Normally 1.2 is suitable but some cases may require increasing this value.  Values between 1.0 and 2.5 inclusive are valid.")> _
    Public Property Tooth_Cut_Loft_Factor_Inside() As String
        Get
            Return Format$(sngFWFactor, "0.00")
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnError As Boolean
            Default1.ExtractSimpleValue(Value, dblValue, 4, blnError)
            If blnError Then
                If dblValue >= 1.0 And dblValue <= 2.5 Then
                    sngFWFactor = Value
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
            Public Property sngFWFactor2() As Single
        Get
            Return m_sngFWFactor2
        End Get
        Set(ByVal Value As Single)
            m_sngFWFactor2 = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter shows two decimals, so 1.06 reads "1.06". The setter checks the parsed value
    ''' against 1.0 to 1.25 inclusive. For example, "1.30" leaves the factor unchanged.
    ''' </summary>
    <System.ComponentModel.Category("Settings, Bevel"), System.ComponentModel.Description("Defines how much the tooth loft cut should overcut the cone distance.  Normally 1.06 is suitable but some cases may require increasing this value.  Values between 1.06 and 1.25 inclusive are valid.")> _
    Public Property Tooth_Cut_Loft_Factor_Outside() As String
        Get
            Return Format$(sngFWFactor2, "0.00")
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnError As Boolean
            Default1.ExtractSimpleValue(Value, dblValue, 4, blnError)
            If blnError Then
                If dblValue >= 1.0 And dblValue <= 1.25 Then
                    sngFWFactor2 = Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property is read-only in the grid. Its value changes through strTemplateFilePart, so it
    ''' shows the built default path while that field is empty.
    ''' </summary>
    <System.ComponentModel.Category("Settings, CAD"), System.ComponentModel.Description("Displays the CAD template file to be used with new CAD parts.  Set which template is to be used in the CAD menu.")> _
    Public ReadOnly Property Template_File_for_Component() As String
        Get
            Return strTemplateFilePart
        End Get
    End Property

    <System.ComponentModel.Category("Settings, CAD"), System.ComponentModel.Description("Displays the CAD template file to be used with new CAD assemblies.  Set which template is to be used in the CAD menu.")> _
    Public ReadOnly Property Template_File_for_Assembly() As String
        Get
            Return strTemplateFileAssembly
        End Get
    End Property

    <System.ComponentModel.Category("Settings, CAD"), System.ComponentModel.Description("Defines if the involute spline should be constrained.")> _
    Public Property Constrain_Involute_Sketch() As Boolean
        Get
            Return m_blnConstrainInvolute
        End Get
        Set(value As Boolean)
            m_blnConstrainInvolute = value
        End Set
    End Property

    <System.ComponentModel.Category("Settings, CAD"), System.ComponentModel.Description("Defines if the involute spline should be constrained.")> _
    Public Property Display_Annotations_in_Upper_Case() As Boolean
        Get
            Return m_blnDisplayAnnotationsinUpperCase
        End Get
        Set(value As Boolean)
            m_blnDisplayAnnotationsinUpperCase = value
        End Set
    End Property

    <System.ComponentModel.Category("Settings, CAD"), System.ComponentModel.Description("Defines if the tooth should be created with a spline or a series of arcs.  For spur and spline components only.")>
    Public Property Tooth_Creation() As enmToothCreation
        Get
            Return m_enmToothCreation
        End Get
        Set(value As enmToothCreation)
            m_enmToothCreation = value
        End Set
    End Property

    ''' <summary>
    ''' The MMC properties below only store the chosen enum. In each enum, 0 is average, 1 is
    ''' maximum and 2 is minimum.
    ''' </summary>
    <System.ComponentModel.Category("Settings, Spline External")> _
    <System.ComponentModel.Description("Defines how the tooth thickness is created in the CAD model.")> _
    Public Property Component_Creation_External_Tooth_Thickness() As MMCext
        Get
            Return m_MMCext
        End Get
        Set(ByVal Value As MMCext)
            m_MMCext = Value
        End Set
    End Property

    <System.ComponentModel.Category("Settings, Spline External")> _
    <System.ComponentModel.Description("Defines how the minor diameter is created in the CAD model.")> _
    Public Property Component_Creation_Minor_Diameter_Ext() As MMCminorDia
        Get
            Return m_MMCminorDiaExt
        End Get
        Set(ByVal Value As MMCminorDia)
            m_MMCminorDiaExt = Value
        End Set
    End Property

    <System.ComponentModel.Category("Settings, Spline External"), System.ComponentModel.Description("Defines how the major diameter is created in the CAD model.")> _
    Public Property Component_Creation_Major_Diameter_Ext() As MMCmajorDia
        Get
            Return m_MMCmajorDiaExt
        End Get
        Set(ByVal Value As MMCmajorDia)
            m_MMCmajorDiaExt = Value
        End Set
    End Property

    <System.ComponentModel.Category("Settings, Spline Internal"), System.ComponentModel.Description("Defines how the space width is created in the CAD model.")> _
    Public Property Component_Creation_Internal_Space_Width() As MMCint
        Get
            Return m_MMCint
        End Get
        Set(ByVal Value As MMCint)
            m_MMCint = Value
        End Set
    End Property

    <System.ComponentModel.Category("Settings, Spline Internal"), System.ComponentModel.Description("Defines how the minor diameter is created in the CAD model.")> _
    Public Property Component_Creation_Minor_Diameter_Int() As MMCminorDia
        Get
            Return m_MMCminorDiaInt
        End Get
        Set(ByVal Value As MMCminorDia)
            m_MMCminorDiaInt = Value
        End Set
    End Property

    <System.ComponentModel.Category("Settings, Spline Internal"), System.ComponentModel.Description("Defines how the major diameter is created in the CAD model.")> _
    Public Property Component_Creation_Major_Diameter_Int() As MMCmajorDia
        Get
            Return m_MMCmajorDiaInt
        End Get
        Set(ByVal Value As MMCmajorDia)
            m_MMCmajorDiaInt = Value
        End Set
    End Property

    <System.ComponentModel.Category("Settings, Spline")> _
    <System.ComponentModel.Description("Defines if the data sheets should be created with more spline properties.")> _
    Public Property Create_Expanded_Data_Sheets() As Boolean
        Get
            Return m_blnSplineExpandDataSheet
        End Get
        Set(ByVal Value As Boolean)
            m_blnSplineExpandDataSheet = Value
        End Set
    End Property

    Enum enmDecimalPlaces
        Normal = 0
        Plus_1 = 1
        Plus_2 = 2
        Plus_3 = 3
        Plus_4 = 4
        Plus_5 = 5
    End Enum

    Enum enmToothCreation
        With_Splines = 0
        With_Arcs = 1
    End Enum

    ''' <summary>
    ''' These values are stored as chosen. Slower members carry larger numbers: 8, 4 and 2.
    ''' </summary>
    Enum MouseDragSpeed
        Slow = 8
        Medium = 4
        Fast = 2
    End Enum

    Enum MouseWheelDirection
        Normal = 0
        Reversed = 1
    End Enum

    ''' <summary>
    ''' The values halve at each step from Very_Slow (64) down to Very_Fast (4).
    ''' </summary>
    Enum AnimationSpeed
        Very_Slow = 64
        Slow = 32
        Medium = 16
        Fast = 8
        Very_Fast = 4
    End Enum

    Enum Intensity
        Light = 80
        Medium = 120
        Heavy = 180
        Very_heavy = 250
    End Enum

    ''' <summary>
    ''' The values must stay equal to the matching System.Drawing.Drawing2D.SmoothingMode members,
    ''' because Image_Quality assigns them straight to a Graphics object.
    ''' </summary>
    Enum Smoothing
        HighSpeed = 1
        HighQuality = 2
        AntiAlias = 4
    End Enum

    ''' <summary>
    ''' After No_Shading (0), each step doubles the value: 20, 40, 80 and 160.
    ''' </summary>
    Enum ShadedSide
        No_Shading = 0
        Light_Shading = 20
        Medium_Shading = 40
        Heavy_Shading = 80
        Very_Heavy_Shading = 160
    End Enum

    Enum LineWeight
        Normal = 1
        Heavy = 2
        Very_Heavy = 3
    End Enum

    Enum InvolutePrecision
        Low = 0
        Medium = 1
        High = 2
        Very_High = 3
    End Enum

    ''' <summary>
    ''' Last_Session is 0. The other members carry whole numbers that rise by one per member, from
    ''' 14 to 25.
    ''' </summary>
    Enum SWVersion
        Last_Session = 0
        SOLIDWORKS2017 = 25
        SOLIDWORKS2016 = 24
        SolidWorks2015 = 23
        SolidWorks2014 = 22
        SolidWorks2013 = 21
        SolidWorks2012 = 20
        SolidWorks2011 = 19
        SolidWorks2010 = 18
        SolidWorks2009 = 17
        SolidWorks2008 = 16
        SolidWorks2007 = 15
        SolidWorks2006 = 14
    End Enum

    Enum MMCext
        Use_Average_Actual_Tooth_Thickness = 0
        Use_Maximum_Actual_Tooth_Thickness = 1
        Use_Minimum_Actual_Tooth_Thickness = 2
    End Enum

    Enum MMCint
        Use_Average_Actual_Space_Width = 0
        Use_Maximum_Actual_Space_Width = 1
        Use_Minimum_Actual_Space_Width = 2
    End Enum

    Enum MMCmajorDia
        Use_Average_Major_Diameter = 0
        Use_Maximum_Major_Diameter = 1
        Use_Minimum_Major_Diameter = 2
    End Enum

    Enum MMCminorDia
        Use_Average_Minor_Diameter = 0
        Use_Maximum_Minor_Diameter = 1
        Use_Minimum_Minor_Diameter = 2
    End Enum

    ''' <summary>
    ''' Each Figure member's value equals the number in its name, and the list jumps from 24 to 30.
    ''' The field that holds this enum is not serialized, so it comes back as None (0) after
    ''' loading.
    ''' </summary>
    Enum PlanetMode
        None = 0
        Figure_1 = 1
        Figure_2 = 2
        Figure_3 = 3
        Figure_4 = 4
        Figure_5 = 5
        Figure_6 = 6
        Figure_7 = 7
        Figure_8 = 8
        Figure_9 = 9
        Figure_10 = 10
        Figure_11 = 11
        Figure_12 = 12
        Figure_13 = 13
        Figure_14 = 14
        Figure_15 = 15
        Figure_16 = 16
        Figure_17 = 17
        Figure_18 = 18
        Figure_19 = 19
        Figure_20 = 20
        Figure_21 = 21
        Figure_22 = 22
        Figure_23 = 23
        Figure_24 = 24
        Figure_30 = 30
    End Enum

End Class
